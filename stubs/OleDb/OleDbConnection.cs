// Stand-in for System.Data.OleDb.OleDbConnection and OleDbTransaction (Jet 4.0): the Data Source file is an SQLite file.
using System;
using System.Data;
using System.Data.Common;
using System.IO;
using Mono.Data.Sqlite;

/// <summary>
/// Keeps the Jet connection text and opens an SQLite connection on the file it names. Unlike the
/// library, Open on an open connection is not refused, a missing file gives
/// InvalidOperationException rather than OleDbException, and any isolation level asked for is
/// ignored.
/// </summary>
public sealed class OleDbConnection : DbConnection
{
    string connectionString = "";
    internal SqliteConnection Inner;

    static OleDbConnection()
    {
        JetSql.RegisterFunctions();
    }

    public OleDbConnection() { }

    public OleDbConnection(string connectionString)
    {
        ConnectionString = connectionString;
    }

    public override string ConnectionString
    {
        get { return connectionString; }
        set { connectionString = value ?? ""; }
    }

    public override string Database { get { return ""; } }
    public override string DataSource { get { return DataSourceOf(connectionString); } }
    public override string ServerVersion { get { return "04.00.0000"; } }
    public override ConnectionState State { get { return Inner == null ? ConnectionState.Closed : Inner.State; } }

    // The "Data Source" part names the file; Provider, password and the other Jet parts are accepted and not checked.
    // A text without parts is taken as the file name itself (JRO passes either).
    internal static string DataSourceOf(string text)
    {
        string file = text;
        foreach (string part in text.Split(';'))
        {
            int i = part.IndexOf('=');
            if (i > 0 && string.Equals(part.Substring(0, i).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase))
                file = part.Substring(i + 1).Trim().Trim('"');
        }
        if (Path.DirectorySeparatorChar == '/') file = file.Replace('\\', '/');
        return file;
    }

    public override void Open()
    {
        string file = DataSource;
        if (!File.Exists(file)) throw new InvalidOperationException("Could not find file '" + file + "'.");
        Inner = new SqliteConnection("Data Source=" + file + ";Version=3;");
        Inner.Open();
    }

    public override void Close()
    {
        if (Inner != null) Inner.Close();
        Inner = null;
    }

    public override void ChangeDatabase(string databaseName) { }

    public new OleDbTransaction BeginTransaction()
    {
        // On a closed connection Inner is null, so this throws NullReferenceException, where the
        // library throws InvalidOperationException.
        return new OleDbTransaction(this, Inner.BeginTransaction());
    }

    public new OleDbTransaction BeginTransaction(IsolationLevel isolationLevel)
    {
        return BeginTransaction();
    }

    protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
    {
        return BeginTransaction();
    }

    protected override DbCommand CreateDbCommand()
    {
        return new OleDbCommand("", this);
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing) Close();
        base.Dispose(disposing);
    }
}

public sealed class OleDbTransaction : DbTransaction
{
    readonly OleDbConnection connection;
    internal readonly SqliteTransaction Inner;

    internal OleDbTransaction(OleDbConnection connection, SqliteTransaction inner)
    {
        this.connection = connection;
        Inner = inner;
    }

    public new OleDbConnection Connection { get { return connection; } }
    protected override DbConnection DbConnection { get { return connection; } }
    public override IsolationLevel IsolationLevel { get { return IsolationLevel.ReadCommitted; } }
    public override void Commit() { Inner.Commit(); }
    public override void Rollback() { Inner.Rollback(); }
}
