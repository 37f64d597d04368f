// Stand-in for System.Data.SqlClient.SqlCommand, SqlParameter and SqlParameterCollection: the T-SQL the code sends, with its @name parameters, run on SQLite.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

public sealed class SqlCommand : DbCommand
{
    SqlConnection connection;
    SqlTransaction transaction;
    readonly SqlParameterCollection parameters = new SqlParameterCollection();

    public SqlCommand() { }
    public SqlCommand(string cmdText) { CommandText = cmdText; }
    public SqlCommand(string cmdText, SqlConnection connection) { CommandText = cmdText; this.connection = connection; }
    public SqlCommand(string cmdText, SqlConnection connection, SqlTransaction transaction) : this(cmdText, connection) { this.transaction = transaction; }

    public override string CommandText { get; set; }
    /// <summary>
    /// CommandTimeout starts at 0 and is never applied, while SqlCommand starts at 30 seconds and
    /// stops a command that runs longer.
    /// </summary>
    public override int CommandTimeout { get; set; }
    /// <summary>
    /// CommandType starts at 0, which is no defined CommandType value, where SqlCommand starts at
    /// Text; it is never read, so StoredProcedure text is still run as plain SQL.
    /// </summary>
    public override CommandType CommandType { get; set; }
    public override bool DesignTimeVisible { get; set; }
    public override UpdateRowSource UpdatedRowSource { get; set; }

    public new SqlConnection Connection { get { return connection; } set { connection = value; } }
    public new SqlTransaction Transaction { get { return transaction; } set { transaction = value; } }
    public new SqlParameterCollection Parameters { get { return parameters; } }

    protected override DbConnection DbConnection { get { return connection; } set { connection = (SqlConnection)value; } }
    protected override DbTransaction DbTransaction { get { return transaction; } set { transaction = (SqlTransaction)value; } }
    protected override DbParameterCollection DbParameterCollection { get { return parameters; } }

    public override void Cancel() { }
    public override void Prepare() { }
    protected override DbParameter CreateDbParameter() { return new SqlParameter(); }

    // T-SQL as the code sends it ([names], @name parameters, ";" between statements) runs on SQLite as it is, but @@IDENTITY.
    SqliteCommand Ready()
    {
        if (connection == null || connection.Inner == null) throw new InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is closed.");
        var cmd = new SqliteCommand(Regex.Replace(CommandText, "@@IDENTITY", "last_insert_rowid()", RegexOptions.IgnoreCase), connection.Inner);
        if (transaction != null) cmd.Transaction = transaction.Inner;
        // Only the name and value go to SQLite: Direction, DbType and Size are ignored, so Output
        // and ReturnValue parameters are never filled, and a null Value is sent as DBNull where
        // SqlClient fails with a parameter that was not supplied.
        foreach (SqlParameter parameter in parameters)
            cmd.Parameters.Add(new SqliteParameter(parameter.ParameterName, parameter.Value ?? DBNull.Value));
        return cmd;
    }

    public override int ExecuteNonQuery() { using (SqliteCommand cmd = Ready()) return cmd.ExecuteNonQuery(); }
    public override object ExecuteScalar() { using (SqliteCommand cmd = Ready()) return cmd.ExecuteScalar(); }
    public new SqlDataReader ExecuteReader() { return ExecuteReader(CommandBehavior.Default); }

    public new SqlDataReader ExecuteReader(CommandBehavior behavior)
    {
        using (SqliteCommand cmd = Ready())
        using (SqliteDataReader reader = cmd.ExecuteReader(behavior & (CommandBehavior.SchemaOnly | CommandBehavior.KeyInfo)))
            return new SqlDataReader(reader, behavior, connection);
    }

    protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { return ExecuteReader(behavior); }
}

public sealed class SqlParameter : DbParameter
{
    public SqlParameter() { Direction = ParameterDirection.Input; SourceVersion = DataRowVersion.Current; ParameterName = ""; SourceColumn = ""; }
    public SqlParameter(string name, object value) : this() { ParameterName = name; Value = value; }

    public override DbType DbType { get; set; }
    public override ParameterDirection Direction { get; set; }
    public override bool IsNullable { get; set; }
    public override string ParameterName { get; set; }
    public override int Size { get; set; }
    public override string SourceColumn { get; set; }
    public override bool SourceColumnNullMapping { get; set; }
    public override DataRowVersion SourceVersion { get; set; }
    public override object Value { get; set; }
    public override void ResetDbType() { }
}

public sealed class SqlParameterCollection : DbParameterCollection
{
    readonly List<SqlParameter> items = new List<SqlParameter>();

    public SqlParameter Add(SqlParameter value) { items.Add(value); return value; }
    public SqlParameter AddWithValue(string parameterName, object value) { return Add(new SqlParameter(parameterName, value)); }
    public new SqlParameter this[int index] { get { return items[index]; } set { items[index] = value; } }
    /// <summary>
    /// A name that isn't in the list makes IndexOf give -1, so List throws
    /// ArgumentOutOfRangeException here, where SqlParameterCollection throws
    /// IndexOutOfRangeException.
    /// </summary>
    public new SqlParameter this[string name] { get { return items[IndexOf(name)]; } set { items[IndexOf(name)] = value; } }

    public override int Count { get { return items.Count; } }
    public override object SyncRoot { get { return items; } }
    public override int Add(object value) { items.Add((SqlParameter)value); return items.Count - 1; }
    public override void AddRange(Array values) { foreach (object value in values) Add(value); }
    public override void Clear() { items.Clear(); }
    public override bool Contains(object value) { return items.Contains((SqlParameter)value); }
    public override bool Contains(string value) { return IndexOf(value) >= 0; }
    public override void CopyTo(Array array, int index) { ((ICollection)items).CopyTo(array, index); }
    public override IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    public override int IndexOf(object value) { return items.IndexOf((SqlParameter)value); }
    public override int IndexOf(string parameterName) { return items.FindIndex(p => string.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase)); }
    public override void Insert(int index, object value) { items.Insert(index, (SqlParameter)value); }
    public override void Remove(object value) { items.Remove((SqlParameter)value); }
    public override void RemoveAt(int index) { items.RemoveAt(index); }
    public override void RemoveAt(string parameterName) { items.RemoveAt(IndexOf(parameterName)); }
    protected override DbParameter GetParameter(int index) { return items[index]; }
    protected override DbParameter GetParameter(string parameterName) { return items[IndexOf(parameterName)]; }
    protected override void SetParameter(int index, DbParameter value) { items[index] = (SqlParameter)value; }
    protected override void SetParameter(string parameterName, DbParameter value) { items[IndexOf(parameterName)] = (SqlParameter)value; }
}
