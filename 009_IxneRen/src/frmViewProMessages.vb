' Loads intraday messages from the database into a grid, newest date first, with column reordering
' and sorting turned off; closing ends the dialog with Cancel.
Imports System.Data.SqlClient

Public Class frmViewProMessages

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmViewProMessages_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Sql As String
        Dim dt As System.Data.DataTable

        Sql = "select MessageDate, MessageTime, MessageText from intradaymessages order by messagedate desc"
        dt = BELRATO.SQLDbLibrary.GetDataTable(Sql, "T", gsPTNewServercon, Nothing, 0)
        dgData.AllowUserToOrderColumns = False
        dgData.RowHeadersVisible = False
        dgData.DataSource = dt.DefaultView
        For Each Column As DataGridViewColumn In dgData.Columns
            ' Keeps the query's date order; rows sharing a date have no set order by time.
            Column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' Index 2 is MessageText, third in the select list, so it takes the leftover width.
        dgData.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

End Class
