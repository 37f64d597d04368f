Imports System.Data.OleDb
Imports System.IO
Imports BELRATO

''' <summary>
''' The main MDI window: it hosts the charts and the other child windows, carries the menus and the
''' toolbar, and is told by the intraday download windows when new ticks have arrived.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' The Stock Action window (VolumeBreakout), refreshed after each intraday download.
    ''' </summary>
    Public mfrmStockAction As VolumeBreakout
    ''' <summary>
    ''' This field is kept between clicks and created again only after the viewer has been closed
    ''' and disposed.
    ''' </summary>
    Private mfrmEventViewer As frmEventViewer
    ''' <summary>
    ''' This is the MessageTime of the newest message listed so far. It is compared as a string, so
    ''' later times count as higher only while every time has the same fixed-width form.
    ''' </summary>
    Private msLastMessageTime As String = ""

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = LicensedTo()
        tbbComment.Enabled = False
        mnuComment.Enabled = False
        ' The admin, OBOS and Stochastics menus appear only in admin mode.
        mnuAdmin.Visible = gbAdminMode
        mnuOBOS.Visible = gbAdminMode : mnuStochastics.Visible = gbAdminMode
        ' The stock intraday download is for an active intraday subscription, which the window checks again.
        mnuDownloadIntraDB.Enabled = (GetKeyValue("IntradayActive", "") = "1")
        ' The Scanner menu is built from the database once, at load, so scanners added later
        ' appear only after a restart.
        AddScannersToMenu()
    End Sub

    ''' <summary>
    ''' F1 over a toolbar button explains it.
    ''' </summary>
    Private Sub frmMain_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' The cursor position is converted to toolbar coordinates to find the item under the
        ' mouse. F1 anywhere else is left unhandled, so normal help processing goes on.
        Dim item As ToolStripItem = tbMain.GetItemAt(tbMain.PointToClient(Cursor.Position))
        If TypeOf item Is ToolStripButton Then
            General.ShowContextHelp(item.Name, "", "")
            hlpevent.Handled = True
        End If
    End Sub

#Region "Messages and lists"

    ''' <summary>
    ''' Shows an intraday status message. With bAddToList it is also kept in the messages list,
    ''' newest on top, preceded by sTime when one is given.
    ''' </summary>
    Public Sub WriteToIntradayMsg(ByVal sMsg As String, ByVal bAddToList As Boolean, ByVal sTime As String)
        ' For example, sTime "10:15" and "Gap up" give "10:15 Gap up". An empty sTime adds no
        ' prefix.
        If sTime <> "" Then sMsg = sTime & " " & sMsg
        lblIntradayMsg.Text = sMsg
        ' Refresh repaints the status strip at once, so the message shows before the calling code
        ' goes on.
        stsMain.Refresh()
        ' Without bAddToList the message only replaces the status text and is not kept.
        If bAddToList Then AddToList(lstIntradayMsg, tabMessages, sMsg)
    End Sub

    ''' <summary>
    ''' Warnings from the intraday risk profile.
    ''' </summary>
    Public Sub AddToRiskMgmtList(ByVal sMsg As String)
        ' Risk-profile entries are stamped to the minute, and download errors below to the second.
        AddToList(lstRiskMgmt, tabRiskMgmt, Format(Now, "HH:mm") & " " & sMsg)
    End Sub

    ''' <summary>
    ''' Errors met while downloading intraday data; they also go to pa.log.
    ''' </summary>
    Public Sub AddToRiskList(ByVal sMsg As String)
        ' The error is written to the log before it is listed, so it is kept even if listing
        ' fails.
        General.LogString(sMsg)
        AddToList(lstRisk, tabRisk, Format(Now, "HH:mm:ss") & " " & sMsg)
    End Sub

    Private Sub AddToList(ByVal lst As ListBox, ByVal tab As TabPage, ByVal sMsg As String)
        ' Inserting at index 0 keeps the newest entry on top.
        lst.Items.Insert(0, sMsg)
        ' Every added entry makes the tab strip visible and switches to the entry's page, so the
        ' latest list is always the one in front.
        tabIntraday.Visible = True
        tabIntraday.SelectedTab = tab
    End Sub

    ''' <summary>
    ''' Fetches today's messages from the service and lists them. bAll starts again from the first
    ''' message of the day; otherwise only messages after the last one shown are added.
    ''' </summary>
    Public Sub GetIntradayMessages(ByVal bAll As Boolean)
        Dim oSrv As New IxneRen.com.briverel.www.Service
        Dim baData() As Byte, sErr As String = "", bNoData As Boolean = True
        Dim ds As DataSet
        Dim sTime As String

        ' bAll clears both the list and the time mark, so every message of the day passes the time
        ' test below and is listed again.
        If bAll Then
            msLastMessageTime = ""
            lstIntradayMsg.Items.Clear()
        End If
        Try
            ' The request is for the current day in yyyyMMdd form.
            baData = oSrv.GetMessagesForDate(Format(Now(), "yyyyMMdd"), "", sErr, bNoData)
            If bNoData = False Then
                ds = New DataSet
                ds.ReadXml(New StringReader(System.Text.Encoding.UTF8.GetString(General.Decompress(baData))))
                For Each dt As DataTable In ds.Tables
                    For Each dr As DataRow In dt.Rows
                        sTime = DataLibrary.GetColumnValue(dr, "MessageTime")
                        ' Only rows later than the mark are added, and each added row becomes the
                        ' new mark. With the mark at "10:15", a row at "10:30" is added and a row
                        ' at "10:05" is skipped. Rows must therefore come oldest first, or earlier
                        ' ones that follow a later one are lost.
                        If sTime > msLastMessageTime Then
                            ' Passing True for bAddToList puts each new message on top of the
                            ' list.
                            WriteToIntradayMsg(DataLibrary.GetColumnValue(dr, "MessageText"), True, sTime)
                            msLastMessageTime = sTime
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            ' Failures are listed on the risk page and logged. Messages listed before the error
            ' stay, and so does the mark.
            AddToRiskList("GetIntradayMessages: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the corrections the service sends to the intraday ticks in id.mdb: DELETE removes
    ''' all ticks of a stock, DELTICK the tick of a stock at RefDate RefTime.
    ''' </summary>
    Public Sub ProcessCorrections()
        Dim oSrv As New IxneRen.com.briverel.www.Service
        Dim baData() As Byte, sErr As String = "", bNoData As Boolean = True
        Dim ds As DataSet
        Dim con As OleDbConnection = Nothing
        Dim cmd As OleDbCommand

        Try
            baData = oSrv.GetCorrections(sErr, bNoData)
            ' With nothing to correct the method returns before any connection is opened. Finally
            ' still runs and finds con as Nothing.
            If bNoData = True Then Exit Sub
            ds = New DataSet
            ds.ReadXml(New StringReader(System.Text.Encoding.UTF8.GetString(General.Decompress(baData))))
            ' Corrections apply to the intraday tick database, not the main one.
            con = New OleDbConnection(gsIDConStr)
            con.Open()
            For Each dt As DataTable In ds.Tables
                For Each dr As DataRow In dt.Rows
                    ' cmd is reset for each row, so an unknown command executes nothing instead of
                    ' running the previous row's command again.
                    cmd = Nothing
                    Select Case DataLibrary.GetColumnValue(dr, "CorrectionCommand")
                        Case "DELETE"
                            cmd = New OleDbCommand("DELETE FROM RTDATA WHERE Stock = ?", con)
                            cmd.Parameters.AddWithValue("Stock", DataLibrary.GetColumnValue(dr, "StockCode"))
                        Case "DELTICK"
                            ' OleDb parameters are positional. They must be added in the order of
                            ' the question marks: stock, then date, then time.
                            cmd = New OleDbCommand("DELETE FROM RTDATA WHERE Stock = ? AND TickDate = ? AND TickTime = ?", con)
                            cmd.Parameters.AddWithValue("Stock", DataLibrary.GetColumnValue(dr, "StockCode"))
                            cmd.Parameters.AddWithValue("TickDate", DataLibrary.GetColumnValue(dr, "RefDate"))
                            cmd.Parameters.AddWithValue("TickTime", DataLibrary.GetColumnValue(dr, "RefTime"))
                    End Select
                    If cmd IsNot Nothing Then cmd.ExecuteNonQuery()
                Next
            Next
        Catch ex As Exception
            ' An error stops the remaining rows. Rows already executed stay applied, because the
            ' deletes run one by one without a transaction.
            AddToRiskList("ProcessCorrections: " & ex.Message)
        Finally
            ' The connection is closed whether the loop finished, failed or was never reached.
            If con IsNot Nothing Then con.Close()
        End Try
    End Sub

#End Region

#Region "Intraday data arrived"

    ''' <summary>
    ''' Called after each download of intraday ticks: the trading-system monitors, the quote and
    ''' stock action screens and the data windows are brought up to date.
    ''' </summary>
    Public Sub FilesDownloaded(ByVal bVerbose As Boolean, ByVal bCommodity As Boolean)
        ' bVerbose only adds the start and end status messages. The work is the same either way.
        If bVerbose Then WriteToIntradayMsg("Processing downloaded data...", False, "")
        ' The trading systems run first, then the quote screen, then the stock action screen for
        ' stocks only, and last the data windows, charts and alerts.
        TradingSystemTickRerun(bCommodity)
        Refresh_IntradayQuoteScreen()
        If Not bCommodity Then Refresh_StockActionScreen()
        DataDownloaded(True, bCommodity)
        If bVerbose Then WriteToIntradayMsg("Ready...", False, "")
    End Sub

    ''' <summary>
    ''' Tells the open data windows (stocks or commodities) and the portfolio that the ticks changed.
    ''' bNewData (ticks just downloaded) also refreshes the open intraday charts and checks the
    ''' alerts.
    ''' </summary>
    Public Sub DataDownloaded(ByVal bNewData As Boolean, ByVal bCommodity As Boolean)
        Try
            If bCommodity Then
                ' Commodity downloads notify only the commodity data window. Stock downloads
                ' notify the four stock windows, each only if it is open.
                If gfrmTickComm IsNot Nothing Then gfrmTickComm.IntraFileChangedNotification()
            Else
                If gfrmTick IsNot Nothing Then gfrmTick.IntraFileChangedNotification()
                If gfrmTrial IsNot Nothing Then gfrmTrial.IntraFileChangedNotification()
                If gfrmOBOS IsNot Nothing Then gfrmOBOS.IntraFileChangedNotification()
                If gfrmIDB IsNot Nothing Then gfrmIDB.IntraFileChangedNotification()
            End If
            ' The portfolio is notified for both stocks and commodities.
            If gfrmPM IsNot Nothing Then gfrmPM.IntraFileChangedNotification()

            ' Without bNewData only the windows above are notified. Charts and alerts are left
            ' alone.
            If bNewData Then
                If gcolStocks IsNot Nothing Then
                    For Each frm As Object In gcolStocks
                        ' The call is late-bound and runs only for intraday chart windows. Other
                        ' entries in the collection are skipped.
                        If TypeOf frm Is frmChartIntraday Then frm.RefreshData()
                    Next
                End If
                ' The message is added with the current time, so it goes on top of the messages
                ' list.
                If General.CheckIfAlertsRaised() Then
                    WriteToIntradayMsg("An alert has been raised. See the alerts list.", True, Format(Now, "HH:mm"))
                End If
            End If
        Catch ex As Exception
            AddToRiskList("DataDownloaded: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the trading systems again on the new ticks: the two TM monitors and, once started,
    ''' the option trader (stocks only).
    ''' </summary>
    Public Sub TradingSystemTickRerun(ByVal bCommodity As Boolean)
        ' The trading systems watch stock ticks only, so commodity downloads skip them.
        If bCommodity Then Exit Sub
        Try
            If gfrmTM1 IsNot Nothing Then gfrmTM1.IntraFileChangedNotification()
            If gfrmTM2 IsNot Nothing Then gfrmTM2.IntraFileChangedNotification()
            If gfrmPTOptionsTrader IsNot Nothing Then
                ' The option trader counts as started while its start button reads "Stop". It is
                ' then called twice, first with True and then with False.
                If gfrmPTOptionsTrader.cmdStart.Text = "Stop" Then
                    gfrmPTOptionsTrader.DataDownloaded(True)
                    gfrmPTOptionsTrader.DataDownloaded(False)
                End If
            End If
        Catch ex As Exception
            AddToRiskList("TradingSystemTickRerun: " & ex.Message)
        End Try
    End Sub

    Public Sub Refresh_IntradayQuoteScreen()
        If gfrmIntraRate IsNot Nothing Then gfrmIntraRate.IntraFileChangedNotification()
    End Sub

    Public Sub Refresh_StockActionScreen()
        ' Execute reruns the screen's query. The screen is updated only while it exists.
        If mfrmStockAction IsNot Nothing Then mfrmStockAction.Execute()
    End Sub

#End Region

#Region "Chart windows"

    ''' <summary>
    ''' While a chart shows only its zoomed main area, the options that change or save its layout
    ''' are off.
    ''' </summary>
    Public Sub DisableOptionsForZoomMode()
        ' Turns off the Save and trading-system toolbar buttons, which EnableOptionsAfterZoomMode
        ' turns back on.
        SetZoomOptions(False)
    End Sub

    Public Sub EnableOptionsAfterZoomMode()
        SetZoomOptions(True)
    End Sub

    Private Sub SetZoomOptions(ByVal bEnabled As Boolean)
        tbbSave.Enabled = bEnabled : tbbToggleTM.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' The comment button and menu are on when the stock of the active chart has a comment, which
    ''' the data updater keeps in StockComment by stock code and its folder under the data path.
    ''' </summary>
    Public Sub EnableDisableCommentButton(ByVal sSymbol As String, ByVal sFilePath As String)
        ' The button and menu are enabled only when a comment is found for this symbol and path.
        Dim bComment As Boolean = (GetStockComment(sSymbol, sFilePath) <> "")
        tbbComment.Enabled = bComment
        mnuComment.Enabled = bComment
    End Sub

    Private Function GetStockComment(ByVal sSymbol As String, ByVal sFilePath As String) As String
        Dim con As OleDbConnection = Nothing
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim sComment As String = ""

        ' An empty symbol returns "" without touching the database.
        If sSymbol = "" Then Return ""
        ' The path is put in one form for comparison: backslashes, no trailing backslash, upper
        ' case. For example "c:/data/nse/" becomes "C:\DATA\NSE".
        sFilePath = sFilePath.Replace("/", "\").TrimEnd("\"c).ToUpper
        Try
            con = New OleDbConnection(gsConStr)
            con.Open()
            cmd = New OleDbCommand("SELECT SecurityFilename, Comment FROM StockComment WHERE StockCode = ?", con)
            cmd.Parameters.AddWithValue("StockCode", sSymbol)
            dr = cmd.ExecuteReader()
            While dr.Read
                ' Each row's folder is normalised the same way. A row matches when the chart's
                ' path ends with that folder, so "nse/" matches "C:\DATA\NSE". If several rows
                ' match, the last one read wins.
                If sFilePath.EndsWith(DataLibrary.GetColumnValue(dr, "SecurityFilename").Replace("/", "\").TrimEnd("\"c).ToUpper) Then
                    sComment = DataLibrary.GetColumnValue(dr, "Comment")
                End If
            End While
            ' Database errors are swallowed, and the comment found so far, or "", is returned.
            dr.Close()
        Catch ex As Exception
        Finally
            If con IsNot Nothing Then con.Close()
        End Try
        Return sComment
    End Function

    Private Sub mnuComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComment.Click, tbbComment.Click
        ' The child is late-bound. A child without SecuritySymbol or SecurityFilePath raises an
        ' error, which the Catch swallows, so nothing is shown.
        Dim frm As Object = Me.ActiveMdiChild
        If frm Is Nothing Then Exit Sub
        Try
            MessageBox.Show(GetStockComment(frm.SecuritySymbol, frm.SecurityFilePath), frm.SecuritySymbol, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The chart buttons act on the active chart window.
    ''' </summary>
    Private Sub tbbChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbbSave.Click, tbbPrintPreview.Click, tbbFundInfo.Click, tbbRefresh.Click, tbbAlert.Click, tbbCopy.Click, tbbToggleDataWindow.Click, tbbToggleTM.Click, tbbCursorCrossHair.Click, tbbCursorPointer.Click, tbbPriceLine.Click, tbbDrawTrendline.Click, tbbDrawText.Click, tbbDrawCircle.Click, tbbDrawFibo.Click, tbbDrawTriangle.Click, tbbDrawRect.Click, tbbDrawErrorChannel.Click, tbbDrawHorizLine.Click, tbbDrawVertline.Click, tbbColor.Click, tbbImage.Click, tbbZoomAll.Click, tbbCandleCount.Click
        Dim frm As Object = Me.ActiveMdiChild

        ' Only the two chart window types are handled. Any other active child, or none, ignores
        ' the buttons.
        If Not (TypeOf frm Is frmChart Or TypeOf frm Is frmChartIntraday) Then Exit Sub
        ' Cases match the buttons' Name values exactly: the first group by lower-case names, the
        ' rest by full control names. A button whose name matches no case does nothing.
        Select Case sender.Name
            Case "save" : frm.Save()
            Case "printpreview" : frm.PrintPreview()
            Case "fundinfo" : frm.ShowFundInfo()
            Case "refresh" : frm.RefreshData()
            Case "alert" : frm.AddAlert()
            Case "copy" : frm.CopyToClipboard()
            Case "toggledatawindow" : frm.ShowHideStatWindow()
            Case "toggletm"
                ' The system picked in frmDefineTS goes on the main area as an overlay, or off again.
                Dim frmTS As New frmDefineTS
                frmTS.InitialiseForSelection()
                If frmTS.ShowDialog() = DialogResult.OK Then
                    gsOverlayFormulaName = frmTS.msSelectedTradingSystem
                    If Not frm.AddAdvisor(gsOverlayFormulaName) Then frm.DeleteFormula("MAIN", -1, gsOverlayFormulaName)
                    ' Clearing the name keeps later indicator calls from treating their formula as
                    ' this overlay.
                    gsOverlayFormulaName = ""
                End If
                frmTS.Dispose()
            Case "tbbCursorCrossHair" : frm.chart.ShowCrossCursor = True
            Case "tbbCursorPointer" : frm.chart.ShowCrossCursor = False
            Case "tbbPriceLine" : frm.Draw_PriceLine()
            Case "tbbDrawTrendline" : frm.Draw_TrendLine()
            Case "tbbDrawText" : frm.Draw_Label()
            Case "tbbDrawCircle" : frm.Draw_Circle()
            Case "tbbDrawFibo" : frm.Draw_Fibonacci()
            Case "tbbDrawTriangle" : frm.Draw_Triangle()
            Case "tbbDrawRect" : frm.Draw_Rect()
            Case "tbbDrawErrorChannel" : frm.Draw_ErrChannel()
            Case "tbbDrawHorizLine" : frm.Draw_HLine()
            Case "tbbDrawVertline" : frm.Draw_VLine()
            Case "tbbColor" : frm.ChangeColor()
            Case "tbbImage" : frm.InsertImage()
            Case "tbbZoomAll" : frm.ZoomAll()
            Case "tbbCandleCount" : frm.Draw_CandleCount()
        End Select
    End Sub

    Private Sub mnuDeliveryData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeliveryData.Click
        Dim frm As Object = Me.ActiveMdiChild
        If frm Is Nothing Then Exit Sub
        Dim frmDD As New frmDeliveryData
        ' The dialog is opened for the active child's symbol, read late-bound.
        frmDD.Initialise(frm.SecuritySymbol)
        ShowDialogForm(frmDD)
    End Sub

#End Region

#Region "Menus"

    Private mfrmDownloadIntraDB As frmDownloadIntraDB
    Private mfrmDownloadIntraDBCommodities As frmDownloadIntraDBCommodities

    ''' <summary>
    ''' Each built-in scanner row becomes an item of the Scanner menu, in its Ordering; the
    ''' user-defined ones are picked through the trading system scanner.
    ''' </summary>
    Private Sub AddScannersToMenu()
        Dim dr As OleDbDataReader
        Dim mnu As ToolStripMenuItem
        Dim i As Integer = 0

        ' Scanners whose UserDefined is 0 or null become menu items, in the order of their
        ' Ordering column.
        dr = OleDBLibrary.GetDataReader("SELECT ScannerName, ScannerFormulaName FROM Scanner WHERE UserDefined = 0 OR UserDefined IS NULL ORDER BY Ordering", gsConStr, Nothing, 0)
        Do While dr.Read
            ' All items share one handler. The Tag carries the formula name that the handler
            ' passes on.
            mnu = New ToolStripMenuItem(DataLibrary.GetColumnValue(dr, "ScannerName"), Nothing, AddressOf mnuScannerRun_Click)
            mnu.Tag = DataLibrary.GetColumnValue(dr, "ScannerFormulaName")
            ' Inserting at the running index puts the items at the top of the menu, in query
            ' order, above the items already there.
            mnuScanner.DropDownItems.Insert(i, mnu)
            i = i + 1
        Loop
        dr.Close()
    End Sub

    Private Sub mnuScannerRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objExplorer As New CExplorer
        ' The sender is late-bound, and its Tag and Text give the formula name and the title.
        objExplorer.ExecuteExplorer(sender.Tag, sender.Text)
    End Sub

    Private Sub mnuScannerTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScannerTS.Click
        Dim frm As New SelectTS
        If frm.ShowDialog() = DialogResult.OK Then
            Dim objExplorer As New CExplorer
            ' The selected row supplies three values: the text of SubItems(1), the item text, and
            ' whether SubItems(2) reads "1".
            objExplorer.ExecuteExplorerCustom(frm.li.SubItems(1).Text, frm.li.Text, frm.li.SubItems(2).Text = "1")
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The periodicity the scanners run on (ScannerParams.Param2: D, W, M, Q or Y).
    ''' </summary>
    Private Sub mnuScannerParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScannerParam.Click
        Dim frm As New frmExplorerParam
        ' The dialog opens with display periodicity 1 before Initialise runs.
        frm.ChartDisplayPeriodicity = 1
        frm.Initialise(frmExplorerParam.enmEntryType.etPeriodicity)
        If frm.ShowDialog() = DialogResult.OK Then
            ' The combo index picks one letter of "DWMQY"; index 2, for example, gives "M". There
            ' is no WHERE clause, so every row of ScannerParams is updated.
            OleDBLibrary.FireSQL("UPDATE ScannerParams SET Param2 = " & DataLibrary.EncloseStrInQuotes(Mid("DWMQY", frm.cboPeriodicity.SelectedIndex + 1, 1)), , gsConStr)
        End If
        frm.Dispose()
    End Sub

    Private Sub mnuScannerHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScannerHelp.Click, mnuHelpTradingSystems.Click
        Dim frm As New frmScannerHelp
        ' The menu item clicked picks the help file: the scanner item opens scanner help and the
        ' other trading-systems help.
        frm.Initialise(IIf(sender Is mnuScannerHelp, "ScannerHelp.htm", "TradingSystemsHelp.htm"))
        ShowDialogForm(frm)
    End Sub

    Private Sub mnuFileOpenBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpenBrowse.Click, tbbFileOpenBrowse.Click
        Dim frm As New frmOpenBrowse
        frm.Initialise(frmOpenBrowse.enmOpenType.otBrowseFile, Nothing, "", "")
        If frm.ShowDialog() = DialogResult.OK Then
            For Each sItem As String In frm.mList
                ' Each entry holds a path and a symbol joined by Chr(255). Part 0 is the path and
                ' part 1 the symbol.
                OpenChart(sItem.Split(Chr(255))(0), sItem.Split(Chr(255))(1), True, True, frm.msGroupName, frm.mbGroupIsFav)
            Next
        End If
        frm.Dispose()
    End Sub

    Private Sub mnuFileOpenSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpenSearch.Click, tbbFileOpenSearch.Click
        Dim frm As New frmOpenSearch
        ' The data window is shown again after the dialog whether it was confirmed or cancelled.
        If frm.ShowDialog() = DialogResult.OK Then OpenChart(frm.msSelectedStockFilename, frm.msSelectedStockSymbol)
        frm.Dispose()
        ShowDataWindow()
    End Sub

    Private Sub mnuFileOpenIntraday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpenIntraday.Click, mnuFileOpenIntradayOptions.Click
        Dim frm As Object
        ' The frm variable is typed as Object because either dialog can be used, so both must
        ' expose msSelStock.
        If sender Is mnuFileOpenIntradayOptions Then frm = New frmOpenIntradayChartOptions Else frm = New frmOpenIntradayChart
        HideDataWindow()
        If frm.ShowDialog() = DialogResult.OK Then
            ' The selection is a comma-separated list of stocks. Each opens its own minutes chart
            ' with an empty path.
            For Each sStock As String In CStr(frm.msSelStock).Split(","c)
                OpenChart("", sStock, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, True)
            Next
        End If
        frm.Dispose()
        ShowDataWindow()
    End Sub

    Private Sub mnuDefineTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefineTS.Click
        Dim frm As New frmDefineTS
        frm.Initialise()
        ShowDialogForm(frm)
    End Sub

    Private Sub mnuDefineGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefineGroups.Click
        Dim frm As New frmDefineGroups
        frm.Initialise()
        ShowDialogForm(frm)
    End Sub

    Private Sub mnuAlerts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAlerts.Click
        Dim frm As New frmAlerts
        frm.Initialise()
        ShowDialogForm(frm)
    End Sub

    ''' <summary>
    ''' Shows the form as a dialog and disposes of it.
    ''' </summary>
    Private Sub ShowDialogForm(ByVal frm As Form)
        ' Every dialog shown here is disposed afterwards, so each must be a new instance.
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuCreateSGFromExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateSGFromExcel.Click
        ShowDialogForm(New CreateSGFromExcel)
    End Sub

    Private Sub mnuPortfolioTracker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPortfolioTracker.Click, tbbOpenPortfolio.Click
        Dim frm As New frmPortfolioMaster
        frm.Initialise(False)
        ShowDialogForm(frm)
    End Sub

    ''' <summary>
    ''' The intraday portfolio tracker made at the start, with today's portfolio selected.
    ''' </summary>
    Private Sub mnuPortfolioTrackerID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPortfolioTrackerID.Click, tbbOpenPortfolioID.Click
        ' The portfolio form is shown modally without being disposed, so the same instance is
        ' reused and still receives data notifications.
        gfrmPM.ShowDialog()
    End Sub

    Private Sub mnuIntradayProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntradayProfile.Click
        Dim frm As New frmIntradayProfile
        ' The risk profile is read again only when the dialog returns OK.
        If frm.ShowDialog() = DialogResult.OK Then gobjIntradayRiskProfile.ReadProfile()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The amount a trade may cost, from which the intraday chart shows the quantity.
    ''' </summary>
    Private Sub mnuMaxLoss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMaxLoss.Click
        Dim frm As New frmMaxLossInput
        frm.ShowDialog()
        ' The amount is read whatever button closed the dialog.
        gdMaxInvestment = frm.dMaxLoss
        frm.Dispose()
    End Sub

    Private Sub mnuDownloadIntraDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownloadIntraDB.Click
        ' The download window is created once and kept. Later clicks show the same instance again.
        If mfrmDownloadIntraDB Is Nothing Then
            mfrmDownloadIntraDB = New frmDownloadIntraDB
            mfrmDownloadIntraDB.MdiParent = Me
        End If
        mfrmDownloadIntraDB.Show()
        mfrmDownloadIntraDB.BringToFront()
    End Sub

    Private Sub mnuDownloadIntraDBCommodities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownloadIntraDBCommodities.Click
        If mfrmDownloadIntraDBCommodities Is Nothing Then
            mfrmDownloadIntraDBCommodities = New frmDownloadIntraDBCommodities
            mfrmDownloadIntraDBCommodities.MdiParent = Me
        End If
        mfrmDownloadIntraDBCommodities.Show()
        mfrmDownloadIntraDBCommodities.BringToFront()
    End Sub

    Private Sub mnuMarketAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarketAction.Click
        OpenDataWindow()
    End Sub

    Private Sub mnuMarketActionCommodities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarketActionCommodities.Click
        OpenDataWindowComm()
    End Sub

    Private Sub mnuStochastics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStochastics.Click
        OpenTrialWindow()
    End Sub

    Private Sub mnuOBOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOBOS.Click
        OpenOBOS()
    End Sub

    Private Sub mnuMorningBreakout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMorningBreakout.Click
        OpenDataWindowIDB()
    End Sub

    Private Sub mnuIntraQuote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntraQuote.Click
        OpenDataWindowIntraQuote()
    End Sub

    Private Sub mnuTM1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTM1.Click
        OpenDataWindowTM1()
    End Sub

    Private Sub mnuTM2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTM2.Click
        OpenDataWindowTM2()
    End Sub

    Private Sub mnuIntradayVolumeQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntradayVolumeQuery.Click
        OpenIVQWindow()
    End Sub

    Private Sub mnuIntraStockPicks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntraStockPicks.Click
        OpenIDSP()
    End Sub

    Private Sub mnuStockAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockAction.Click
        ' Only the first click creates and shows the window. Later clicks just bring it to the
        ' front.
        If mfrmStockAction Is Nothing Then
            mfrmStockAction = New VolumeBreakout
            mfrmStockAction.MdiParent = Me
            mfrmStockAction.Show()
        End If
        mfrmStockAction.BringToFront()
    End Sub

    Private Sub mnuIDStockPicker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIDStockPicker.Click
        If gfrmISP Is Nothing Then
            gfrmISP = New frmIDSTockPicker
            gfrmISP.MdiParent = Me
            gfrmISP.Show()
        End If
        gfrmISP.BringToFront()
    End Sub

    Private Sub mnuDataWindowSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDataWindowSettings.Click
        ShowDialogForm(New DataWindowSettings)
    End Sub

    Private Sub mnuPTOptionsTrader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPTOptionsTrader.Click
        OpenPTOptionsTrader()
    End Sub

    Private Sub mnuDashboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDashboard.Click
        OpenFendadexDashboard()
    End Sub

    Private Sub mnuOptionAssist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionAssist.Click
        ShowDialogForm(New OptionAssist)
    End Sub

    Private Sub mnuSwingAssist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSwingAssist.Click
        ShowDialogForm(New SwingAssist)
    End Sub

    Private Sub mnuTrendAssist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrendAssistFO.Click, mnuTrendAssistCash.Click
        Dim frm As New TrendDecider
        frm.Initialise(sender Is mnuTrendAssistFO)
        ShowDialogForm(frm)
    End Sub

    Private Sub mnuCommodityAssist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommodityAssist.Click
        If gfrmCTClient Is Nothing Then
            gfrmCTClient = New CTMainClient
            gfrmCTClient.MdiParent = Me
            gfrmCTClient.Show()
        End If
        gfrmCTClient.BringToFront()
    End Sub

    Private Sub mnuPrecisionAssist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrecisionAssist.Click
        If gfrmPA Is Nothing Then
            gfrmPA = New frmPrecisionAssist
            gfrmPA.MdiParent = Me
            ' Initialise runs only when the window is created, not on later clicks.
            gfrmPA.Initialise()
        End If
        gfrmPA.Show()
        gfrmPA.BringToFront()
    End Sub

    Private Sub mnuMarketActivity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarketActivity.Click, mnuCommodityActivity.Click
        Dim frm As New frmMarketActivity
        ' The menu item clicked picks the data set and the title passed to the form.
        If sender Is mnuMarketActivity Then frm.Initialise("fo", "F&O Market Activity") Else frm.Initialise("ca", "Commodity Assist")
        ShowDialogForm(frm)
    End Sub

    Private Sub mnuLotSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLotSize.Click
        ShowDialogForm(New frmLotSize)
    End Sub

    Private Sub mnuPTReco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPTRecoStocks.Click, mnuPTRecoCommodities.Click
        Dim frm As New frmPTReco
        frm.mbStocks = (sender Is mnuPTRecoStocks)
        ShowDialogForm(frm)
    End Sub

    Private Sub mnuViewDeals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewDeals.Click
        ShowDialogForm(New frmViewDeals)
    End Sub

    Private Sub mnuViewProMessages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewProMessages.Click
        ShowDialogForm(New frmViewProMessages)
    End Sub

    ''' <summary>
    ''' The pro trader's strategy for the segment the item names (I, P or D), once the server confirms its subscription.
    ''' </summary>
    Private Sub mnuProTrader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProTraderInv.Click, mnuProTraderPos.Click, mnuProTraderDer.Click
        ' The sender's position in the array gives the type: 0 for Inv, 1 for Pos and 2 for Der.
        Dim st As ProTraderSubType = Array.IndexOf({mnuProTraderInv, mnuProTraderPos, mnuProTraderDer}, sender)
        Dim bUnableToCheck As Boolean
        If LicenceIsValidForProTrader(BELRATO.SecurityLibrary.GenerateSerialNumber(), GetKeyValue("PK", ""), GetKeyValue("UN", "").Trim, st, bUnableToCheck) Then
            Dim frm As New frmProTrader
            ' The same index picks one letter of "IPD"; Pos, at index 1, gives "P".
            frm.cmdPerformance.Tag = "IPD".Substring(st, 1)
            ShowDialogForm(frm)
        ElseIf Not bUnableToCheck Then
            MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub mnuProGuidelines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProGuidelines.Click
        ShowDialogForm(New frmProGuidelines)
    End Sub

    Private Sub mnuProWelcome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProWelcome.Click
        ShowDialogForm(New frmFendadexProWelcome)
    End Sub

    Private Sub mnuPivotPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPivotPoint.Click
        ShowDialogForm(New frmPivotPoint)
    End Sub

    Private Sub mnuPivotPointPerformance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPivotPointPerformance.Click
        ShowDialogForm(New PivotPointPerformance)
    End Sub

    Private Sub mnuRRCalculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRRCalculator.Click
        ShowDialogForm(New RRCalculator)
    End Sub

    Private Sub mnuViewReco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewReco.Click
        ShowDialogForm(New frmViewReco)
    End Sub

    Private Sub mnuRegisterIDSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegisterIDSP.Click
        ShowDialogForm(New frmRegisterIDSP)
    End Sub

    Private Sub mnuToolsSystemSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsSystemSettings.Click
        ShowDialogForm(New frmSystemParam)
    End Sub

    Private Sub mnuInstallationAssist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInstallationAssist.Click
        Dim frm As New InstallationAssist
        frm.Initialise(1)
        ShowDialogForm(frm)
    End Sub

    Private Sub mnuInstallationAssistPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInstallationAssistPro.Click
        Dim frm As New InstallationAssistPro
        frm.Initialise(1)
        ShowDialogForm(frm)
    End Sub

    ''' <summary>
    ''' Compacts pa.pad into corrpa.pad, which then takes its place; the old file stays as pabak.pad.
    ''' </summary>
    Private Sub mnuCompactDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCompactDB.Click
        ' The target connection string differs from the source only in the file name, pa.pad being
        ' replaced by corrpa.pad.
        If compactDB(gsConStr, gsConStr.Replace("pa.pad", "corrpa.pad")) Then
            MsgBox("The database has been compacted.", MsgBoxStyle.OkOnly, LicensedTo())
        End If
    End Sub

    Private Sub mnuHelpLicence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpLicence.Click
        MsgBox("Licensed to: " & GetKeyValue("LT", "") & vbCrLf & _
               "Username: " & GetKeyValue("UN", "") & vbCrLf & _
               "Serial number: " & BELRATO.SecurityLibrary.GenerateSerialNumber() & vbCrLf & vbCrLf & _
               "FENDADEX valid till: " & GetKeyValue("ValidTill", "") & vbCrLf & _
               "Pro valid till: " & GetKeyValue("ProValidTill", "") & vbCrLf & _
               "Pro Commodities valid till: " & GetKeyValue("CommProValidTill", "") & vbCrLf & _
               "Pro Forex valid till: " & GetKeyValue("ForexProValidTill", ""), MsgBoxStyle.OkOnly, LicensedTo())
    End Sub

    Private Sub mnuCTMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCTMain.Click
        If gfrmCT Is Nothing Then
            gfrmCT = New CTMain
            gfrmCT.MdiParent = Me
        End If
        gfrmCT.Show()
        gfrmCT.BringToFront()
    End Sub

    Private Sub mnuProEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProEvents.Click
        ShowDialogForm(New ProEvents)
    End Sub

    Private Sub mnuRecoMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRecoMain.Click
        ShowDialogForm(New frmRecoMain)
    End Sub

    Private Sub mnuUpdateIntraStockPicks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateIntraStockPicks.Click
        ShowDialogForm(New frmUpdateIntraStockPicks)
    End Sub

    Private Sub mnuRegisteredMobileNumbers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegisteredMobileNumbers.Click
        ShowDialogForm(New frmRegisteredMobileNumbers)
    End Sub

    Private Sub mnuDBDumpData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDBDumpData.Click
        ShowDialogForm(New frmDBDumpData)
    End Sub

#End Region

#Region "Menu items other windows call"

    Public Sub mnuToolsPrepareQuickSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsPrepareQuickSearch.Click
        ' The securities under the DDLPath setting are dumped for quick search.
        QuickSearch.DumpSecurities(GetKeyValue("DDLPath", ""))
    End Sub

    Public Sub mnuStockEventViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockEventViewer.Click
        ' A new viewer is made when none exists or the last one was closed and disposed. Otherwise
        ' the open one is brought forward.
        If mfrmEventViewer Is Nothing OrElse mfrmEventViewer.IsDisposed Then
            mfrmEventViewer = New frmEventViewer
            mfrmEventViewer.MdiParent = Me
            mfrmEventViewer.Show()
        Else
            mfrmEventViewer.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Copies the end-of-day data from the CD to a local folder, which becomes the data path.
    ''' </summary>
    Public Sub mnuCopyDataCD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyDataCD.Click
        ' An empty result means cancelled or failed, and the settings are left unchanged. On
        ' success the check path becomes the Index subfolder of the target.
        Dim sTarget As String = CopyDataFromCD("fendadex data", GetKeyValue("DDLPath", ""))
        If sTarget <> "" Then
            General.SetKeyValue("DDLPath", sTarget)
            General.SetKeyValue("DDLChkPath", sTarget & "\Index")
        End If
    End Sub

    ''' <summary>
    ''' Copies the pro (intraday) data from the CD to a local folder, which becomes the intraday path.
    ''' </summary>
    Public Sub CopyFendadexProDataToDisk()
        ' The intraday path changes only when the copy succeeded.
        Dim sTarget As String = CopyDataFromCD("fendadex pro data", GetKeyValue("IntradayPath", ""))
        If sTarget <> "" Then General.SetKeyValue("IntradayPath", sTarget)
    End Sub

    Private Function CopyDataFromCD(ByVal sWhat As String, ByVal sTarget As String) As String
        Dim sSource As String
        ' One dialog asks for both folders. The second question starts at the folder currently
        ' set, and cancelling either returns "".
        Using fldBrows As New FolderBrowserDialog
            fldBrows.Description = "Select the folder of the " & sWhat & " on the CD"
            If fldBrows.ShowDialog() <> DialogResult.OK Then Return ""
            sSource = fldBrows.SelectedPath
            fldBrows.Description = "Select the local folder to copy the " & sWhat & " to"
            fldBrows.SelectedPath = sTarget
            If fldBrows.ShowDialog() <> DialogResult.OK Then Return ""
            sTarget = fldBrows.SelectedPath
        End Using
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Passing True for overwrite replaces files that already exist in the target.
            My.Computer.FileSystem.CopyDirectory(sSource, sTarget, True)
            Cursor.Current = Cursors.Default
            MessageBox.Show("The " & sWhat & " has been copied to " & sTarget & ".", LicensedTo(), MessageBoxButtons.OK)
            Return sTarget
        Catch ex As Exception
            ' The cursor is restored before the message on both the success and the error path.
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error copying the " & sWhat & ": " & ex.Message, LicensedTo(), MessageBoxButtons.OK)
            Return ""
        End Try
    End Function

#End Region

End Class
