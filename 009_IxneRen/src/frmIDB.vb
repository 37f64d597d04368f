' Shows two lists built from the TejiMandi table, rows with Teji '1' in green in ListView1 and
' rows with Teji '0' in red in ListView2, and runs the IntradayBreak work of a CRealTimeThread on
' a background thread. Start creates the worker and the thread together;
' IntraFileChangedNotification then starts a new run on the same worker whenever the previous run
' has ended. The worker's ThreadStart and ThreadFinish events drive the task label, and each
' finish reloads both lists. The mbActive flag gates restarts and is cleared by Stop or on
' closing. Clear deletes every table row, and the context menu copies the clicked list to the
' clipboard as CSV.
Imports Easychart.Finance
Imports BELRATO

Public Class frmIDB
    ''' <summary>
    ''' Thread for the latest run; replaced on each restart, so only the newest run is referenced.
    ''' </summary>
    Private t As Threading.Thread
    ''' <summary>
    ''' True between a successful start and a stop; while false, file-change notifications are
    ''' ignored.
    ''' </summary>
    Private mbActive As Boolean = False
    ''' <summary>
    ''' WithEvents, so assigning Nothing in StopThread also detaches the ThreadStart and
    ''' ThreadFinish handlers below.
    ''' </summary>
    Private WithEvents obj As CRealTimeThread
    ''' <summary>
    ''' The list last right-clicked, which mnuCopy exports.
    ''' </summary>
    Private l As ListView = Nothing

    Private Sub frmTM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mbActive Then StopThread()
    End Sub

    Public Sub EnableControls()
        cmdClear.Enabled = True
    End Sub

    Public Sub DisableControls()
        cmdClear.Enabled = False
    End Sub

    Private Sub cmdStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartStop.Click
        If mbActive Then
            cmdStartStop.Text = "Start"
            EnableControls()
            StopThread()
        Else
            StartThread()
        End If
    End Sub

    Private Sub StopThread()
        ' Only the references are dropped; a run already in progress is not interrupted, but its
        ' finish event no longer reaches this form.
        mbActive = False
        obj = Nothing
        t = Nothing
    End Sub

    Public Sub FillList()
        Dim lv As ListViewItem
        Dim sSQL As String
        Dim oRs As OleDbDataReader

        ListView1.Items.Clear()
        sSQL = "SELECT * FROM TejiMandi WHERE Teji = '1' ORDER BY CheckDateTime DESC, SecurityName"
        ' Columns are read by name, and each amount goes through Val, so text that is not numeric
        ' shows as 0.00; for example "12.5" displays as "12.50".
        oRs = OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
        Do While oRs.Read()
            ' Subitem order fixes the indexes that List_DoubleClick relies on: 0 time, 1 name, 2
            ' close, 3 previous close, 4 volume, 5 stock code.
            lv = ListView1.Items.Add(DataLibrary.GetColumnValue(oRs, "DisplayTime"))

            lv.ForeColor = Color.Green
            ' The Tag holds the security file name that OpenChart receives on double-click.
            lv.Tag = DataLibrary.GetColumnValue(oRs, "SecurityFilename")
            lv.SubItems.Add(DataLibrary.GetColumnValue(oRs, "SecurityName"))
            lv.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oRs, "CurClose")), "0.00"))
            lv.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oRs, "PrevClose")), "0.00"))
            lv.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oRs, "Volume")), "0"))
            lv.SubItems.Add(DataLibrary.GetColumnValue(oRs, "StockCode"))
        Loop
        oRs.Close()
        oRs = Nothing
    End Sub

    Public Sub FillList1()
        Dim lv As ListViewItem
        Dim sSQL As String
        Dim oRs As OleDbDataReader

        ListView2.Items.Clear()
        sSQL = "SELECT * FROM TejiMandi WHERE Teji = '0' ORDER BY CheckDateTime DESC, SecurityName"
        oRs = OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
        Do While oRs.Read()
            lv = ListView2.Items.Add(DataLibrary.GetColumnValue(oRs, "DisplayTime"))

            lv.ForeColor = Color.Red
            lv.Tag = DataLibrary.GetColumnValue(oRs, "SecurityFilename")
            lv.SubItems.Add(DataLibrary.GetColumnValue(oRs, "SecurityName"))
            lv.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oRs, "CurClose")), "0.00"))
            lv.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oRs, "PrevClose")), "0.00"))
            lv.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oRs, "Volume")), "0"))
            lv.SubItems.Add(DataLibrary.GetColumnValue(oRs, "StockCode"))
        Loop
        oRs.Close()
        oRs = Nothing
    End Sub

    Private Sub StartThread()
        ' Without an intraday path setting, nothing is started and mbActive stays false.
        If (GetKeyValue("IntradayPath", "") <> "") Then
            obj = New CRealTimeThread()
            t = New Threading.Thread(AddressOf obj.IntradayBreak)
            t.Priority = Threading.ThreadPriority.Normal
            ' Set before the thread starts, so notifications that arrive during the first run are
            ' accepted.
            mbActive = True
            cmdStartStop.Text = "Stop"
            DisableControls()
            t.Start()
        Else
            MsgBox("Intraday path not defined")
        End If
    End Sub

    Public Sub IntraFileChangedNotification()
        If Not mbActive Then Exit Sub
        Debug.WriteLine("fsw_Changed")
        Try
            If Not t Is Nothing Then
                ' A run still in progress is never overlapped; the notification is simply dropped.
                If t.IsAlive Then Exit Sub
            End If

            ' Reuses the worker created in StartThread, so its events keep reaching this form.
            t = New Threading.Thread(AddressOf obj.IntradayBreak)
            t.Priority = Threading.ThreadPriority.Normal
            t.Start()
        Catch ex As Exception
            ' Catch exceptions of any type.
            GenericErrorMessage(ex, "IntradayBreak thread start")
        End Try
    End Sub

    Private Sub fsw_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles fsw.Changed
    End Sub


    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick, ListView2.DoubleClick
        If sender.SelectedItems.Count > 0 Then
            ' Sender is late-bound as whichever list was double-clicked; subitem 5 is the stock
            ' code column.
            OpenChart(sender.SelectedItems(0).Tag, sender.SelectedItems(0).SubItems(5).Text, True, False, "", False, CType(1, DataProvider.MetaStockTimeFrame), False)
        End If
    End Sub

    Private Sub obj_ThreadFinish() Handles obj.ThreadFinish
        lblTask.Text = ""
        lblTask.Refresh()
        ' Both lists are rebuilt from the table after every run.
        FillList()
        FillList1()
    End Sub

    Private Sub obj_ThreadStart() Handles obj.ThreadStart
        lblTask.Text = "E"
        lblTask.Refresh()
    End Sub

    Private Sub frmTM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim dOpacity As Double = Val(GetKeyValue("WindowOpacity", ""))
        ' Setting is a percentage, so 80 gives 0.8; a missing or non-numeric value yields 0 and
        ' leaves opacity unchanged.
        If dOpacity > 0 Then Me.Opacity = dOpacity / 100

        FillList()
        FillList1()
        ' Start stays disabled unless at least one of the two intraday settings is exactly "1".
        If (GetKeyValue("IntradayActive", "") <> "1") And (GetKeyValue("CommodityIntradayActive", "") <> "1") Then
            cmdStartStop.Enabled = False
        End If
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Try
            Dim sSQL As String = "Delete from TejiMandi"
            Dim oTrans As OleDbTransaction = Nothing

            ' Removes rows of both kinds; the lists are cleared only if this succeeds, since an
            ' exception skips straight to the handler.
            OleDBLibrary.FireSQL(sSQL, oTrans, gsConStr, -1, -1L)

            ListView1.Items.Clear()
            ListView2.Items.Clear()
        Catch ex As Exception
            GenericErrorMessage(ex, "Clear TejiMandi")

        End Try
    End Sub

    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown, ListView2.MouseDown
        If e.Button = MouseButtons.Right Then
            l = sender
            ' An empty list gets no menu, although l is still updated.
            If sender.Items.Count <> 0 Then ContextMenuStrip1.Show(sender, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim lc As ColumnHeader
        Dim li As ListViewItem
        Dim sTemp As String = ""
        Dim i As Integer

        If l Is Nothing Then Exit Sub

        ' First line is the column headers, e.g. "Time,Name,..." followed by one comma-joined line
        ' per item such as "10:15,ABC,12.50,12.00,1000,XYZ".
        For Each lc In l.Columns
            If sTemp <> "" Then sTemp = sTemp & ","
            sTemp = sTemp & lc.Text
        Next
        sTemp = sTemp & System.Environment.NewLine

        For Each li In l.Items
            For i = 0 To li.SubItems.Count() - 1
                If i <> 0 Then sTemp = sTemp & ","

                sTemp = sTemp & li.SubItems(i).Text
            Next
            sTemp = sTemp & System.Environment.NewLine
        Next

        If sTemp <> "" Then
            ' The text goes on the clipboard as a UTF-8 stream under the CSV format; passing True
            ' keeps it there after the application exits.
            Dim byteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(sTemp)
            Dim ms As New System.IO.MemoryStream(byteArray)
            Dim da As New DataObject

            da.SetData(DataFormats.CommaSeparatedValue, ms)
            Clipboard.SetDataObject(da, True)

        End If


    End Sub
End Class
