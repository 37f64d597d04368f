' Shows two lists, gainers and losers, read from the STOC table, and reloads them when intraday
' data changes while monitoring is switched on. The Start/Stop button only sets or clears
' mbActive. The public IntraFileChangedNotification returns early unless that flag is set;
' otherwise it runs CRealTimeThread.Stochastics and then refills both lists. Each row keeps its
' StockCode at sub-item index 5, which the double-click handler and the Open and Open All buttons
' use to open daily charts. A right-click remembers which list was clicked, so Copy can put that
' list on the clipboard as CSV.
Imports BELRATO
Imports System.Data.OleDB
Imports System.IO
Imports System.Threading
Imports System.Text

Imports Easychart.Finance
Imports Easychart.Finance.Objects
Imports Easychart.Finance.Win
Imports Easychart.Finance.DataProvider

Public Class frmTrial

    ''' <summary>
    ''' Set by StartThread and cleared by StopThread; it is the only gate on
    ''' IntraFileChangedNotification.
    ''' </summary>
    Dim mbActive As Boolean = False

    ''' <summary>
    ''' Clearing the flag on close makes any later change notification return at once.
    ''' </summary>
    Private Sub frmTick_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mbActive Then
            StopThread()
        End If
    End Sub


    Public Sub EnableControls()
        cmdClear.Enabled = True
    End Sub

    Public Sub DisableControls()
        cmdClear.Enabled = False
    End Sub

    ''' <summary>
    ''' The Start branch changes the button text only inside StartThread, after its path check
    ''' passes; the Stop branch re-enables Clear here.
    ''' </summary>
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
        mbActive = False
    End Sub

    Public Sub FillList_Gainers()
        Dim sSQL As String
        Dim r As OleDbDataReader
        Dim li As ListViewItem
        '
        ListView1.Items.Clear()
        ' Gain is compared as text while StocksYN is compared as a number; rows come newest first,
        ' then by name.
        sSQL = "SELECT * FROM STOC WHERE Gain = '1' AND StocksYN = 1 ORDER BY CheckDateTime DESC, SecurityName"
        r = BELRATO.OleDBLibrary.GetDataReader(sSQL, gsConstr, Nothing, 0)
        Do While r.Read
            ' Column order is DisplayTime, SecurityName, CurClose, PrevClose, Volume, StockCode,
            ' so StockCode lands at sub-item 5; the chart-opening handlers rely on that index. Tag
            ' keeps SecurityFilename.
            li = ListView1.Items.Add(BELRATO.DataLibrary.GetColumnValue(r, "DisplayTime"))
            li.ForeColor = Color.Green
            li.Tag = BELRATO.DataLibrary.GetColumnValue(r, "SecurityFilename")
            li.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(r, "SecurityName"))
            ' Val then Format turns "12.3" into "12.30"; a non-numeric value becomes 0 and shows
            ' as "0.00".
            li.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(r, "CurClose")), "0.00"))
            li.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(r, "PrevClose")), "0.00"))
            li.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(r, "Volume")), "0"))
            li.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(r, "StockCode"))
        Loop
        r.Close()
    End Sub

    Public Sub FillList_Loosers()
        Dim sSQL As String
        Dim r As OleDbDataReader
        Dim li As ListViewItem
        '
        ListView2.Items.Clear()
        ' Same as FillList_Gainers except Gain = '0', the target list and the red colour.
        sSQL = "SELECT * FROM STOC WHERE Gain = '0' AND StocksYN = 1 ORDER BY CheckDateTime DESC, SecurityName"
        r = BELRATO.OleDBLibrary.GetDataReader(sSQL, gsConstr, Nothing, 0)
        Do While r.Read
            li = ListView2.Items.Add(BELRATO.DataLibrary.GetColumnValue(r, "DisplayTime"))
            li.ForeColor = Color.Red
            li.Tag = BELRATO.DataLibrary.GetColumnValue(r, "SecurityFilename")
            li.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(r, "SecurityName"))
            li.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(r, "CurClose")), "0.00"))
            li.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(r, "PrevClose")), "0.00"))
            li.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(r, "Volume")), "0"))
            li.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(r, "StockCode"))
        Loop
        r.Close()
    End Sub


    Private Sub StartThread()
        ' If no intraday path is set, it shows the message and returns, so the flag stays False
        ' and the button still reads "Start".
        If General.GetKeyValue("IntradayPath", "") = "" Then
            MsgBox("Intraday path not defined")
            Exit Sub
        End If

        mbActive = True
        '
        DisableControls()

        cmdStartStop.Text = "Stop"
    End Sub

    Public Sub IntraFileChangedNotification()

        ' Public entry for change notices; it does nothing while monitoring is stopped.
        If Not mbActive Then Exit Sub

        System.Diagnostics.Debug.WriteLine("IntraFileChangedNotification")

        Try
            ' Refresh repaints the label at once, before the synchronous work below runs.
            lblTask.Text = "E" : lblTask.Refresh()
            '
            Dim prtThread As New CRealTimeThread
            ' Runs first; both lists are then reloaded from STOC.
            prtThread.Stochastics()
            '
            lblStatus.Text = "Last Tick: " & Format(Now, "HH:mm")
            lblStatus.Refresh()
            '
            FillList_Gainers()
            FillList_Loosers()
            '
            prtThread = Nothing
            lblTask.Text = "" : lblTask.Refresh()
        Catch ex As Exception
                ' When an exception is raised, the reset of lblTask is skipped, so it keeps
                ' showing "E".
                General.GenericErrorMessage(ex, "MarketAction thread start")
        End Try

    End Sub


    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick, ListView2.DoubleClick
        ' sender is used late-bound; SubItems(5) is the StockCode column.
        If sender.SelectedItems.Count > 0 Then
            General.OpenChart("", sender.SelectedItems(0).SubItems(5).Text, True, False, "", False, MetaStockTimeFrame.Daily, True)
        End If
    End Sub

    Private Sub frmTick_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The setting is a percentage, so "80" gives 0.8, and when set it overrides the designer value.
        Dim dOpacity As Double = Val(General.GetKeyValue("WindowOpacity", ""))
        If dOpacity > 0 Then Me.Opacity = dOpacity / 100
        FillList_Gainers()
        FillList_Loosers()
        ' Start/Stop stays enabled only if IntradayActive or CommodityIntradayActive is "1".
        If General.GetKeyValue("IntradayActive", "") <> "1" And General.GetKeyValue("CommodityIntradayActive", "") <> "1" Then cmdStartStop.Enabled = False
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Try
            ' Deletes the STOC rows these lists show. The lists are cleared only if the delete
            ' succeeds.
            BELRATO.OleDBLibrary.FireSQL("Delete from STOC WHERE StocksYN = 1", Nothing, gsConStr, -1, -1)
            ListView1.Items.Clear()
            ListView2.Items.Clear()
        Catch ex As Exception
            General.GenericErrorMessage(ex, "Clear STOC")
        End Try
    End Sub

    ''' <summary>
    ''' The list last right-clicked. It is Nothing until the first right-click, so Copy does nothing
    ''' before that.
    ''' </summary>
    Dim l As ListView = Nothing
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown, ListView2.MouseDown
        If e.Button = MouseButtons.Right Then
            l = CType(sender, ListView)
            ' l is updated even when the list is empty, but the menu appears only when it has
            ' items.
            If sender.Items.Count <> 0 Then
                ContextMenuStrip1.Show(sender, New Point(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim col As ColumnHeader
        Dim li As ListViewItem
        Dim s As String = ""
        Dim i As Integer

        If l Is Nothing Then Exit Sub

        ' One header line of column titles, then one line per item. Fields are joined with commas
        ' and are not quoted.
        For Each col In l.Columns
            If s <> "" Then s &= ","
            s &= col.Text
        Next col
        s &= Environment.NewLine

        For Each li In l.Items
            For i = 0 To li.SubItems.Count - 1
                If i <> 0 Then s &= ","
                s &= li.SubItems(i).Text
            Next i
            s &= Environment.NewLine
        Next li

        If s <> "" Then
            Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8
            Dim str As IO.Stream
            Dim data As System.Byte()
            Dim dataObj As DataObject

            ' The CSV goes on the clipboard as UTF-8 bytes in a MemoryStream; passing True keeps
            ' the data after the application exits.
            data = enc.GetBytes(s)
            str = New IO.MemoryStream(data)

            dataObj = New System.Windows.Forms.DataObject()
            dataObj.SetData(DataFormats.CommaSeparatedValue, str)
            Clipboard.SetDataObject(dataObj, True)
        End If

    End Sub

    Private Sub cmdOpenAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenAll.Click
        Dim li As ListViewItem
        Dim List As ListView

        ' TabPage1 holds the gainers (ListView1); any other tab means the losers list.
        If TabControl1.SelectedTab Is TabPage1 Then
            List = ListView1
        Else
            List = ListView2
        End If
        '
        For Each li In List.Items
            ' Opens one daily chart per row, using StockCode.
            General.OpenChart("", li.SubItems(5).Text, True, False, "", False, MetaStockTimeFrame.Daily, True)
        Next li
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim li As ListViewItem
        Dim List As ListView

        If TabControl1.SelectedTab Is TabPage1 Then
            List = ListView1
        Else
            List = ListView2
        End If
        '
        li = ListViewLibrary.GetListViewSelectedItem(List)
        ' Nothing is opened unless a row is selected.
        If li Is Nothing Then Exit Sub
        '
        General.OpenChart("", li.SubItems(5).Text, True, False, "", False, MetaStockTimeFrame.Daily, True)
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
