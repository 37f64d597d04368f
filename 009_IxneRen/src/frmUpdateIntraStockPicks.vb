' Lists the intraday picks stored in IntraCashPicks for one recommendation date and lets the user
' add, edit or delete them. The refresh routine is the core: it checks the date text, queries the
' table and rebuilds lvReco, storing each record's SerID in the row's Tag. Edit and delete read
' that tag from the selected row. Add and edit open the detail form and reload the list only when
' it returns OK, while delete reloads after its statement runs.
Imports BELRATO
Imports System.Data.SqlClient

Public Class frmUpdateIntraStockPicks
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Setting DialogResult closes the form when it is shown modally, and the caller receives
        ' Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub lvReco_DoubleClick(sender As Object, e As EventArgs) Handles lvReco.DoubleClick
        ' Double-click shares the edit path, so it does nothing when no row is selected.
        Call cmdEdit_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        Dim oListViewItemx As ListViewItem = ListViewLibrary.GetListViewSelectedItem(lvReco)
        If oListViewItemx Is Nothing Then Exit Sub

        Dim objfrmUpdateIntraStockPicksDetail As New frmUpdateIntraStockPicksDetail
        ' The SerID that the refresh routine stored in the row's Tag tells the detail form which
        ' record to load.
        objfrmUpdateIntraStockPicksDetail.Init(oListViewItemx.Tag)
        If objfrmUpdateIntraStockPicksDetail.ShowDialog = DialogResult.OK Then Call cmdRefresh_Click(Nothing, Nothing)
        objfrmUpdateIntraStockPicksDetail.Dispose()
        objfrmUpdateIntraStockPicksDetail = Nothing
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Dim objfrmUpdateIntraStockPicksDetail As New frmUpdateIntraStockPicksDetail
        ' Add passes an empty string instead of a selected row's key.
        objfrmUpdateIntraStockPicksDetail.Init("")
        If objfrmUpdateIntraStockPicksDetail.ShowDialog = DialogResult.OK Then Call cmdRefresh_Click(Nothing, Nothing)
        objfrmUpdateIntraStockPicksDetail.Dispose()
        objfrmUpdateIntraStockPicksDetail = Nothing
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim oListViewItemx As ListViewItem = ListViewLibrary.GetListViewSelectedItem(lvReco)
        If oListViewItemx Is Nothing Then Exit Sub
        ' Declining the prompt leaves both the table and the list untouched.
        If MsgBox("Are you sure you wish to delete the recommencation?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim sSql As String = "DELETE FROM IntraCashPicks WHERE SeRID = " & oListViewItemx.Tag
            Call SQLDbLibrary.FireSQL(sSql, Nothing, gsPTNewServercon)
            ' The reload uses the date now in the text box, so if that box has been cleared the
            ' list is not rebuilt and the date prompt appears instead.
            Call cmdRefresh_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        If txtRecoDate.Text = "" Then
            MsgBox("Enter recommendation date!")
            txtRecoDate.Focus()
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        lvReco.Items.Clear()

        ' The date control uses "." as separator, so text is read as dd.mm.yyyy and rearranged to
        ' yyyymmdd; text shorter than ten characters is rejected as a malformed date.
        If txtRecoDate.Text.Length < 10 Then
            MsgBox("Enter recommendation date!")
            txtRecoDate.Focus()
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        Dim sRecoDate = txtRecoDate.Text.Substring(6, 4) & txtRecoDate.Text.Substring(3, 2) & txtRecoDate.Text.Substring(0, 2)
        ' When the separators sit in other positions, the slices pick up dots or other characters,
        ' and this check rejects the text before any query runs.
        If Not sRecoDate.All(AddressOf Char.IsDigit) Then
            MsgBox("Enter recommendation date!")
            txtRecoDate.Focus()
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Dim sSql As String = "SELECT * FROM IntraCashPicks WHERE RecoDate = " & sRecoDate & " ORDER BY SerID"
        Dim RsData As SqlDataReader = SQLDbLibrary.GetDataReader(sSql, gsPTNewServercon)
        ' The first column shows a running position starting at 1, not the database key, which is
        ' kept only in Tag.
        Dim row As Integer = 1
        While RsData.Read
            Dim oListviewItem As ListViewItem = lvReco.Items.Add(row.ToString)
            oListviewItem.Tag = DataLibrary.GetColumnValue(RsData, "SerID")

            oListviewItem.SubItems.Add(DataLibrary.GetColumnValue(RsData, "RecoTime"))
            oListviewItem.SubItems.Add(DataLibrary.GetColumnValue(RsData, "StockName"))
            oListviewItem.SubItems.Add(DataLibrary.GetColumnValue(RsData, "StockView"))
            oListviewItem.SubItems.Add(DataLibrary.GetColumnValue(RsData, "PriceRange"))
            oListviewItem.SubItems.Add(DataLibrary.GetColumnValue(RsData, "StopLoss"))
            oListviewItem.SubItems.Add(DataLibrary.GetColumnValue(RsData, "PB50P"))
            oListviewItem.SubItems.Add(DataLibrary.GetColumnValue(RsData, "PB25P"))
            oListviewItem.SubItems.Add(DataLibrary.GetColumnValue(RsData, "SQ100P"))
            oListviewItem.SubItems.Add(DataLibrary.GetColumnValue(RsData, "Remarks"))
            ' Sub-item 3 is StockView because index 0 holds the row number. Any view not
            ' containing BUY, including an empty one, is shown in red.
            If oListviewItem.SubItems.Item(3).Text.ToUpper.Contains("BUY") Then
                oListviewItem.ForeColor = Color.Green
            Else
                oListviewItem.ForeColor = Color.Red
            End If
            row = row + 1
        End While

        RsData.Close()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdCopyToClipboardSell_Click(sender As Object, e As EventArgs) Handles cmdCopyToClipboardSell.Click
        ' Copies the rows currently shown through the shared CopyListToClipboard helper.
        CopyListToClipboard(lvReco)
    End Sub
End Class
