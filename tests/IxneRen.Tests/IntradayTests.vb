Imports System.Windows.Forms

' The intraday jobs behind the licence check: ticks downloaded from the SOAP service (VendorServer answering from the
' files of its folder, reached at the URL setting and through http_proxy) into id.mdb's RTDATA, the Market Action
' monitor's scan of them and the intraday chart's bars. Module Main and General are Friend, so their globals are set by
' reflection.
Public Class IntradayTests
    Implements IDisposable

    Private ReadOnly msApp As String
    Private ReadOnly msIDConStr As String
    Private ReadOnly mServer As Process
    Private ReadOnly mfrmMain As IxneRen.frmMain
    Private ReadOnly mMsgs As New List(Of String)
    Private ReadOnly mTimer As New Timer With {.Interval = 100}
    Private Shared ReadOnly mMain As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.Main")

    Public Sub New()
        msApp = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(msApp & "site/marketdata")
        Directory.CreateDirectory(msApp & "PAUpdate")
        For Each sFile As String In {"pa.pad", "id.mdb"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sFile), msApp & sFile)
        Next
        msIDConStr = JetConStr(msApp & "id.mdb")
        mMain.GetField("gsINIPath").SetValue(Nothing, msApp)
        mMain.GetField("gsConStr").SetValue(Nothing, JetConStr(msApp & "pa.pad"))
        mMain.GetField("gsIDConStr").SetValue(Nothing, msIDConStr)
        mMain.GetField("gbAdminMode").SetValue(Nothing, False)
        mMain.GetField("gsIntraday").SetValue(Nothing, msApp & "NSEIntra")
        File.WriteAllText(msApp & "site/marketdata/idtiming.txt", "09:05;09:10;15:30")

        Dim nPort As Integer
        mServer = StartVendorServer(msApp & "site", msApp & "received.txt", nPort)
        Dim settings As Configuration.ApplicationSettingsBase = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.My.MySettings").GetProperty("Default").GetValue(Nothing)
        settings("IxneRen_com_briverel_www_Service") = "http://127.0.0.1:" & nPort & "/Service.asmx"

        ' Message boxes are answered and kept.
        AddHandler mTimer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        Dim fMsg As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                        If fMsg IsNot Nothing AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                                            mMsgs.Add(CStr(fMsg.GetValue(f)))
                                            f.DialogResult = DialogResult.OK
                                        End If
                                    Next
                                End Sub
        mTimer.Start()
        mfrmMain = New IxneRen.frmMain
        mMain.GetField("gfrmMain").SetValue(Nothing, mfrmMain)
        mfrmMain.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot mfrmMain AndAlso x.Owner Is Nothing AndAlso x.MdiParent Is Nothing).ToList()
            f.Dispose()
        Next
        mfrmMain.Dispose()
        mMain.GetField("gfrmMain").SetValue(Nothing, Nothing)
        For Each sForm As String In {"gfrmTick", "gfrmTrial"}
            mMain.Assembly.GetType("IxneRen.General").GetField(sForm).SetValue(Nothing, Nothing)
        Next
        mMain.GetField("gcolStocks").SetValue(Nothing, Nothing)
        mServer.Kill()
        mServer.Dispose()
        Directory.Delete(msApp, True)
    End Sub

    Private Sub Click(sMenu As String)
        For Each it As ToolStripMenuItem In CType(mfrmMain.MainMenuStrip.Items("mnuIntraday"), ToolStripMenuItem).DropDownItems.OfType(Of ToolStripMenuItem)()
            If it.Name = sMenu Then it.PerformClick()
        Next
        Application.DoEvents()
    End Sub

    ' A day's ticks as the service's data file holds them: stock, time, open, high, low, close, volume.
    Private Sub Serve(sMethod As String, sDate As String, ticks As String())
        Directory.CreateDirectory(msApp & "site/soap/" & sMethod)
        Dim sRows As String = String.Concat(ticks.Select(Function(t) String.Format(
            "<RTDATA><TickDate>{0}</TickDate><Stock>{1}</Stock><TickTime>{2}</TickTime><OPENRATE>{3}</OPENRATE><HIGHRATE>{4}</HIGHRATE><LOWRATE>{5}</LOWRATE>" &
            "<CLOSERATE>{6}</CLOSERATE><StockVolume>{7}</StockVolume><CommodityYN>0</CommodityYN><OptionDataYN>0</OptionDataYN></RTDATA>", ({sDate}).Concat(t.Split(","c)).ToArray())))
        File.WriteAllText(msApp & "site/soap/" & sMethod & "/" & sDate & ".xml", "<NewDataSet>" & sRows & "</NewDataSet>")
    End Sub

    Private Function Rows(sSQL As String, Optional sConStr As String = Nothing) As String
        Dim con As OleDbConnection = Nothing
        Return String.Join(" | ", BELRATO.OleDBLibrary.GetDataTable(sSQL, "T", If(sConStr, msIDConStr), con, 0).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ' The historical tab of the download window fetches a day's ticks from the first tick time on. Without an intraday
    ' subscription (IntradayActive "1") the menu item can't be used, so the window is opened as the item opens it.
    Private Function Download(sDate As String) As Form
        Assert.False(CType(mfrmMain.MainMenuStrip.Items("mnuIntraday"), ToolStripMenuItem).DropDownItems("mnuDownloadIntraDB").Enabled)
        Dim frm As New IxneRen.frmDownloadIntraDB With {.MdiParent = mfrmMain}
        frm.Show()
        CType(Ctl(frm, "TabControl1"), TabControl).SelectedIndex = 1
        CType(Ctl(frm, "txtDownloadDateFrom"), Control).Text = sDate
        CType(Ctl(frm, "txtDownloadDateTo"), Control).Text = sDate
        CType(Ctl(frm, "cmdDownload"), Button).PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub DownloadFillsRTDataWithTheServedTicksAfterMessagesAndCorrections()
        Serve("GetDataPB", "20240305", {"ACC,09:00,1,1,1,1,1", "ACC,09:05,2000,2000,2000,2000,10", "ACC,10:00,2000,2010,1995,2005,1500", "INFY,10:05,1500,1502,1490,1491,800"})
        File.WriteAllText(msApp & "site/soap/GetCorrections.xml", "<NewDataSet><T><CorrectionCommand>DELETE</CorrectionCommand><StockCode>OLD</StockCode></T></NewDataSet>")
        Directory.CreateDirectory(msApp & "site/soap/GetMessagesForDate")
        File.WriteAllText(msApp & "site/soap/GetMessagesForDate/" & Format(Now, "yyyyMMdd") & ".xml", "<NewDataSet><T><MessageTime>09:30</MessageTime><MessageText>Markets open flat</MessageText></T></NewDataSet>")
        BELRATO.OleDBLibrary.FireSQL("INSERT INTO RTDATA (TickDate, TickTime, Stock, CLOSERATE, CommodityYN) VALUES ('20240304', '10:00', 'OLD', 1, 0)", Nothing, msIDConStr, -1, -1)

        Download("05.03.2024")

        ' The ticks from the first tick time of the served timings on, under their own times; OLD is corrected away.
        Assert.Equal("20240305,09:05,ACC,2000,2000,2000,2000,10,0,0 | 20240305,10:00,ACC,2000,2010,1995,2005,1500,0,0 | 20240305,10:05,INFY,1500,1502,1490,1491,800,0,0",
                     Rows("SELECT TickDate, TickTime, Stock, OPENRATE, HIGHRATE, LOWRATE, CLOSERATE, StockVolume, CommodityYN, OptionYN FROM RTDATA ORDER BY Stock, TickTime"))
        Assert.Equal({"09:30 Markets open flat"}, CType(Ctl(mfrmMain, "lstIntradayMsg"), ListBox).Items.Cast(Of String)())
        Assert.Empty(mMsgs)
    End Sub

    <Fact>
    Public Sub MarketActionPicksTheStocksThatMovedOnEnoughVolumeInTheLastTick()
        ' Half an hour ago every stock closed at 100; the last tick, a minute ago, moves them.
        Dim dtLast As Date = Now.AddMinutes(-1), dtBefore As Date = Now.AddMinutes(-30)
        For Each sTick As String In {"UP,100,1000,0", "DOWN,100,1000,0", "UP,105,5000,1", "DOWN,95,6000,1", "FLAT,100,1000,0", "FLAT,100.5,5000,1", "THIN,100,1000,0", "THIN,110,10,1"}
            Dim v As String() = sTick.Split(","c)
            Dim dt As Date = If(v(3) = "1", dtLast, dtBefore)
            BELRATO.OleDBLibrary.FireSQL("INSERT INTO RTDATA (TickDate, TickTime, Stock, OPENRATE, HIGHRATE, LOWRATE, CLOSERATE, StockVolume, CommodityYN) VALUES ('" &
                                         Format(dt, "yyyyMMdd") & "', '" & Format(dt, "HH:mm") & "', '" & v(0) & "', 100, 110, 95, " & v(1) & ", " & v(2) & ", 0)", Nothing, msIDConStr, -1, -1)
        Next
        ' What Sub Main and a passed intraday licence check leave in the settings.
        BELRATO.OleDBLibrary.FireSQL("INSERT INTO KeyValue ([Key], KeyValue) VALUES ('IntradayPath', '" & msApp & "NSEIntra'), ('IntradayActive', '1')", Nothing, CStr(mMain.GetField("gsConStr").GetValue(Nothing)), -1, -1)

        Click("mnuMarketAction")
        Dim frm As Form = Application.OpenForms.OfType(Of IxneRen.frmTick).Single()
        CType(Ctl(frm, "cmdStartStop"), Button).PerformClick()
        mfrmMain.FilesDownloaded(False, False)

        ' 1% and volume 1000 are the window's defaults: FLAT moved too little, THIN traded too little.
        Assert.Equal({"UP"}, CType(Ctl(frm, "ListView1"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        Assert.Equal({"DOWN"}, CType(Ctl(frm, "ListView2"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))

        ' Stopped, Clear takes out the stock rows only; a commodity row belongs to the commodity window.
        Dim sConStr As String = CStr(mMain.GetField("gsConStr").GetValue(Nothing))
        BELRATO.OleDBLibrary.FireSQL("INSERT INTO MarketAction (StockCode, StocksYN) VALUES ('GOLD', 0)", Nothing, sConStr, -1, -1)
        CType(Ctl(frm, "cmdStartStop"), Button).PerformClick()
        CType(Ctl(frm, "cmdClear"), Button).PerformClick()
        Assert.Equal("GOLD", Rows("SELECT StockCode FROM MarketAction", sConStr))
    End Sub

    <Fact>
    Public Sub StochasticsPicksTheStocksClosingAtTheTopOrBottomOfTheirLastFiveBars()
        ' Its table is made at the start in admin mode only; the setting holds a rooted path without a drive letter.
        mMain.GetField("gbAdminMode").SetValue(Nothing, True)
        mMain.GetMethod("AddStochasticsTable").Invoke(Nothing, Nothing)
        BELRATO.OleDBLibrary.FireSQL("INSERT INTO KeyValue ([Key], KeyValue) VALUES ('IntradayPath', '" & msApp & "NSEIntra'), ('IntradayActive', '1')", Nothing, CStr(mMain.GetField("gsConStr").GetValue(Nothing)), -1, -1)
        ' Six five-minute bars from 09:20 between 95 and 105; the last closes at 104, 96 or 100.
        For i As Integer = 0 To 5
            For Each sTick As String In {"HI,104", "LO,96", "MID,100"}
                Dim v As String() = sTick.Split(","c)
                BELRATO.OleDBLibrary.FireSQL("INSERT INTO RTDATA (TickDate, TickTime, Stock, OPENRATE, HIGHRATE, LOWRATE, CLOSERATE, StockVolume, CommodityYN) VALUES ('" &
                                             Format(Now, "yyyyMMdd") & "', '" & Format(Today.AddMinutes(560 + 5 * i), "HH:mm") & "', '" & v(0) & "', 100, 105, 95, " & If(i = 5, v(1), "100") & ", 1000, 0)", Nothing, msIDConStr, -1, -1)
            Next
        Next

        Click("mnuStochastics")
        Dim frm As Form = Application.OpenForms.OfType(Of IxneRen.frmTrial).Single()
        CType(Ctl(frm, "cmdStartStop"), Button).PerformClick()
        mfrmMain.FilesDownloaded(False, False)

        ' %K over the last five bars: HI 90 (over 80), LO 10 (under 20), MID 50.
        Assert.Equal({"HI"}, CType(Ctl(frm, "ListView1"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        Assert.Equal({"LO"}, CType(Ctl(frm, "ListView2"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))

        ' Stopped, Clear empties the table these lists come from.
        CType(Ctl(frm, "cmdStartStop"), Button).PerformClick()
        CType(Ctl(frm, "cmdClear"), Button).PerformClick()
        Assert.Equal("0", Rows("SELECT COUNT(*) FROM STOC", CStr(mMain.GetField("gsConStr").GetValue(Nothing))))
    End Sub

    <Fact>
    Public Sub IntradayChartHoldsTheFiveMinuteBarsOfTheTicks()
        For Each sTick As String In {"10:00,100,104,99,103,500", "10:03,103,106,102,105,300", "10:05,105,105,101,102,700"}
            Dim v As String() = sTick.Split(","c)
            BELRATO.OleDBLibrary.FireSQL("INSERT INTO RTDATA (TickDate, TickTime, Stock, OPENRATE, HIGHRATE, LOWRATE, CLOSERATE, StockVolume, CommodityYN) VALUES ('20240305', '" &
                                         String.Join("', '", v(0), "ACC") & "', " & String.Join(", ", v.Skip(1)) & ", 0)", Nothing, msIDConStr, -1, -1)
        Next

        mMain.Assembly.GetType("IxneRen.General").GetMethod("OpenChart").Invoke(Nothing, {"", "ACC", True, False, "", False, CType(1, Easychart.Finance.DataProvider.MetaStockTimeFrame), True})

        Dim chart As Easychart.Finance.Win.ChartWinControl = Ctl(mfrmMain.MdiChildren.OfType(Of IxneRen.frmChartIntraday).Single(), "chart")
        Assert.IsType(Of IxneRen.DBDataManager)(chart.DataManager)
        Dim dp As Easychart.Finance.DataProvider.CommonDataProvider = chart.DataManager(chart.Symbol)
        dp.DataCycle = chart.CurrentDataCycle
        ' A bar ends at its period's end, as the vendor's ticks do (first tick 09:20 for 09:15 to 09:20).
        Assert.Equal({"10:00", "10:05"}, dp("DATE").Select(Function(d) Format(Date.FromOADate(d), "HH:mm")))
        Assert.Equal({103.0, 102.0}, dp("CLOSE"))
        Assert.Equal({100.0, 103.0}, dp("OPEN"))
        Assert.Equal({104.0, 106.0}, dp("HIGH"))
        Assert.Equal({500.0, 1000.0}, dp("VOLUME"))

        ' The chart's fundamentals dialog, given a two-digit code, pads it to six digits.
        Using frm As New IxneRen.frmFundamentalInfo
            frm.Initialise("12")
            Assert.Equal("500012", GetType(IxneRen.frmFundamentalInfo).GetField("msCode", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
        End Using
    End Sub
End Class
