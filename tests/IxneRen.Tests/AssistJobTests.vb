Imports System.Windows.Forms

' The assists, market information, recommendations, pivot points and settings behind the licence check: each job through
' the window frmMain's menu shows, on pa.pad, reco.mdb, PivotPoint.mdb and a price folder of one security. Module Main is
' Friend, so its globals are reached by reflection.
Public Class AssistJobTests
    Implements IDisposable

    ''' <summary>
    ''' Ends in "/" so file names are appended directly; Dispose deletes it.
    ''' </summary>
    Private ReadOnly msApp As String
    Private ReadOnly msConStr As String
    Private Shared ReadOnly mMain As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.Main")
    ''' <summary>
    ''' Shown for real, so its menu items can be clicked and its MDI children listed.
    ''' </summary>
    Private ReadOnly mfrmMain As IxneRen.frmMain

    Public Sub New()
        msApp = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(msApp)
        ' Each test works on its own copies of the three databases.
        For Each sFile As String In {"pa.pad", "reco.mdb", "PivotPoint.mdb"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sFile), msApp & sFile)
        Next
        msConStr = JetConStr(msApp & "pa.pad")
        mMain.GetField("gsINIPath").SetValue(Nothing, msApp)
        mMain.GetField("gsConStr").SetValue(Nothing, msConStr)
        mMain.GetField("gsRecoConstr").SetValue(Nothing, JetConStr(msApp & "reco.mdb"))
        ' The pivot tests read PivotPoints back through this same global.
        mMain.GetField("gsPPConstr").SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & msApp & "PivotPoint.mdb")
        mMain.GetField("gsMainPath").SetValue(Nothing, msApp & "Data\")
        ' Reset on each construction, because the admin tests set it True on the same shared
        ' module.
        mMain.GetField("gbAdminMode").SetValue(Nothing, False)
        ' ACC's last two bars: close 104, then open 102, high 110, low 90, close 100.
        Dim w As New METALIBLib.MLWriter
        ' The folder name matches the Path column written to GroupDetail below, which is how the
        ' group finds ACC's prices.
        w.CreateDirectoryEx(msApp & "Data/NSE", False)
        w.AppendSecurity("ACC", "ACC LTD", METALIBLib.PERIODICITY.PERIOD_DAILY)
        w.AppendDataRec(20240104, 0, 103, 105, 101, 104, 1000, 0)
        w.AppendDataRec(20240105, 0, 102, 110, 90, 100, 1000, 0)
        w.CloseSecurity()
        w.CloseDirectory()
        ' FNO is the only group, so SelectedIndex 0 always picks it.
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO GroupMaster (GroupName, GroupType) VALUES ('FNO', 'S')", , msConStr)
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO GroupDetail (GroupName, Symbol, Name, Path) VALUES ('FNO', 'ACC', 'ACC LTD', 'NSE')", , msConStr)
        mfrmMain = New IxneRen.frmMain
        ' Code that reaches the main form through the global gets this instance; Dispose sets it
        ' back to Nothing.
        mMain.GetField("gfrmMain").SetValue(Nothing, mfrmMain)
        mfrmMain.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mfrmMain.Dispose()
        mMain.GetField("gfrmMain").SetValue(Nothing, Nothing)
        Directory.Delete(msApp, True)
    End Sub

    ' Shows a window modally (show); job runs once on it, then the window is closed unless job closed it. Each message box
    ' on the way is read into the list and answered OK (which a Yes/No box takes as Yes).
    Private Shared Function Modal(show As Action, job As Action(Of Form)) As List(Of String)
        ' Filled by the timer in the order the boxes appear.
        Dim messages As New List(Of String)
        ' Makes sure the job runs on the first non-message modal window only, even though later
        ' ticks still see that window open.
        Dim bStarted As Boolean = False
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     ' A form whose DialogResult is already set is closing, so
                                     ' skipping it keeps a box from being counted twice.
                                     If Not frm.Modal OrElse Not frm.Visible OrElse frm.DialogResult <> DialogResult.None Then Continue For
                                     Dim fMsg As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                     If fMsg IsNot Nothing Then
                                         messages.Add(CStr(fMsg.GetValue(frm)))
                                         frm.DialogResult = DialogResult.OK
                                     ElseIf Not bStarted Then
                                         bStarted = True
                                         ' Queued so the job runs inside the window's own modal
                                         ' loop. Boxes the job raises are then answered by later
                                         ' ticks while the job waits on them.
                                         frm.BeginInvoke(Sub()
                                                             job(frm)
                                                             ' Closing with Cancel makes show() return even when
                                                             ' the job left the window open.
                                                             If frm.Visible AndAlso frm.DialogResult = DialogResult.None Then frm.DialogResult = DialogResult.Cancel
                                                         End Sub)
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        ' Blocks until the modal window closes.
        show()
        tmr.Dispose()
        Return messages
    End Function

    Private Function Item(sItem As String) As ToolStripItem
        ' Menu items are read through non-public instance properties of frmMain.
        Return CType(GetType(IxneRen.frmMain).GetProperty(sItem, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mfrmMain), ToolStripItem)
    End Function

    Private Function Menu(sItem As String, job As Action(Of Form)) As List(Of String)
        Return Modal(Sub() Item(sItem).PerformClick(), job)
    End Function

    ''' <summary>
    ''' Subitems are joined with commas and items with "|". The first subitem is the item's own
    ''' text.
    ''' </summary>
    Private Shared Function Rows(lv As ListView) As String
        Return String.Join("|", lv.Items.Cast(Of ListViewItem).Select(Function(it) String.Join(",", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
    End Function

    <Fact>
    Public Sub PivotPointsOfAGroupComeFromTheLastBarAndAreSavedForTheDay()
        Dim sRows As String = Nothing
        Dim messages As List(Of String) = Menu("mnuPivotPoint", Sub(frm)
                                                                    ' Selecting the group fills lvGroupItems from the
                                                                    ' last two bars of ACC.
                                                                    CType(Ctl(frm, "cboGroups"), ComboBox).SelectedIndex = 0
                                                                    sRows = Rows(CType(Ctl(frm, "lvGroupItems"), ListView))
                                                                    CType(Ctl(frm, "cmdSave"), Button).PerformClick()
                                                                End Sub)

        ' Pivot (110 + 90 + 100) / 3 = 100; S2 = 100 - 20 = 80, S1 = 200 - 110 = 90, R1 = 200 - 90 = 110, R2 = 100 + 20 = 120.
        Assert.Equal("ACC,ACC LTD,NSE,100.00,80.00,90.00,100.00,110.00,120.00,05.01.2024,", sRows)
        ' "Processed" comes before "Saved!", in that order.
        Assert.Equal({"Processed", "Saved!"}, messages)
        Dim sSaved As String = String.Join(",", BELRATO.OLEDBLibrary.GetDataTable("SELECT GroupName, StockCode, ClosingPrice, S2, S1, PivotPoint, R1, R2, CMPDate FROM PivotPoints", "T",
                                                                                 CStr(mMain.GetField("gsPPConstr").GetValue(Nothing))).Rows(0).ItemArray)
        ' CMPDate holds the day of saving, not the bar's date that the list shows.
        Assert.Equal("FNO,ACC,100,80,90,100,110,120," & Format(Now, "dd.MM.yyyy"), sSaved)
    End Sub

    <Fact>
    Public Sub PivotPointPerformanceReplaysTheDaysIntradayBarsAgainstTheSavedView()
        ' Saved for 05.03.2024: close 100 under pivot 102, a buy view at 102 with stop S1 98 and targets R1 105, R2 108.
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO PivotPoints (GroupName, StockCode, StockName, ClosingPrice, PivotPoint, S1, S2, R1, R2, CMPDate) VALUES ('FNO', 'ACC', 'ACC LTD', 100, 102, 98, 95, 105, 108, '05.03.2024')", ,
                                     CStr(mMain.GetField("gsPPConstr").GetValue(Nothing)))
        ' The day's bars close 101 at 09:30, 103 at 10:00 (over 102: bought), 104 at 10:30 and 106 at 11:00 (over R1 105).
        Dim w As New METALIBLib.MLWriter
        w.CreateDirectoryEx(msApp & "NSEIntra", False)
        w.AppendSecurity("ACC", "ACC LTD", METALIBLib.PERIODICITY.Intraday)
        ' A bar from the previous day, so the replay must pick out only the chosen day's bars.
        w.AppendDataRec(20240304, 153000, 99, 101, 98, 100, 500, 0)
        For Each sBar As String In {"93000,101", "100000,103", "103000,104", "110000,106"}
            Dim v As String() = sBar.Split(","c)
            ' Open, high, low and close are all set to the one price, so each bar behaves as a
            ' single tick.
            w.AppendDataRec(20240305, CInt(v(0)), CSng(v(1)), CSng(v(1)), CSng(v(1)), CSng(v(1)), 100, 0)
        Next
        w.CloseSecurity()
        w.CloseDirectory()

        Dim sRows As String = Nothing
        Menu("mnuPivotPointPerformance", Sub(frm)
                                             CType(Ctl(frm, "txtFirstDate"), Control).Text = "05.03.2024"
                                             CType(Ctl(frm, "cboGroups"), ComboBox).SelectedIndex = 0
                                             CType(Ctl(frm, "cmdLoad"), Button).PerformClick()
                                             ' First on an intraday folder that holds no data.
                                             mMain.GetField("gsIntraday").SetValue(Nothing, msApp & "Data")
                                             CType(Ctl(frm, "cmdCalcPerformance"), Button).PerformClick()
                                             ' The "|" separates the two runs in the expected
                                             ' string.
                                             sRows = Rows(CType(Ctl(frm, "lvGroupItems"), ListView)) & "|"
                                             mMain.GetField("gsIntraday").SetValue(Nothing, msApp & "NSEIntra")
                                             CType(Ctl(frm, "cmdCalcPerformance"), Button).PerformClick()
                                             sRows &= Rows(CType(Ctl(frm, "lvGroupItems"), ListView))
                                         End Sub)

        ' The second run shows an entry at 103 at 10:00 and an exit marked "C T1" at 106 at 11:00.
        Assert.Equal("ACC,ACC LTD,100,B,102,98,105,108,N: Err,,,,,|ACC,ACC LTD,100,B,102,98,105,108,Y,103,10:00,C T1,106,11:00", sRows)
    End Sub

    <Fact>
    Public Sub DashboardOpensAgainAfterItIsClosed()
        Item("mnuDashboard").PerformClick()
        ' Single also checks that exactly one dashboard is open before it is closed.
        CType(Ctl(mfrmMain.MdiChildren.OfType(Of IxneRen.frmFendadexDashboard).Single(), "cmdClose"), Button).PerformClick()
        Item("mnuDashboard").PerformClick()
        Dim frm As Form = mfrmMain.MdiChildren.OfType(Of IxneRen.frmFendadexDashboard).Single()
        CType(Ctl(frm, "cboGroups"), ComboBox).SelectedIndex = 0
        ' The stock list shows ACC's last close, 100, to two decimals.
        Assert.StartsWith("ACC,ACC LTD,100.00,", Rows(CType(Ctl(frm, "lvStocks"), ListView)))
    End Sub

    <Fact>
    Public Sub RiskRewardCalculatorGivesRiskRewardAndRatioAndRefusesAMissingStopLoss()
        Dim sResult As String = Nothing
        Dim messages As List(Of String) = Menu("mnuRRCalculator", Sub(frm)
                                                                      CType(Ctl(frm, "txtMarketPrice"), TextBox).Text = "100"
                                                                      CType(Ctl(frm, "txtStopLoss"), TextBox).Text = "95"
                                                                      CType(Ctl(frm, "txtTarget"), TextBox).Text = "115"
                                                                      CType(Ctl(frm, "cmdCalculate"), Button).PerformClick()
                                                                      ' Risk is 100 − 95 = 5, reward is 115 − 100 = 15,
                                                                      ' and the ratio 15 / 5 shows as "1:3.00".
                                                                      sResult = CType(Ctl(frm, "lblRisk"), Control).Text & ";" & CType(Ctl(frm, "lblReward"), Control).Text & ";" & CType(Ctl(frm, "lblRR"), Control).Text
                                                                      ' An empty stop loss makes the second calculation
                                                                      ' raise the only message box.
                                                                      CType(Ctl(frm, "txtStopLoss"), TextBox).Text = ""
                                                                      CType(Ctl(frm, "cmdCalculate"), Button).PerformClick()
                                                                  End Sub)

        Assert.Equal("5;15;1:3.00", sResult)
        Assert.Equal({"Enter a positive number for stop loss"}, messages)
    End Sub

    <Fact>
    Public Sub RecommendationSavedFromTheChartIsListedForItsDate()
        ' As the chart's Recommendation item opens it (admin mode): the security and its last close; a new one is dated the next weekday.
        Dim frmReco As New IxneRen.frmReco
        ' Passes the security, its folder, the last close of 100 and that close's date.
        frmReco.Initialise("ACC", "ACC LTD", msApp & "Data\NSE", 100, "05.01.2024")
        Dim sRecoDate As String = Nothing
        Modal(Sub() frmReco.ShowDialog(), Sub(frm)
                                               sRecoDate = CType(Ctl(frm, "txtRecoDate"), Control).Text
                                               CType(Ctl(frm, "txtRecoStopLoss"), TextBox).Text = "95"
                                               CType(Ctl(frm, "txtRecoTarget"), TextBox).Text = "120"
                                               ' "B" and "DR" are the values behind the "Buy" view
                                               ' and the "Derivative" time frame that the list
                                               ' shows.
                                               CType(Ctl(frm, "cboView"), ComboBox).SelectedValue = "B"
                                               CType(Ctl(frm, "cboTimeFrame"), ComboBox).SelectedValue = "DR"
                                               CType(Ctl(frm, "txtLotSize"), TextBox).Text = "250"
                                               CType(Ctl(frm, "cmdSave"), Button).PerformClick()
                                           End Sub)
        ' Disposed here because ShowDialog does not dispose the form when it closes.
        frmReco.Dispose()

        Dim sListed As String = Nothing
        Menu("mnuViewReco", Sub(frm)
                                 ' Uses the date the form proposed, so the listing looks up the
                                 ' day the reco was saved under.
                                 CType(Ctl(frm, "txtRecoDate"), Control).Text = sRecoDate
                                 CType(Ctl(frm, "cmdRetrieve"), Button).PerformClick()
                                 sListed = Rows(CType(Ctl(frm, "lvReco"), ListView))
                             End Sub)

        Assert.Equal("ACC,ACC LTD,100.00,Buy,100.00,95.00/D,120.00,100.00," & sRecoDate & ",,Derivative", sListed)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndReadBack()
        Menu("mnuToolsSystemSettings", Sub(frm)
                                           CType(Ctl(frm, "txtBrokerage"), TextBox).Text = "0.5"
                                           CType(Ctl(frm, "txtSTT"), TextBox).Text = "0.1"
                                           CType(Ctl(frm, "chkProxyAuth"), CheckBox).Checked = True
                                           CType(Ctl(frm, "txtUsername"), TextBox).Text = "proxyuser"
                                           CType(Ctl(frm, "txtPassword"), TextBox).Text = "secret"
                                           CType(Ctl(frm, "cmdSave"), Button).PerformClick()
                                       End Sub)

        Dim sRead As String = Nothing
        ' Reads the controls from a freshly opened window, so the values must come from what was
        ' saved.
        Menu("mnuToolsSystemSettings", Sub(frm) sRead = String.Join(";", {"txtBrokerage", "txtSTT", "txtUsername", "txtPassword"}.Select(Function(s) CType(Ctl(frm, s), Control).Text)) &
                                                         ";" & CType(Ctl(frm, "chkProxyAuth"), CheckBox).Checked & ";" & CType(Ctl(frm, "chkEODActive"), CheckBox).Checked)
        ' The licence status is not the user's to set: EOD stays off, as no licence check has granted it.
        Assert.Equal("0.5;0.1;proxyuser;secret;True;False", sRead)
    End Sub

    <Fact>
    Public Sub MarketActivityShowsTheDaysReportFromTheProgramFolder()
        Directory.CreateDirectory(msApp & "MarketActivity")
        ' The report must be named fo plus today's date in ddMMyyyy form.
        File.WriteAllText(msApp & "MarketActivity/fo" & Format(Now, "ddMMyyyy") & ".rtf", "{\rtf1\ansi Nifty futures added open interest.\par}")
        Dim sShown As String = Nothing
        Menu("mnuMarketActivity", Sub(frm)
                                      CType(Ctl(frm, "cmdView"), Button).PerformClick()
                                      ' RichTextBox.Text gives the document's plain text without
                                      ' the RTF markup.
                                      sShown = CType(Ctl(frm, "rtfDoc"), RichTextBox).Text.Trim()
                                  End Sub)

        Assert.Equal("Nifty futures added open interest.", sShown)
    End Sub
End Class
