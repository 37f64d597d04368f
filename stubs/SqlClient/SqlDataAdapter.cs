// Stand-in for System.Data.SqlClient.SqlDataAdapter and SqlCommandBuilder: Fill and Update come from DbDataAdapter.
using System;
using System.Data;
using System.Data.Common;

public sealed class SqlDataAdapter : DbDataAdapter
{
    public SqlDataAdapter() { }
    public SqlDataAdapter(SqlCommand selectCommand) { SelectCommand = selectCommand; }
    public SqlDataAdapter(string selectCommandText, SqlConnection selectConnection) { SelectCommand = new SqlCommand(selectCommandText, selectConnection); }

    public new SqlCommand SelectCommand { get { return (SqlCommand)base.SelectCommand; } set { base.SelectCommand = value; } }

    internal event EventHandler<RowUpdatingEventArgs> RowUpdating;

    protected override void OnRowUpdating(RowUpdatingEventArgs value)
    {
        if (RowUpdating != null) RowUpdating(this, value);
    }
}

// Makes the INSERT, UPDATE and DELETE commands an adapter's Update needs from its SELECT (with @p<n> parameters).
public sealed class SqlCommandBuilder : DbCommandBuilder
{
    public SqlCommandBuilder(SqlDataAdapter adapter)
    {
        QuotePrefix = "[";
        QuoteSuffix = "]";
        DataAdapter = adapter;
    }

    protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause) { }
    protected override string GetParameterName(int parameterOrdinal) { return "@p" + parameterOrdinal; }
    protected override string GetParameterName(string parameterName) { return "@" + parameterName; }
    protected override string GetParameterPlaceholder(int parameterOrdinal) { return "@p" + parameterOrdinal; }

    // Called with the new adapter before it is set, and with the old one while it still is.
    protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
    {
        if (adapter == DataAdapter) ((SqlDataAdapter)adapter).RowUpdating -= RowUpdating;
        else ((SqlDataAdapter)adapter).RowUpdating += RowUpdating;
    }

    void RowUpdating(object sender, RowUpdatingEventArgs e) { RowUpdatingHandler(e); }
}
