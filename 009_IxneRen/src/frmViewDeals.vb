' Fills lvDeals with every DealsData row when the form loads, and offers copying that list to the
' clipboard or cancelling the dialog.
Imports BELRATO.OleDBLibrary
Imports BELRATO.DataLibrary

Public Class frmViewDeals

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes the form when shown modally and reports Cancel to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmViewDeals_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim gcsSQL As String
        ' Sorting by BuySell then descending Price groups each side with its highest prices first.
        gcsSQL = "SELECT * FROM DealsData ORDER BY BuySell, Price DESC, SecurityCode, ClientName, BuySell "
        Dim rsData As OleDbDataReader
        lvDeals.Items.Clear()
        rsData = GetDataReader(gcsSQL, gsConStr, Nothing, 0)
        Do While rsData.Read()
            ' DealDate fills the first column and each SubItems.Add fills the next, so reordering
            ' these lines shifts the displayed columns.
            Dim LItem As ListViewItem = lvDeals.Items.Add(GetColumnValue(rsData, "DealDate"))
            LItem.SubItems.Add(GetColumnValue(rsData, "SecurityCode"))
            LItem.SubItems.Add(GetColumnValue(rsData, "SecurityName"))
            LItem.SubItems.Add(GetColumnValue(rsData, "ClientName"))
            LItem.SubItems.Add(GetColumnValue(rsData, "BuySell"))
            LItem.SubItems.Add(GetColumnValue(rsData, "NetQty"))
            LItem.SubItems.Add(GetColumnValue(rsData, "Price"))
            LItem.SubItems.Add(GetColumnValue(rsData, "Remark"))
        Loop
        rsData.Close()
    End Sub

    Private Sub cmdCopy2Clip_Click(sender As System.Object, e As System.EventArgs) Handles cmdCopy2Clip.Click
        Call CopyListToClipboard(lvDeals)
    End Sub
End Class
