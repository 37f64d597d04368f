// Stand-in for System.Data.SqlClient.SqlConnection and SqlTransaction: each catalog is an SQLite file <catalog>.db in one folder.
using System;
using System.Data;
using System.Data.Common;
using System.IO;
using Mono.Data.Sqlite;

public sealed class SqlConnection : DbConnection
{
    string connectionString = "";
    internal SqliteConnection Inner;

    public SqlConnection() { }

    public SqlConnection(string connectionString)
    {
        ConnectionString = connectionString;
    }

    public override string ConnectionString
    {
        get { return connectionString; }
        set { connectionString = value ?? ""; }
    }

    // The server address, user and password are kept and not used: no server is called.
    public override string DataSource { get { return Part("Data Source"); } }
    public override string Database { get { return Part("Initial Catalog") != "" ? Part("Initial Catalog") : Part("Database"); } }
    public override string ServerVersion { get { return "10.50.0000"; } }
    public override ConnectionState State { get { return Inner == null ? ConnectionState.Closed : Inner.State; } }

    string Part(string key)
    {
        var parts = new DbConnectionStringBuilder { ConnectionString = connectionString };
        object value;
        return parts.TryGetValue(key, out value) ? (string)value : "";
    }

    // The folder of the catalogs: the environment variable SQLSERVER_FOLDER, else SqlServer beside the program.
    internal static string Folder
    {
        get
        {
            string folder = Environment.GetEnvironmentVariable("SQLSERVER_FOLDER");
            return string.IsNullOrEmpty(folder) ? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer") : folder;
        }
    }

    public override void Open()
    {
        string file = Path.Combine(Folder, Database + ".db");
        if (!File.Exists(file)) throw new InvalidOperationException("Cannot open database \"" + Database + "\" requested by the login. The login failed.");
        Inner = new SqliteConnection("Data Source=" + file + ";Version=3;");
        Inner.Open();
    }

    public override void Close()
    {
        if (Inner != null) Inner.Close();
        Inner = null;
    }

    public override void ChangeDatabase(string databaseName) { }

    public new SqlTransaction BeginTransaction()
    {
        return BeginTransaction(IsolationLevel.ReadCommitted);
    }

    // SQL Server's read-committed transaction locks nothing until it writes, so other connections may write meanwhile
    // (PTOptionTrader does): SQLite's deferred BEGIN is the like of it. Serializable takes the write lock at once.
    public new SqlTransaction BeginTransaction(IsolationLevel isolationLevel)
    {
        return new SqlTransaction(this, Inner.BeginTransaction(isolationLevel == IsolationLevel.Serializable ? IsolationLevel.Serializable : IsolationLevel.ReadCommitted));
    }

    protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
    {
        return BeginTransaction(isolationLevel);
    }

    protected override DbCommand CreateDbCommand()
    {
        return new SqlCommand("", this);
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing) Close();
        base.Dispose(disposing);
    }
}

public sealed class SqlTransaction : DbTransaction
{
    readonly SqlConnection connection;
    internal readonly SqliteTransaction Inner;

    internal SqlTransaction(SqlConnection connection, SqliteTransaction inner)
    {
        this.connection = connection;
        Inner = inner;
    }

    public new SqlConnection Connection { get { return connection; } }
    protected override DbConnection DbConnection { get { return connection; } }
    public override IsolationLevel IsolationLevel { get { return Inner.IsolationLevel; } }
    public override void Commit() { Inner.Commit(); }
    public override void Rollback() { Inner.Rollback(); }
}
