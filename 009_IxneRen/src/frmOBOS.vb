' Shows the rows of the OBOS table in two lists, split by the Gain column into gainers (green) and
' losers (red), and opens a minute chart for the stock code of a chosen row. Start and Stop only
' set or clear the mbActive flag. IntraFileChangedNotification does the refresh work, and it does
' nothing unless that flag is set. When it runs, it does an OBOS pass through CRealTimeThread and
' then reloads both lists from the table. The Clear button deletes every OBOS row, and it is
' disabled while the form is active.
Imports BELRATO
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports System.Threading

Public Class frmOBOS
    ''' <summary>
    ''' Gates IntraFileChangedNotification. StartThread sets it, StopThread clears it, and
    ''' Button1_Click forces it True for a single call.
    ''' </summary>
    Dim mbActive As Boolean = False
    Dim l As ListView = Nothing

    Public Sub EnableControls()
        cmdClear.Enabled = True
    End Sub

    Public Sub DisableControls()
        cmdClear.Enabled = False
    End Sub

    ''' <summary>
    ''' The Stop branch restores the button caption here, while the Start branch leaves the caption
    ''' to StartThread, so a start refused there keeps "Start".
    ''' </summary>
    Private Sub cmdStartStop_Click(sender As Object, e As EventArgs) Handles cmdStartStop.Click
        If mbActive Then
            cmdStartStop.Text = "Start"
            EnableControls()
            StopThread()
        Else
            StartThread()
        End If
    End Sub

    ''' <summary>
    ''' Clearing the flag is the whole stop, and any later notification is ignored.
    ''' </summary>
    Private Sub StopThread()
        mbActive = False

    End Sub

    Public Sub FillList_Gainers()
        ListView1.Items.Clear()
        Dim l As ListViewItem
        Dim oConnection As OleDbConnection = Nothing
        Dim iRecordsAffected As Integer = 0
        ' Rows come newest CheckDateTime first, with ties ordered by SecurityName.
        Dim sSQL As String = "SELECT * FROM OBOS WHERE Gain = '1' AND StocksYN = 1 ORDER BY CheckDateTime DESC, SecurityName"
        Dim oResults = OleDBLibrary.GetDataReader(sSQL, gsConStr, oConnection, iRecordsAffected)

        ' Sub-item order is DisplayTime, name, CurClose, PrevClose, Volume, StockCode. The open
        ' handlers read SubItems(5) for the stock code, so inserting a column before it breaks
        ' them. Val yields 0 for non-numeric text, which shows as "0.00".
        While oResults.Read()
            l = Me.ListView1.Items.Add(DataLibrary.GetColumnValue(oResults, "DisplayTime"))
            l.Tag = DataLibrary.GetColumnValue(oResults, "SecurityFilename")
            l.SubItems.Add(DataLibrary.GetColumnValue(oResults, "SecurityName"))
            l.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oResults, "CurClose")), "0.00"))
            l.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oResults, "PrevClose")), "0.00"))
            l.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oResults, "Volume")), "0"))
            l.SubItems.Add(DataLibrary.GetColumnValue(oResults, "StockCode"))
            l.ForeColor = Color.Green
        End While
        oResults.Close()
    End Sub

    ''' <summary>
    ''' Mirrors FillList_Gainers for Gain = '0' into ListView2. The two lists must keep the same
    ''' column order because every open handler uses index 5.
    ''' </summary>
    Public Sub FillList_Loosers()
        ListView2.Items.Clear()
        Dim l As ListViewItem
        Dim oConnection As OleDbConnection = Nothing
        Dim iRecordsAffected As Integer = 0
        Dim sSQL As String = "SELECT * FROM OBOS WHERE Gain = '0' AND StocksYN = 1 ORDER BY CheckDateTime DESC, SecurityName"
        Dim oResults = OleDBLibrary.GetDataReader(sSQL, gsConStr, oConnection, iRecordsAffected)

        While oResults.Read()
            l = Me.ListView2.Items.Add(DataLibrary.GetColumnValue(oResults, "DisplayTime"))
            l.Tag = DataLibrary.GetColumnValue(oResults, "SecurityFilename")
            l.SubItems.Add(DataLibrary.GetColumnValue(oResults, "SecurityName"))
            l.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oResults, "CurClose")), "0.00"))
            l.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oResults, "PrevClose")), "0.00"))
            l.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(oResults, "Volume")), "0"))
            l.SubItems.Add(DataLibrary.GetColumnValue(oResults, "StockCode"))
            l.ForeColor = Color.Red
        End While
        oResults.Close()
    End Sub

    Private Sub StartThread()
        ' With no IntradayPath setting the flag stays False and the form stays stopped.
        If GetKeyValue("IntradayPath", "") = "" Then
            MsgBox("Intraday path not defined")
            Exit Sub
        End If
        mbActive = True
        DisableControls()
        cmdStartStop.Text = "Stop"
    End Sub

    Public Sub IntraFileChangedNotification()
        ' A notification arriving while stopped returns without touching the lists or the table.
        If mbActive = False Then
            Exit Sub
        End If
        Debug.WriteLine("IntraFileChangedNotification")
        Try
            lblTask.Text = "E"
            lblTask.Refresh()
            Dim rt As New CRealTimeThread
            ' The OBOS pass runs before the reloads so that the lists show the rows it has just
            ' written. The Refresh calls repaint the labels while this handler still holds the UI
            ' thread.
            rt.OBOS()
            lblStatus.Text = "Last Tick: " & Format(Now, "HH:mm")
            lblStatus.Refresh()
            Call FillList_Gainers()
            Call FillList_Loosers()
            rt = Nothing
            lblTask.Text = ""
            lblTask.Refresh()
        Catch ex As Exception
            GenericErrorMessage(ex, "OBOS thread start")
        End Try
    End Sub

    Private Sub List_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick, ListView2.DoubleClick
        If sender.SelectedItems.Count > 0 Then
            ' sender is typed Object, so these members are resolved late-bound. Only the first
            ' selected row is opened.
            OpenChart("", sender.SelectedItems(0).SubItems(5).Text, True, False, "", False, MetaStockTimeFrame.Minutes, True)
        End If
    End Sub

    Private Sub frmOBOS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping on close clears the flag so that a notification arriving during shutdown is
        ' ignored.
        If mbActive = True Then
            StopThread()
        End If
    End Sub

    Private Sub frmTick_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The setting is a percentage, so 80 gives 0.8; an empty or non-numeric value keeps the form's own opacity.
        Dim dOpacity As Double = Val(GetKeyValue("WindowOpacity", ""))
        If dOpacity > 0 Then Me.Opacity = dOpacity / 100
        Call FillList_Gainers()
        Call FillList_Loosers()

        ' Start/Stop stays usable if either IntradayActive or CommodityIntradayActive is "1". And
        ' does not short-circuit, so both settings are always read.
        If GetKeyValue("IntradayActive", "") <> "1" And GetKeyValue("CommodityIntradayActive", "") <> "1" Then
            cmdStartStop.Enabled = False
        End If
    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        Try
            Dim sSQL As String = "Delete from OBOS"
            ' If FireSQL throws, the catch runs before the lists are cleared, so they keep showing
            ' their rows.
            OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr, -1, -1L)
            Me.ListView1.Items.Clear()
            Me.ListView2.Items.Clear()
        Catch ex As Exception
            GenericErrorMessage(ex, "OBOS clear")
        End Try
    End Sub

    Private Sub cmdOpenAll_Click(sender As Object, e As EventArgs) Handles cmdOpenAll.Click
        Dim l As ListView
        Dim li As ListViewItem
        ' The first tab maps to the gainers list and any other tab to the losers list.
        If TabControl1.SelectedTab Is TabPage1 Then
            l = Me.ListView1
        Else
            l = Me.ListView2
        End If

        ' Opens one chart per row, so a list of 20 rows opens 20 charts.
        For Each li In l.Items
            OpenChart("", li.SubItems(5).Text, True, False, "", False, MetaStockTimeFrame.Minutes, True)
        Next

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub

    Private Sub cmdOpen_Click(sender As Object, e As EventArgs) Handles cmdOpen.Click
        Dim l As ListView
        If TabControl1.SelectedTab Is TabPage1 Then
            l = Me.ListView1
        Else
            l = Me.ListView2
        End If
        Dim li As ListViewItem = ListViewLibrary.GetListViewSelectedItem(l)
        ' Nothing is opened when no row is selected.
        If li Is Nothing = False Then
            OpenChart("", li.SubItems(5).Text, True, False, "", False, MetaStockTimeFrame.Minutes, True)
        End If

    End Sub

    ''' <summary>
    ''' IntraFileChangedNotification exits while mbActive is False, so the flag is held True for
    ''' this call and restored to its previous value afterwards.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim bWasActive As Boolean = mbActive
        mbActive = True
        gfrmMain.DataDownloaded(False, False)
        mbActive = bWasActive
    End Sub
End Class
