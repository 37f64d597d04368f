// Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameter(Collection) and OleDbType: Jet SQL carried over to SQLite.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

/// <summary>
/// Runs Jet command text on the connection's SQLite file. Unlike the library class, CommandTimeout
/// starts at 0 rather than 30 and is never applied, and CommandType starts at 0 rather than Text
/// and is never read. Cancel and Prepare do nothing, and a command run without a Transaction while
/// its connection has one pending is not refused.
/// </summary>
public sealed class OleDbCommand : DbCommand
{
    OleDbConnection connection;
    OleDbTransaction transaction;
    readonly OleDbParameterCollection parameters = new OleDbParameterCollection();

    public OleDbCommand() { }
    public OleDbCommand(string cmdText) { CommandText = cmdText; }
    public OleDbCommand(string cmdText, OleDbConnection connection) { CommandText = cmdText; this.connection = connection; }
    public OleDbCommand(string cmdText, OleDbConnection connection, OleDbTransaction transaction) : this(cmdText, connection) { this.transaction = transaction; }

    public override string CommandText { get; set; }
    public override int CommandTimeout { get; set; }
    public override CommandType CommandType { get; set; }
    public override bool DesignTimeVisible { get; set; }
    public override UpdateRowSource UpdatedRowSource { get; set; }

    public new OleDbConnection Connection { get { return connection; } set { connection = value; } }
    public new OleDbTransaction Transaction { get { return transaction; } set { transaction = value; } }
    public new OleDbParameterCollection Parameters { get { return parameters; } }

    protected override DbConnection DbConnection { get { return connection; } set { connection = (OleDbConnection)value; } }
    protected override DbTransaction DbTransaction { get { return transaction; } set { transaction = (OleDbTransaction)value; } }
    protected override DbParameterCollection DbParameterCollection { get { return parameters; } }

    public override void Cancel() { }
    public override void Prepare() { }
    protected override DbParameter CreateDbParameter() { return new OleDbParameter(); }

    // The statements of the text in SQLite's form, each with the parameters its "?" marks take, in order.
    List<SqliteCommand> Statements()
    {
        if (connection == null || connection.Inner == null) throw new InvalidOperationException("ExecuteReader requires an open and available Connection.");
        var list = new List<SqliteCommand>();
        foreach (string sql in JetSql.Translate(CommandText))
        {
            var cmd = new SqliteCommand(sql, connection.Inner);
            if (transaction != null) cmd.Transaction = transaction.Inner;
            foreach (Match m in Regex.Matches(sql, @"@p(\d+)\b"))
                cmd.Parameters.Add(new SqliteParameter(m.Value, JetSql.ToSqlite(parameters[int.Parse(m.Groups[1].Value)].Value)));
            list.Add(cmd);
        }
        return list;
    }

    public override int ExecuteNonQuery()
    {
        int rows = 0;
        foreach (SqliteCommand cmd in Statements())
            using (cmd) rows = cmd.ExecuteNonQuery();
        return rows;
    }

    public override object ExecuteScalar()
    {
        using (OleDbDataReader reader = ExecuteReader())
            return reader.Read() ? reader.GetValue(0) : null;
    }

    public new OleDbDataReader ExecuteReader() { return ExecuteReader(CommandBehavior.Default); }

    public new OleDbDataReader ExecuteReader(CommandBehavior behavior)
    {
        List<SqliteCommand> statements = Statements();
        for (int i = 0; i < statements.Count - 1; i++)
            using (statements[i]) statements[i].ExecuteNonQuery();
        if (statements.Count == 0) return new OleDbDataReader(null, behavior, connection);
        using (SqliteCommand last = statements[statements.Count - 1])
        using (SqliteDataReader reader = last.ExecuteReader(behavior & (CommandBehavior.SchemaOnly | CommandBehavior.KeyInfo)))
            return new OleDbDataReader(reader, behavior, connection);
    }

    protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { return ExecuteReader(behavior); }
}

/// <summary>
/// This enum has only four members; the library enum has many more, with these same values.
/// </summary>
public enum OleDbType
{
    SmallInt = 2,
    Integer = 3,
    Double = 5,
    Char = 129,
}

/// <summary>
/// OleDbType and DbType are kept apart here and neither shapes the bound value, while in the
/// library setting one sets the other. OleDbType starts at 0 (Empty) rather than VarWChar, and
/// ResetDbType does nothing.
/// </summary>
public sealed class OleDbParameter : DbParameter
{
    public OleDbParameter() { Direction = ParameterDirection.Input; SourceVersion = DataRowVersion.Current; ParameterName = ""; SourceColumn = ""; }
    public OleDbParameter(string name, object value) : this() { ParameterName = name; Value = value; }
    public OleDbParameter(string name, OleDbType dataType, int size, string sourceColumn) : this() { ParameterName = name; OleDbType = dataType; Size = size; SourceColumn = sourceColumn; }

    public OleDbType OleDbType { get; set; }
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

// OLE DB binds "?" marks by position: the names are kept and not used for binding.
public sealed class OleDbParameterCollection : DbParameterCollection
{
    /// <summary>
    /// The same parameter can be added twice, or to two collections, which the library refuses. A
    /// name that is not found gives ArgumentOutOfRangeException from the list rather than
    /// IndexOutOfRangeException.
    /// </summary>
    readonly List<OleDbParameter> items = new List<OleDbParameter>();

    public OleDbParameter Add(OleDbParameter value) { items.Add(value); return value; }
    public OleDbParameter Add(string name, OleDbType dataType, int size, string sourceColumn) { return Add(new OleDbParameter(name, dataType, size, sourceColumn)); }
    public OleDbParameter AddWithValue(string name, object value) { return Add(new OleDbParameter(name, value)); }
    public new OleDbParameter this[int index] { get { return items[index]; } set { items[index] = value; } }
    public new OleDbParameter this[string name] { get { return items[IndexOf(name)]; } set { items[IndexOf(name)] = value; } }

    public override int Count { get { return items.Count; } }
    public override object SyncRoot { get { return items; } }
    public override int Add(object value) { items.Add((OleDbParameter)value); return items.Count - 1; }
    public override void AddRange(Array values) { foreach (object value in values) Add(value); }
    public override void Clear() { items.Clear(); }
    public override bool Contains(object value) { return items.Contains((OleDbParameter)value); }
    public override bool Contains(string value) { return IndexOf(value) >= 0; }
    public override void CopyTo(Array array, int index) { ((ICollection)items).CopyTo(array, index); }
    public override IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    public override int IndexOf(object value) { return items.IndexOf((OleDbParameter)value); }
    public override int IndexOf(string parameterName) { return items.FindIndex(p => string.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase)); }
    public override void Insert(int index, object value) { items.Insert(index, (OleDbParameter)value); }
    public override void Remove(object value) { items.Remove((OleDbParameter)value); }
    public override void RemoveAt(int index) { items.RemoveAt(index); }
    public override void RemoveAt(string parameterName) { items.RemoveAt(IndexOf(parameterName)); }
    protected override DbParameter GetParameter(int index) { return items[index]; }
    protected override DbParameter GetParameter(string parameterName) { return items[IndexOf(parameterName)]; }
    protected override void SetParameter(int index, DbParameter value) { items[index] = (OleDbParameter)value; }
    protected override void SetParameter(string parameterName, DbParameter value) { items[IndexOf(parameterName)] = (OleDbParameter)value; }
}
