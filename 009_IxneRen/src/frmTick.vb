' Shows the stock gainers and losers recorded in the MarketAction table in two list views, and
' opens charts for their stock codes. Start checks the volume, percentage and intraday-path inputs
' and then sets mbActive. While it is set, each call to IntraFileChangedNotification runs
' CRealTimeThread.MarketAction with the entered thresholds and reloads both lists. Stop, or
' closing the form, only clears the flag, so later notifications return at once. A right-click
' records the clicked list in l, which the Copy menu item then places on the clipboard as
' comma-separated text.
Imports BELRATO

Public Class frmTick
    ''' <summary>
    ''' Set only by StartThread and cleared only by StopThread; it decides what the Start/Stop
    ''' button does and gates IntraFileChangedNotification.
    ''' </summary>
    Dim mbActive As Boolean = False
    ''' <summary>
    ''' The list view last right-clicked; mnuCopy_Click exits while this is still Nothing.
    ''' </summary>
    Dim l As ListView = Nothing

#Region "Control"

    Private Sub frmTick_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' StopThread only clears the flag, so any notification arriving after the form closes is
        ' ignored.
        If mbActive = True Then StopThread()

    End Sub

    ''' <summary>
    ''' The inputs stay locked while active, so the thresholds read on each notification remain as
    ''' they were when Start succeeded.
    ''' </summary>
    Public Sub EnableControls()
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
        ' This branch restores the caption itself, while StartThread sets "Stop" only after all
        ' its checks pass, so a failed check leaves the button reading Start.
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

    ''' <summary>
    ''' Loads rows with Gain '1' and StocksYN 1, newest CheckDateTime first, then by SecurityName.
    ''' DisplayTime is the item text, so SecurityName is SubItems(1) and StockCode is SubItems(5),
    ''' the index the chart-opening handlers read.
    ''' </summary>
    Public Sub FillList_Gainers()

        ListView1.Items.Clear()

        Dim loItem As ListViewItem
        Dim loDR As OleDbDataReader
        loDR = GetDataReader("SELECT * FROM MarketAction WHERE Gain = '1' AND StocksYN = 1 ORDER BY CheckDateTime DESC, SecurityName", gsConStr, Nothing, 0)

        ' Not binds looser than =, so this reads as Not (Read = False) and the loop runs while
        ' Read returns True.
        While Not loDR.Read = False
            loItem = ListView1.Items.Add(GetColumnValue(loDR, ("DisplayTime")))
            loItem.ForeColor = Color.Green
            loItem.Tag = GetColumnValue(loDR, ("SecurityFilename"))
            loItem.SubItems.Add(GetColumnValue(loDR, ("SecurityName")))
            ' Val yields 0 for empty or non-numeric text, so "12.5" shows as 12.50 and a blank
            ' close shows as 0.00.
            loItem.SubItems.Add(Format(Val(GetColumnValue(loDR, "CurClose")), "0.00"))
            loItem.SubItems.Add(Format(Val(GetColumnValue(loDR, "PrevClose")), "0.00"))
            loItem.SubItems.Add(Format(Val(GetColumnValue(loDR, "Volume")), "0"))
            loItem.SubItems.Add(GetColumnValue(loDR, ("StockCode")))
        End While

        loDR.Close()
    End Sub

    ''' <summary>
    ''' Mirrors FillList_Gainers with Gain '0' and red text; the columns match, so SubItems(5) is
    ''' StockCode in both lists.
    ''' </summary>
    Public Sub FillList_Loosers()

        ListView2.Items.Clear()

        Dim loItem As ListViewItem
        Dim loDR As OleDbDataReader
        loDR = GetDataReader("SELECT * FROM MarketAction WHERE Gain = '0' AND StocksYN = 1 ORDER BY CheckDateTime DESC, SecurityName", gsConStr, Nothing, 0)

        While Not loDR.Read = False
            loItem = ListView2.Items.Add(GetColumnValue(loDR, ("DisplayTime")))
            loItem.ForeColor = Color.Red
            loItem.Tag = GetColumnValue(loDR, ("SecurityFilename"))
            loItem.SubItems.Add(GetColumnValue(loDR, ("SecurityName")))
            loItem.SubItems.Add(Format(Val(GetColumnValue(loDR, "CurClose")), "0.00"))
            loItem.SubItems.Add(Format(Val(GetColumnValue(loDR, "PrevClose")), "0.00"))
            loItem.SubItems.Add(Format(Val(GetColumnValue(loDR, "Volume")), "0"))
            loItem.SubItems.Add(GetColumnValue(loDR, ("StockCode")))
        End While

        loDR.Close()
    End Sub


    Private Sub StartThread()

        ' The checks run in order, and the first one that fails shows its message and returns
        ' before mbActive is set.
        If txtVolume.Text = "" Then
            MsgBox("Enter the volume for comparison", MsgBoxStyle.OkOnly, LicensedTo)
            Exit Sub
        End If

        If txtPercentage.Text = "" Then
            MsgBox("Enter the percentage for comparison", MsgBoxStyle.OkOnly, LicensedTo)
            Exit Sub
        End If

        If GetKeyValue("IntradayPath", "") = "" Then
            MsgBox("Intraday path not defined")
            Exit Sub
        End If

        mbActive = True

        DisableControls()

        cmdStartStop.Text = "Stop"

    End Sub

    ''' <summary>
    ''' Public so code outside the form can call it when the intraday data changes; it does nothing
    ''' unless Start has set mbActive.
    ''' </summary>
    Public Sub IntraFileChangedNotification()

        If mbActive = False Then Exit Sub
        Debug.WriteLine("IntraFileChangedNotification")

        Try
            lblTask.Text = "E"
            lblTask.Refresh()
            Dim loMA As New CRealTimeThread
            ' The thresholds are passed as typed; the KeyPress handlers below limit which
            ' characters can reach these boxes.
            loMA.mPercentage = txtPercentage.Text
            loMA.mVolume = txtVolume.Text
            loMA.MarketAction()
            ' Shows the time of this tick as 24-hour hours and minutes, for example 14:05.
            lblStatus.Text = "Last Tick: " & Format(Now, "HH:mm")
            lblStatus.Refresh()
            FillList_Gainers()
            FillList_Loosers()

            loMA = Nothing
            lblTask.Text = ""
            lblTask.Refresh()
        Catch ex As Exception
            GenericErrorMessage(ex, "MarketAction thread start")
        End Try
    End Sub

