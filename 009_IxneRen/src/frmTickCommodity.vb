' Shows commodity rows of the MarketAction table (StocksYN = 0) in two lists: gainers (Gain = '1')
' in green and losers (Gain = '0') in red, newest check first. Start/Stop only sets or clears the
' mbActive flag. While the flag is set, each call to IntraFileChangedNotification runs
' CRealTimeThread.MarketActionComm on the calling thread, using the volume and percentage from the
' text boxes, and then reloads both lists. Rows can be opened as minute charts using the StockCode
' column, copied to the clipboard as CSV, or deleted.
Option Strict Off
Option Explicit On

Imports BELRATO.ListViewLibrary
Imports BELRATO.GeneralLibrary
Imports Easychart.Finance

Public Class frmTickCommodity
    ''' <summary>
    ''' Set only by a successful StartThread and cleared by Stop or by closing the form.
    ''' IntraFileChangedNotification returns at once while it is False.
    ''' </summary>
    Dim mbActive As Boolean = False 'so i know if i should start or stop the thread
    ''' <summary>
    ''' The list last right-clicked, set in ListView1_MouseDown. mnuCopy_Click copies this list and
    ''' does nothing while it is still Nothing.
    ''' </summary>
    Dim l As ListView = Nothing

    Private Sub frmTick_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Clearing the flag here makes any notification that arrives after closing return early.
        If mbActive Then
            StopThread()
        End If
    End Sub

    Public Sub EnableControls()
        ' Both inputs are read again on every notification, so they stay locked while active to
        ' keep the thresholds fixed for the whole run.
        txtVolume.Enabled = True
        txtPercentage.Enabled = True
        cmdClear.Enabled = True
    End Sub

    Public Sub DisableControls()
        txtVolume.Enabled = False
        txtPercentage.Enabled = False
        cmdClear.Enabled = False
    End Sub

    Private Sub cmdStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartStop.Click
        ' Stopping restores the button and the inputs here. Starting leaves them to StartThread,
        ' which changes them only if every check passes.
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
        Dim oLI As ListViewItem
        Dim oRs As OleDbDataReader
        Dim sSQL As String

        ListView1.Items.Clear()
        sSQL = "SELECT * FROM MarketAction WHERE Gain = '1'  AND StocksYN = 0  ORDER BY CheckDateTime DESC, SecurityName"

        ' Columns land at SubItems index 0 = DisplayTime, 1 = SecurityName, 2 = CurClose, 3 =
        ' PrevClose, 4 = Volume and 5 = StockCode. OpenChart reads index 5.
        oRs = BELRATO.OleDBLibrary.GetDataReader(sSQL, gsConStr)
        Do While oRs.Read
            oLI = ListView1.Items.Add(BELRATO.DataLibrary.GetColumnValue(oRs, "DisplayTime"))
            oLI.ForeColor = Color.Green

            ' The Tag holds SecurityFilename, which is never shown as a column.
            oLI.Tag = BELRATO.DataLibrary.GetColumnValue(oRs, "SecurityFilename") 'v1.0.0.7
            Call oLI.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(oRs, "SecurityName")) 'commodity
            ' Val reads the leading number and Format rounds it, so "7" becomes "7.00" and "12abc"
            ' becomes "12.00".
            Call oLI.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(oRs, "CurClose")), "0.00")) 'c
            Call oLI.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(oRs, "PrevClose")), "0.00")) 'p
            Call oLI.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(oRs, "Volume")), "0")) 'v
            Call oLI.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(oRs, "StockCode")) 'v1.0.0.7
        Loop
        oRs.Close()
    End Sub

    Public Sub FillList_Loosers()
        Dim oLI As ListViewItem
        Dim oRs As OleDbDataReader
        Dim sSQL As String

        ListView2.Items.Clear()
        sSQL = "SELECT * FROM MarketAction WHERE Gain = '0' AND StocksYN = 0 ORDER BY CheckDateTime DESC, SecurityName"

        ' Same layout as FillList_Gainers, so SubItems(5) is again StockCode.
        oRs = BELRATO.OleDBLibrary.GetDataReader(sSQL, gsConStr)
        Do While oRs.Read
            oLI = ListView2.Items.Add(BELRATO.DataLibrary.GetColumnValue(oRs, "DisplayTime"))
            oLI.ForeColor = Color.Red

            oLI.Tag = BELRATO.DataLibrary.GetColumnValue(oRs, "SecurityFilename") 'v1.0.0.7
            Call oLI.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(oRs, "SecurityName")) 'commodity
            Call oLI.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(oRs, "CurClose")), "0.00")) 'c
            Call oLI.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(oRs, "PrevClose")), "0.00")) 'p
            Call oLI.SubItems.Add(Format(Val(BELRATO.DataLibrary.GetColumnValue(oRs, "Volume")), "0")) 'v
            Call oLI.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(oRs, "StockCode")) 'v1.0.0.7
        Loop
        oRs.Close()
    End Sub

    Private Sub StartThread()
        ' Checks run in order (volume, percentage, then the IntradayPath setting). The first
        ' failure returns with mbActive still False and the controls still enabled.
        If txtVolume.Text = "" Then
            MsgBox("Enter the volume for comparison", MsgBoxStyle.OkOnly, LicensedTo)
            Return
        End If

        If txtPercentage.Text = "" Then 'v1.0.0.66
            MsgBox("Enter the percentage for comparison", MsgBoxStyle.OkOnly, LicensedTo)
            Return
        End If

        If GetKeyValue("IntradayPath") = "" Then
            MsgBox("Intraday path not defined")
            Return
        End If

        mbActive = True
        DisableControls()
        cmdStartStop.Text = "Stop"
    End Sub

    Public Sub IntraFileChangedNotification()
        If mbActive = False Then Return 'check if the thread is running

        'fill list
        Debug.WriteLine("IntraFileChangedNotification")

        Try
            'v1.0.0.76 - change to "E" for flicker checking
            lblTask.Text = "E" : lblTask.Refresh()

            Dim oThread As New CRealTimeThread 'v1.0.0.4
            ' With Option Strict Off, the text box strings are converted implicitly to the field
            ' types on assignment.
            oThread.mPercentage = txtPercentage.Text
            oThread.mVolume = txtVolume.Text
            oThread.MarketActionComm() 'thread not running so just call the sub directly

            ' The time is written as 24-hour, for example "Last Tick: 14:05".
            lblStatus.Text = "Last Tick: " & Format(Now, "HH:mm")
            lblStatus.Refresh()

            ' Both lists are reloaded after MarketActionComm returns, so they show the table as it
            ' stands after that call.
            FillList_Gainers()
            FillList_Loosers()
            oThread = Nothing

            lblTask.Text = "" : lblTask.Refresh()

        Catch ex As Exception
            Call GenericErrorMessage(ex, "MarketAction thread start")
        End Try
    End Sub

    Private Sub txtVolume_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVolume.KeyPress
        ' Setting Handled discards the keystroke, so only characters that ValidateCharEntry
        ' accepts for NumericOnly reach the box.
        If ValidateCharEntry(Asc(e.KeyChar), BELRATO.GeneralLibrary.enmEntryType.NumericOnly, txtVolume) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtPercentage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPercentage.KeyPress
        If ValidateCharEntry(Asc(e.KeyChar), BELRATO.GeneralLibrary.enmEntryType.Percentage, txtPercentage) = False Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both lists. sender is late-bound under Option Strict Off, and only the
    ''' first selected row is opened.
    ''' </summary>
    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick, ListView2.DoubleClick
        If sender.SelectedItems.Count > 0 Then
            OpenChart("", sender.SelectedItems(0).SubItems(5).Text, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, True) 'v1.0.0.4 - added 0
        End If
    End Sub

    Private Sub frmTick_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' WindowOpacity is stored as a percentage, so "80" gives an Opacity of 0.8.
        Me.Opacity = Val(GetKeyValue("WindowOpacity")) / 100 'v1.0.0.4

        FillList_Gainers()
        FillList_Loosers()

        ' The button is disabled only when neither IntradayActive nor CommodityIntradayActive is
        ' "1"; either one set to "1" keeps it usable.
        If GetKeyValue("IntradayActive") <> "1" And GetKeyValue("CommodityIntradayActive") <> "1" Then
            cmdStartStop.Enabled = False ' v1.0.0.14
        End If
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Try
            ' StocksYN = 0 limits the delete to commodity rows, so stock rows are kept. If the
            ' delete throws, both lists are left as they were.
            Call BELRATO.OleDBLibrary.FireSQL("Delete from marketaction WHERE StocksYN = 0", , gsConStr)
            ListView1.Items.Clear()
            ListView2.Items.Clear()
        Catch ex As Exception
            Call GenericErrorMessage(ex, "MarketAction clear")
        End Try
    End Sub

    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown, ListView2.MouseDown
        ' Only a right-click records the list and opens the menu, and the menu appears only if
        ' that list has rows.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            l = sender
            If sender.Items.Count <> 0 Then
                Me.ContextMenuStrip1.Show(sender, New System.Drawing.Point(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim sMyString As String = ""
        Dim oColumnHeader As ColumnHeader
        Dim oListViewItem As ListViewItem
        Dim i As Integer

        If l Is Nothing Then
            Exit Sub
        End If

        ' The first line joins the column header texts with commas, and each later line joins one
        ' row's subitems in column order.
        For Each oColumnHeader In l.Columns
            If sMyString <> "" Then
                sMyString = sMyString & ","
            End If
            sMyString = sMyString & oColumnHeader.Text
        Next
        sMyString = sMyString & System.Environment.NewLine

        For Each oListViewItem In l.Items
            For i = 0 To oListViewItem.SubItems.Count - 1
                If i <> 0 Then
                    sMyString = sMyString & ","
                End If
                sMyString = sMyString & oListViewItem.SubItems(i).Text
            Next
            sMyString = sMyString & System.Environment.NewLine
        Next

        If sMyString <> "" Then
            ' The text is stored as UTF-8 bytes in a stream under the CSV format. The True
            ' argument keeps the data on the clipboard after the application exits.
            Dim bits As Byte() = System.Text.Encoding.UTF8.GetBytes(sMyString)
            Dim tempStream As New System.IO.MemoryStream(bits)
            Dim tempDataObject As New DataObject()
            tempDataObject.SetData(DataFormats.CommaSeparatedValue, tempStream)
            Clipboard.SetDataObject(tempDataObject, True)
        End If
    End Sub

    Private Sub cmdOpenAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenAll.Click
        Dim oListView As ListView
        Dim oListViewItem As ListViewItem

        ' TabPage1 selects the gainers list, and any other tab falls through to the losers list.
        If TabControl1.SelectedTab Is TabPage1 Then
            oListView = ListView1 'gainers
        Else
            oListView = ListView2 'loosers
        End If

        ' One chart is opened per row, so a list of 20 rows opens 20 charts.
        For Each oListViewItem In oListView.Items
            OpenChart("", oListViewItem.SubItems(5).Text, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, True) 'v1.0.0.4 - added 0
        Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim oListView As ListView
        Dim oListViewItem As ListViewItem

        If TabControl1.SelectedTab Is TabPage1 Then
            oListView = ListView1 'gainers
        Else
            oListView = ListView2 'loosers
        End If

        ' If no row is selected, the helper's result is Nothing and no chart is opened.
        oListViewItem = BELRATO.ListViewLibrary.GetListViewSelectedItem(oListView)
        If Not oListViewItem Is Nothing Then
            OpenChart("", oListViewItem.SubItems(5).Text, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, True) 'v1.0.0.4 - added 0
        End If
    End Sub

    Private Sub txtPercentage_TextChanged(sender As Object, e As EventArgs) Handles txtPercentage.TextChanged

    End Sub

End Class
