' Lists stock recommendations from the Reco database in lvReco, either for one date ("D"), by a
' fixed set of view codes ("A"), or for the stocks in a collection passed in. Each row's Tag holds
' its CReco, which the edit, delete and chart handlers read back. msWatchingList remembers the
' last FillRecos mode so Retrieve re-runs the same query. Once FillRecosFromColletion has run, the
' date box is hidden and Retrieve rebuilds from the stored collection instead. In every view, rows
' whose current price has crossed the stop loss are painted red.
Imports BELRATO
Imports BELRATO.OleDBLibrary
Imports BELRATO.ListViewLibrary

Public Class frmViewReco
    ''' <summary>
    ''' Last mode given to FillRecos; starts as "D" so Retrieve filters by date until another mode
    ''' is chosen.
    ''' </summary>
    Dim msWatchingList As String = "D"
    ''' <summary>
    ''' Collection first handed to FillRecosFromColletion, kept so Retrieve can rebuild the same
    ''' list.
    ''' </summary>
    Dim mcol As Collection = Nothing
    ''' <summary>
    ''' A non-empty date is required even for "A", although only "D" uses it; any other sType adds
    ''' no filter beyond the joins and the deleted check.
    ''' </summary>
    Public Sub FillRecos(ByVal sType As String)
        msWatchingList = sType
        If txtRecoDate.Text = "" Then
            MsgBox("Enter the recommendation date")
        Else
            Dim lrsRecos As OleDbDataReader
            Dim lsSQL As String
            ' The inner joins drop recos whose RecoView or TimeFrame code has no match, and a NULL
            ' DeletedYN counts as not deleted.
            lsSQL = "SELECT Reco.*, RecoView.Description AS RecoViewDescription, TimeFrame.Description AS TimeFrameDescription FROM Reco, RecoView, TimeFrame WHERE " & _
            " (DeletedYN = 0 OR DeletedYN IS NULL)  "
            lsSQL = lsSQL & " AND Reco.RecoView = RecoView.Code "
            lsSQL = lsSQL & " AND Reco.TimeFrame = TimeFrame.Code "
            If sType = "D" Then
                ' Single quotes in the converted date are swapped for #, giving the #...# date
                ' literal form the OleDb query expects.
                lsSQL = lsSQL & " AND " & _
                "RecoDate = " & DateLibrary.ConvertDateInternalToSQL(txtRecoDate.Text).Replace("'", "#")
            ElseIf sType = "A" Then
                lsSQL = lsSQL & " AND " & _
                "RecoVIEW IN ('A', 'B', 'BA', 'S', 'SB') "
            End If
            lsSQL = lsSQL & " ORDER BY StockName"
            lvReco.Items.Clear()
            lrsRecos = OleDBLibrary.GetDataReader(lsSQL, Main.gsRecoConstr)
            Dim lCReco As CReco
            Dim liNum As Integer
            Dim lvItem As ListViewItem
            While lrsRecos.Read
                lCReco = New CReco
                lCReco.PopulateFromDataReader(lrsRecos)
                lvItem = lvReco.Items.Add(lCReco.StockCode)
                lvItem.Tag = lCReco
                ' Ten empty subitems are added so indexes 1 to 10 exist before they are set; index
                ' 0 is the item text (StockCode).
                For liNum = 1 To 10
                    lvItem.SubItems.Add("")
                Next
                lvItem.SubItems(1).Text = lCReco.StockName
                lvItem.SubItems(2).Text = Format(lCReco.RecoClose, "0.00")
                lvItem.SubItems(3).Text = DataLibrary.GetColumnValue(lrsRecos, "RecoViewDescription")
                lvItem.SubItems(4).Text = Format(lCReco.RecoPrice, "0.00")
                lvItem.SubItems(5).Text = Format(lCReco.RecoStopLoss, "0.00") & "/" & lCReco.StopLossTimeFrame
                lvItem.SubItems(6).Text = Format(lCReco.RecoTarget, "0.00")
                lvItem.SubItems(7).Text = Format(lCReco.CMP, "0.00")
                lvItem.SubItems(8).Text = lCReco.RecoDateDate
                lvItem.SubItems(9).Text = lCReco.Comment
                lvItem.SubItems(10).Text = DataLibrary.GetColumnValue(lrsRecos, "TimeFrameDescription")
                ' For a "B" view, the row is red when CMP is below the stop loss, e.g. stop 95 and
                ' CMP 92.50. For "S", it is red when CMP is above the stop loss. Other views such
                ' as "BA" are never highlighted.
                If lCReco.RecoView = "B" Then
                    If lCReco.CMP < lCReco.RecoStopLoss Then
                        lvItem.BackColor = Color.Red
                    End If
                ElseIf lCReco.RecoView = "S" Then
                    If lCReco.CMP > lCReco.RecoStopLoss Then
                        lvItem.BackColor = Color.Red
                    End If
                End If
            End While
            lrsRecos.Close()
        End If
    End Sub

    Private Sub frmViewReco_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults to today in dd.MM.yyyy, the text form FillRecos passes to DateLibrary for
        ' conversion.
        txtRecoDate.Text = Format(Now, "dd.MM.yyyy")
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim lvItem As ListViewItem
        lvItem = GetListViewSelectedItem(lvReco)
        If Not lvItem Is Nothing Then
            Dim lCReco As CReco
            lCReco = lvItem.Tag
            Dim lsSQL As String
            ' Soft delete: the row stays in the table, and the DeletedYN filter in both fill
            ' methods hides it.
            lsSQL = "UPDATE Reco SET DeletedYN = 1 WHERE SerID = " & lCReco.SerID
            OleDBLibrary.FireSQL(lsSQL, , Main.gsRecoConstr)
            'Copy to server
            Try
                ' Any failure on the server connection is swallowed, so the local delete stands
                ' even if the server copy is not updated.
                OleDBLibrary.FireSQL(lsSQL, , Main.gsPTNewServercon)
            Catch ex As Exception

            End Try
            ' The list is refreshed only in date mode; in collection mode the delete button is
            ' hidden.
            If txtRecoDate.Visible Then
                cmdRetrieve_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Dim lvItem As ListViewItem
        lvItem = GetListViewSelectedItem(lvReco)
        If Not lvItem Is Nothing Then
            Dim lCReco As CReco
            lCReco = lvItem.Tag
            Dim lfrmReco As New frmReco
            ' The dialog is loaded with the reco's stock data and positioned on its SerID, then
            ' shown modally. After it closes, the list is reloaded so edits appear.
            lfrmReco.Initialise(lCReco.StockCode, lCReco.StockName, lCReco.SecurityFilePath, lCReco.RecoClose, lCReco.CMPDateDate)
            lfrmReco.PointToSerID(lCReco.SerID)
            lfrmReco.ShowDialog()
            lfrmReco.Dispose()
            cmdRetrieve_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub cmdRetrieve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRetrieve.Click
        ' txtRecoDate's visibility acts as the mode flag: it is hidden only by
        ' FillRecosFromColletion.
        If txtRecoDate.Visible = False Then
            FillRecosFromColletion(mcol)
        Else
            If msWatchingList = "D" Then
                FillRecos("D")
            ElseIf msWatchingList = "A" Then
                FillRecos("A")
            Else
                ' Any unrecognised mode falls back to the date query.
                FillRecos("D")
            End If
        End If
    End Sub

    ''' <summary>
    ''' mcol is set only on the first call, so a later call lists its own collection while Retrieve
    ''' still rebuilds from the first. The hidden controls and title change are never undone for
    ''' this form instance.
    ''' </summary>
    Public Sub FillRecosFromColletion(ByVal col As Collection)
        If mcol Is Nothing Then
            mcol = col
        End If
        Me.Text = "Stop loss triggered recommendations"
        Me.ColumnHeader11.Width = 80
        cmdRetrieve.Visible = False
        txtRecoDate.Visible = False
        lblDate.Text = "Stocks that have triggered their stop loss. Manually change the view for stocks where the stop loss is actually triggered."
        Button1.Visible = False
        cmdOpenChart.Visible = False
        cmdOpenAll.Visible = False
        cmdDelete.Visible = False
        lvReco.Items.Clear()
        Dim lvItem As ListViewItem
        Dim liNum As Integer
        ' Each element must be a CSLStocks. One query is run per stock by SerID, so rows appear in
        ' collection order, and SerIDs with no live reco are skipped.
        For Each lCStock As CSLStocks In col

            Dim lrsRecos As OleDbDataReader
            Dim lsSQL As String
            lsSQL = "SELECT Reco.*, RecoView.Description AS RecoViewDescription, TimeFrame.Description AS TimeFrameDescription FROM Reco, RecoView, TimeFrame WHERE " & _
            " (DeletedYN = 0 OR DeletedYN IS NULL)  "
            lsSQL = lsSQL & " AND Reco.RecoView = RecoView.Code "
            lsSQL = lsSQL & " AND Reco.TimeFrame = TimeFrame.Code "
            lsSQL = lsSQL & " AND SerID = " & lCStock.SerID
            lsSQL = lsSQL & " ORDER BY StockName"
            lrsRecos = OleDBLibrary.GetDataReader(lsSQL, Main.gsRecoConstr)
            If lrsRecos.Read Then
                Dim lCReco As CReco
                lCReco = New CReco
                lCReco.PopulateFromDataReader(lrsRecos)
                lvItem = lvReco.Items.Add(lCReco.StockCode)
                lvItem.Tag = lCReco
                For liNum = 1 To 10
                    lvItem.SubItems.Add("")
                Next
                lvItem.SubItems(1).Text = lCReco.StockName
                lvItem.SubItems(2).Text = Format(lCReco.RecoClose, "0.00")
                lvItem.SubItems(3).Text = DataLibrary.GetColumnValue(lrsRecos, "RecoViewDescription")
                lvItem.SubItems(4).Text = Format(lCReco.RecoPrice, "0.00")
                lvItem.SubItems(5).Text = Format(lCReco.RecoStopLoss, "0.00") & "/" & lCReco.StopLossTimeFrame
                lvItem.SubItems(6).Text = Format(lCReco.RecoTarget, "0.00")
                lvItem.SubItems(7).Text = Format(lCReco.CMP, "0.00")
                lvItem.SubItems(8).Text = lCReco.RecoDateDate
                lvItem.SubItems(9).Text = lCReco.Comment
                lvItem.SubItems(10).Text = DataLibrary.GetColumnValue(lrsRecos, "TimeFrameDescription")
                ' Same stop-loss highlighting rule as in FillRecos.
                If lCReco.RecoView = "B" Then
                    If lCReco.CMP < lCReco.RecoStopLoss Then
                        lvItem.BackColor = Color.Red
                    End If
                ElseIf lCReco.RecoView = "S" Then
                    If lCReco.CMP > lCReco.RecoStopLoss Then
                        lvItem.BackColor = Color.Red
                    End If
                End If
            End If
            lrsRecos.Close()
        Next

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' FillRecos("A") also stores "A" in msWatchingList, so later Retrieve clicks keep showing
        ' the view-code list.
        FillRecos("A")
    End Sub

    Private Sub cmdOpenChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenChart.Click
        Dim lvItem As ListViewItem
        lvItem = GetListViewSelectedItem(lvReco)
        If Not lvItem Is Nothing Then
            Dim lCReco As CReco
            lCReco = lvItem.Tag
            ' Opens the selected stock's chart on a minutes time frame; the list itself is
            ' unchanged.
            General.OpenChart(lCReco.SecurityFilePath, lCReco.StockCode, True, True, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, False)
        Else
            MsgBox("Select a list item.", , General.LicensedTo())
        End If
    End Sub

    Private Sub cmdOpenAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenAll.Click
        For Each lvItem As ListViewItem In lvReco.Items
            ' Tag is read late-bound, so every item must hold a CReco. Each chart opens on the
            ' daily time frame.
            General.OpenChart(lvItem.Tag.SecurityFilePath, lvItem.Tag.StockCode, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Day, False)
        Next
        ' Setting DialogResult closes the form when it was shown as a dialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub lvReco_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvReco.DoubleClick
        ' Double-clicking a row behaves exactly like the Edit button.
        cmdEdit_Click(Nothing, Nothing)
    End Sub
End Class