#End Region

#Region "Validate & Calculate"

    Private Sub txtVolume_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVolume.KeyPress
        ' When ValidateCharEntry returns False, setting Handled discards the keystroke, so only
        ' characters it accepts for an integer entry are typed.
        If ValidateCharEntry(Asc(e.KeyChar), enmEntryType.etkenInteger, txtVolume, "") = False Then e.Handled = True
    End Sub

    Private Sub txtPercentage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPercentage.KeyPress
        If ValidateCharEntry(Asc(e.KeyChar), enmEntryType.etkenPercentage, txtPercentage, "") = False Then e.Handled = True
    End Sub

#End Region

#Region "Open Chart"

    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick, ListView2.DoubleClick


        ' sender is typed as Object, so SelectedItems is resolved late-bound; one handler serves
        ' both lists and opens the first selected item's StockCode in the minutes timeframe.
        If sender.SelectedItems.Count > 0 Then
            OpenChart("", sender.SelectedItems(0).SubItems(5).Text, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, True)
        End If

    End Sub

#End Region

    Private Sub frmTick_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The setting is a percentage: 80 gives Opacity 0.8. An empty or zero value leaves the
        ' default opacity.
        Dim dOpacity As Double = Val(GetKeyValue("WindowOpacity", ""))
        If dOpacity > 0 Then Me.Opacity = dOpacity / 100
        FillList_Gainers()
        FillList_Loosers()
        ' Start stays disabled unless at least one of the two intraday settings is exactly "1".
        If GetKeyValue("IntradayActive", "") <> "1" And GetKeyValue("CommodityIntradayActive", "") <> "1" Then cmdStartStop.Enabled = False
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Try
            ' StocksYN = 1 limits the delete to stock rows, so commodity rows are kept.
            FireSQL("Delete from marketaction WHERE StocksYN = 1", Nothing, gsConStr, -1, -1)
            ' The lists are cleared only after the delete returns; if it throws, control jumps to
            ' the Catch and the lists remain.
            ListView1.Items.Clear()
            ListView2.Items.Clear()
        Catch ex As Exception
            GenericErrorMessage(ex, "Clear MarketAction")
        End Try
    End Sub


    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown, ListView2.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' l is recorded on every right-click, but the menu is shown only when that list has
            ' items.
            l = sender

            If sender.Items.Count <> 0 Then
                ContextMenuStrip1.Show(sender, New Point(e.X, e.Y))
            End If

        End If

    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click

        Dim loHD As ColumnHeader
        Dim loLD As ListViewItem

        Dim lsText = ""

        If l Is Nothing Then Exit Sub

        ' The first line holds the column headers and each following line holds one row, with
        ' commas placed between fields only, as in "a,b,c".
        For Each loHD In l.Columns
            If lsText <> "" Then lsText = lsText & ","
            lsText = lsText & loHD.Text
        Next
        lsText = lsText & System.Environment.NewLine

        For Each loLD In l.Items
            For lnI = 0 To loLD.SubItems.Count - 1
                If lnI <> 0 Then lsText = lsText & ","
                lsText = lsText & loLD.SubItems(lnI).Text
            Next
            lsText = lsText & System.Environment.NewLine
        Next

        If lsText <> "" Then

            ' The text is put on the clipboard as a UTF-8 MemoryStream in CSV format; passing True
            ' keeps it there after the application exits.
            Dim byteStream As Byte() = System.Text.Encoding.UTF8.GetBytes(lsText)
            Dim stream As New IO.MemoryStream(byteStream)

            Dim dataObj As DataObject = New DataObject()
            dataObj.SetData(DataFormats.CommaSeparatedValue, stream)
            Clipboard.SetDataObject(dataObj, True)

        End If
    End Sub

    Private Sub cmdOpenAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenAll.Click
        Dim loLV As ListView
        ' The list is chosen by the selected tab: TabPage1 gives the gainers, and any other tab
        ' gives the losers.
        If TabControl1.SelectedTab Is TabPage1 Then
            loLV = ListView1
        Else
            loLV = ListView2
        End If

        ' Opens one chart for each row, in list order.
        For Each loItem As ListViewItem In loLV.Items
            OpenChart("", loItem.SubItems(5).Text, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, True)
        Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim loLV As ListView
        If TabControl1.SelectedTab Is TabPage1 Then
            loLV = ListView1
        Else
            loLV = ListView2
        End If
        ' When GetListViewSelectedItem returns Nothing, no chart is opened.
        Dim loLI = GetListViewSelectedItem(loLV)
        If loLI Is Nothing = False Then
            OpenChart("", loLI.SubItems(5).Text, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, True)
        End If
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

End Class
