Imports System.Windows.Forms

' The portfolio tracker behind the licence check on a fresh application folder with a price folder written by the
' METALIBLib replacement: today's intraday portfolio (charges from the settings), its transactions, holdings, profit and report,
' the portfolio file saved and loaded back, and the intraday risk profile's rules. Module Main is Friend: globals by reflection.
Public Class PortfolioTests
    Implements IDisposable

    Private ReadOnly msApp As String
    Private ReadOnly msConStr As String
    Private ReadOnly msData As String
    Private Shared ReadOnly mMain As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.Main")
    Private ReadOnly mfrmMain As IxneRen.frmMain

    Public Sub New()
        msApp = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        msData = msApp & "NSE/"
        Directory.CreateDirectory(msData)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pa.pad"), msApp & "pa.pad")
        msConStr = JetConStr(msApp & "pa.pad")
        SetGlobal("gsINIPath", msApp)
        SetGlobal("gsConStr", msConStr)
        SetGlobal("gbAdminMode", False)
        ' Last closes: ACC 110, INFY 1450.
        Dim w As New METALIBLib.MLWriter
        w.CreateDirectoryEx(msData, False)
        For Each sec As Object() In {New Object() {"ACC", "ACC LTD", 110.0F}, New Object() {"INFY", "INFOSYS", 1450.0F}}
            w.AppendSecurity(sec(0), sec(1), METALIBLib.PERIODICITY.PERIOD_DAILY)
            w.AppendDataRec(20240102, 0, sec(2), sec(2), sec(2), sec(2), 1000, 0)
            w.CloseSecurity()
        Next
        w.CloseDirectory()
        ' The charges in the settings that the start gives today's intraday portfolio.
        For Each kv As String() In {({"txtBrokerage", "0.5"}), ({"txtSTT", "0.1"}), ({"txtServiceTax", "10"}), ({"txtStampCharges", "0.01"}), ({"txtTransCharges", "0.01"})}
            mMain.Assembly.GetType("IxneRen.General").GetMethod("SetKeyValue").Invoke(Nothing, kv)
        Next
        mMain.GetMethod("CreateIDPortfolio", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, Nothing)
        SetGlobal("gobjIntradayRiskProfile", New IxneRen.CIntradayRiskProfile)
        mfrmMain = New IxneRen.frmMain
        SetGlobal("gfrmMain", mfrmMain)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mfrmMain.Dispose()
        SetGlobal("gfrmMain", Nothing)
        Directory.Delete(msApp, True)
    End Sub

    Private Shared Sub SetGlobal(sName As String, value As Object)
        mMain.GetField(sName).SetValue(Nothing, value)
    End Sub

    Private Shared ReadOnly Property Tracker As IxneRen.frmPortfolioMaster
        Get
            Return mMain.GetField("gfrmPM").GetValue(Nothing)
        End Get
    End Property

    Private Shared Function Ctl(frm As Form, sName As String) As Control
        ' A time box holds a text box of its own name.
        Return frm.Controls.Find(sName, True).First(Function(c) Not TypeOf c.Parent Is BELRATO.TimeControl)
    End Function

    Private Function Rows(sSQL As String) As String
        Return String.Join(" | ", BELRATO.OLEDBLibrary.GetDataTable(sSQL, "T", msConStr).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ' Runs a form's handler and answers the dialogs it shows: a file dialog gets sFile, a message box its first button.
    Private Shared Function Answer(frm As Form, sHandler As String, Optional sFile As String = "") As List(Of String)
        Dim messages As New List(Of String)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each dlg As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList()
                                     Dim fMsg As FieldInfo = dlg.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                     If fMsg IsNot Nothing Then messages.Add(CStr(fMsg.GetValue(dlg))) Else FileName(dlg).Text = sFile
                                     Dim buttons = Descendants(dlg).OfType(Of Button)()
                                     If fMsg Is Nothing Then buttons = buttons.Where(Function(b) b.Text = "Save" OrElse b.Text = "Open")
                                     buttons.First().PerformClick()
                                 Next
                             End Sub
        tmr.Start()
        frm.GetType().GetMethod(sHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, EventArgs.Empty})
        tmr.Dispose()
        Return messages
    End Function

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    Private Shared Function FileName(dlg As Form) As Control
        Return Descendants(dlg).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
    End Function

    ' A transaction in today's intraday portfolio as frmPortfolioDetail saves it, its charges worked out from the portfolio's.
    Private Sub AddTransaction(bBuy As Boolean, sSymbol As String, sQty As String, sRate As String, Optional sStopLoss As String = "", Optional sPath As String = Nothing)
        Dim frm As New IxneRen.frmPortfolioDetail
        frm.InitForm(False, True, mMain.GetField("gsTodaysPortfolioID").GetValue(Nothing), mMain.GetField("gsTodaysPortfolioName").GetValue(Nothing))
        frm.SetStock(sSymbol, sSymbol, If(sPath, msData), 0, bBuy, sQty)
        Ctl(frm, "txtRate").Text = sRate
        Ctl(frm, "txtStopLoss").Text = sStopLoss
        frm.Save()
        frm.Dispose()
    End Sub

    Private Sub TradeAccAndInfy()
        AddTransaction(True, "ACC", "100", "100", "95")
        AddTransaction(False, "ACC", "40", "120")
        AddTransaction(True, "INFY", "10", "1500")
        Tracker.ShowPortfolioDetails()
    End Sub

    <Fact>
    Public Sub HoldingsAndProfitOfBuysAndSellsCountTheirCharges()
        TradeAccAndInfy()

        ' Charges: brokerage 0.5 %, STT 0.1 % of the value, service tax 10 % of the brokerage, stamp and transaction
        ' charges 0.01 % of value + brokerage + STT + service tax. Buy 100 ACC at 100: 50, 10, 5, 1.01, 1.01.
        Assert.Equal("1,100,100,50,10,5,1.01,1.01 | 2,40,120,24,4.8,2.4,0.48,0.48 | 1,10,1500,75,15,7.5,1.51,1.51",
                     Rows("SELECT ActionType, Quantity, Rate, Brokerage, STT, ServiceTax, StampCharges, TransCharges FROM TPMSDetail ORDER BY Symbol, SerID"))
        ' ACC costs 100 + 67.02 / 100 = 100.6702 a share, the sale brings 120 - 32.16 / 40 = 119.196: 40 sold make
        ' 741.03; 60 stay at 100.67, worth 110 (559.80). INFY: 10 at 1500 + 100.52 / 10 = 1510.05, worth 1450 (-600.50).
        Dim lv As ListView = Ctl(Tracker, "lvPM")
        Assert.Equal({"60|100.67|110.00|9.27|6040.20|6600.00|741.03|559.80", "10|1510.05|1450.00|-3.98|15100.50|14500.00|0.00|-600.50"},
                     lv.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Take(8).Select(Function(s) s.Text))))
        ' The totals keep the paise: cost 21140.70, market 21100, realised 741.03, unrealised -40.70 (-0.19 %),
        ' valuation 21100 + 741.03 (700.33 / 21140.70 = 3.31 %).
        Assert.Equal("21140.70;21100.00;741.03;-40.70;(-0.19 %);21841.03;(3.31 %)",
                     String.Join(";", {"lblValueCostTotal", "lblValueMarketTotal", "lblRealisedPLTotal", "lblUnrealisedPLTotal", "lblUnrealisedPLPercent",
                                       "lblCurrentValuation", "lblCurrentValPercent"}.Select(Function(s) Ctl(Tracker, s).Text)))
    End Sub

    <Fact>
    Public Sub PortfolioSavedToAFileLoadsBackOverItself()
        TradeAccAndInfy()
        Dim sDetail As String = "SELECT Symbol, FilePath, ActionDate, ActionType, Quantity, Rate, Brokerage, STT, ServiceTax, StampCharges, TransCharges FROM TPMSDetail ORDER BY Symbol, SerID"
        Dim sStopLoss As String = "SELECT StockCode, SecurityFilename, StopLoss, Target FROM StopLossTarget WHERE PortfolioID = (SELECT MAX(PortfolioID) FROM TPMSMaster)"
        Dim sBefore As String = Rows(sDetail) & Rows(sStopLoss)

        Assert.Equal({"Portfolio data saved to file: " & msApp & "pf.pts"}, Answer(Tracker, "cmdSave_Click", msApp & "pf.pts"))
        Dim messages As List(Of String) = Answer(Tracker, "cmdLoad_Click", msApp & "pf.pts")

        Assert.StartsWith("Another portfolio with the name - " & Format(Now, "dd.MM.yyyy") & ", already exists!", messages(0))
        Assert.Equal(sBefore, Rows(sDetail) & Rows(sStopLoss))
        Assert.Equal("1,0.5,0.1,10,0.01,0.01", Rows("SELECT COUNT(*), BrokeragePercent, STTPercent, ServiceTax, StampCharges, TransCharges FROM TPMSMaster WHERE Intraday = 1"))
    End Sub

    <Fact>
    Public Sub ReportGivesTheSoldLotTheProfitTheTrackerShows()
        TradeAccAndInfy()
        ' ACC: 100 more sold close the 60 still open and leave 40 open, then 20 bought back close 20 of those.
        AddTransaction(False, "ACC", "100", "120")
        AddTransaction(True, "ACC", "20", "100")
        ' INFY: 5 sold under another price folder come between the 10 bought and the 10 sold under this one; 2 bought
        ' back there leave 3 of them open.
        AddTransaction(False, "INFY", "5", "1600", "", msApp & "BSE/")
        AddTransaction(False, "INFY", "10", "1600")
        AddTransaction(True, "INFY", "2", "1500", "", msApp & "BSE/")
        Dim frm As New IxneRen.frmReport
        frm.Initialise("01.04.2000", "31.03.2099", mMain.GetField("gsTodaysPortfolioID").GetValue(Nothing), Tracker)
        Dim pp As New BELRATO.PrintPreviewNET
        frm.GetType().GetMethod("GenerateReport", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {False, False})
        frm.GetType().GetMethod("PrintReport", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {pp})

        Dim pages As Collection = GetType(BELRATO.Page).Assembly.GetType("BELRATO.General").GetField("gcollPages").GetValue(Nothing)
        ' Disposed at once: unshown, the preview would still paint (and, with no printer, say so) in a later test's message loop.
        pp.Dispose()
        frm.Dispose()
        ' The 40 ACC sold at a net 119.196 close 40 of the lot bought at a net 100.6702: 741.03, not rounded to whole rupees.
        ' The 20 bought back at 100 plus 13.40 of charges close 20 of the lot sold at a net 119.1958: 370.52. INFY's 10 sold
        ' at a net 1589.278 close its lot at 1510.052 (792.26), and 3 of the 5 sold under BSE stay open.
        Dim lines = pages.Cast(Of BELRATO.Page).SelectMany(Function(pg, n) pg.Items.Cast(Of BELRATO.PageItem).Where(Function(i) i.Text <> "").GroupBy(Function(i) n & "/" & i.Y)).Select(Function(ln) String.Join(" ", ln.Select(Function(i) i.Text)))
        Dim sToday As String = Format(Now, "dd.MM.yyyy")
        Assert.Contains(sToday & " 40 Cr 100.00 50 10 5 1.01 1.01 0.00 741.03", lines)
        Assert.Contains(sToday & " 20 Dr 120.00 60 12 6 1.21 1.21 0.00 370.52", lines)
        Assert.Contains(sToday & " 10 Cr 1500.00 75 15 7.5 1.51 1.51 0.00 792.26", lines)
        Assert.Contains(sToday & " 3 Dr 1600.00 40 8 4 0.81 0.81 0.00 0.00", lines)
    End Sub

    ' The intraday risk profile as frmIntradayProfile saves it, a maximum loss of 500 and the given maximum profit, read back as the start does.
    Private Shared Sub SaveProfile(sMaxProfit As String)
        Dim frm As New IxneRen.frmIntradayProfile
        For Each kv As String() In {({"txtTime", "09:15"}), ({"txtEndTime", "15:20"}), ({"txtMaxLoss", "500"}), ({"txtMaxProfit", sMaxProfit}), ({"txtMaxTrades", "0"})}
            Ctl(frm, kv(0)).Text = kv(1)
        Next
        Assert.Equal({"Your intraday trading profile has been saved!"}, Answer(frm, "cmdSave_Click"))
        frm.Dispose()
        CType(mMain.GetField("gobjIntradayRiskProfile").GetValue(Nothing), IxneRen.CIntradayRiskProfile).ReadProfile()
    End Sub

    <Fact>
    Public Sub StopLossBeyondTheProfilesMaximumLossIsWarned()
        SaveProfile("")

        ' Stop loss 10 below on 100 shares risks 1000, over the 500 allowed; 20 below on 10 shares risks 200.
        AddTransaction(True, "ACC", "100", "100", "90")
        AddTransaction(True, "INFY", "10", "1500", "1480")

        Dim lst As ListBox = Ctl(mfrmMain, "lstRiskMgmt")
        Assert.Equal(1, lst.Items.Count)
        Assert.EndsWith("The stop loss for this trade exceeds your maximum daily loss limit set in your intraday profile. Kindly take appropriate action.", CStr(lst.Items(0)))
    End Sub

    <Fact>
    Public Sub NewTicksWarnOfTheDaysProfitBeyondTheProfileButNotOfALoss()
        TradeAccAndInfy()
        SaveProfile("700")

        ' With positions open, the realised 741.03 is above the 700 profit allowed and not below the 500 loss.
        mfrmMain.DataDownloaded(False, False)

        Dim lst As ListBox = Ctl(mfrmMain, "lstRiskMgmt")
        Assert.Equal(1, lst.Items.Count)
        Assert.EndsWith("your profit now exceeds the maximum profit that you wish to make in a day. Kindly take appropriate action.", CStr(lst.Items(0)))
    End Sub
End Class
