// Stand-in for System.Data.OleDb.OleDbDataAdapter and OleDbCommandBuilder: Fill and Update come from DbDataAdapter.
using System;
using System.Data;
using System.Data.Common;

public sealed class OleDbDataAdapter : DbDataAdapter
{
    public OleDbDataAdapter() { }
    public OleDbDataAdapter(OleDbCommand selectCommand) { SelectCommand = selectCommand; }
    public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection) { SelectCommand = new OleDbCommand(selectCommandText, selectConnection); }

    public new OleDbCommand SelectCommand { get { return (OleDbCommand)base.SelectCommand; } set { base.SelectCommand = value; } }
    public new OleDbCommand InsertCommand { get { return (OleDbCommand)base.InsertCommand; } set { base.InsertCommand = value; } }
    public new OleDbCommand UpdateCommand { get { return (OleDbCommand)base.UpdateCommand; } set { base.UpdateCommand = value; } }
    public new OleDbCommand DeleteCommand { get { return (OleDbCommand)base.DeleteCommand; } set { base.DeleteCommand = value; } }

    internal event EventHandler<RowUpdatingEventArgs> RowUpdating;

    protected override void OnRowUpdating(RowUpdatingEventArgs value)
    {
        if (RowUpdating != null) RowUpdating(this, value);
    }
}

// Makes the INSERT, UPDATE and DELETE commands an adapter's Update needs from its SELECT (with "?" marks).
public sealed class OleDbCommandBuilder : DbCommandBuilder
{
    public OleDbCommandBuilder(OleDbDataAdapter adapter)
    {
        QuotePrefix = "[";
        QuoteSuffix = "]";
        DataAdapter = adapter;
    }

    protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause) { }
    protected override string GetParameterName(int parameterOrdinal) { return "p" + parameterOrdinal; }
    protected override string GetParameterName(string parameterName) { return parameterName; }
    protected override string GetParameterPlaceholder(int parameterOrdinal) { return "?"; }

    protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
    {
        // Called with the new adapter before DataAdapter is set, and with the old one when it is replaced.
        if (adapter == DataAdapter) ((OleDbDataAdapter)adapter).RowUpdating -= RowUpdating;
        else ((OleDbDataAdapter)adapter).RowUpdating += RowUpdating;
    }

    void RowUpdating(object sender, RowUpdatingEventArgs e) { RowUpdatingHandler(e); }
}
