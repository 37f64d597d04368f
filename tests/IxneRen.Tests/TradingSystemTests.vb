Imports System.Windows.Forms
Imports Easychart.Finance

' Trading systems behind the licence check: a system defined in frmDefineTS / frmDefineTSDetail is compiled into
' Plugins\UserDefinedTS.dll beside the program, and frmBackTestSystem replays its signals on a price folder. Module Main
' is Friend, so its globals are set by reflection.
Public Class TradingSystemTests
    Implements IDisposable

    Private ReadOnly msApp As String
    Private ReadOnly msConStr As String
    Private Shared ReadOnly mMain As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.Main")
    ' TST's closes, one a weekday from Monday 1 January 2024.
    Private Shared ReadOnly Closes As Double() = {98, 99, 101, 102, 105, 99, 97, 96, 103, 100.5, 104}

    Public Sub New()
        msApp = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(msApp)
        For Each sFile As String In {"pa.pad", "id.mdb"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sFile), msApp & sFile)
        Next
        msConStr = JetConStr(msApp & "pa.pad")
        mMain.GetField("gsINIPath").SetValue(Nothing, msApp)
        mMain.GetField("gsConStr").SetValue(Nothing, msConStr)
        mMain.GetField("gsIDConStr").SetValue(Nothing, JetConStr(msApp & "id.mdb"))
        mMain.GetField("gbAdminMode").SetValue(Nothing, False)
        ' The trading-system scripts as they ship: none yet.
        Directory.CreateDirectory(FormulaHelper.Root & "Plugins")
        File.WriteAllText(FormulaHelper.Root & "Plugins/UserDefinedTS.fml", "<FormulaSpace Namespace=""FML"" />")
        Dim w As New METALIBLib.MLWriter
        w.CreateDirectoryEx(msApp & "Data/NSE", False)
        w.AppendSecurity("TST", "TEST LTD", METALIBLib.PERIODICITY.PERIOD_DAILY)
        Dim dt As New Date(2024, 1, 1)
        For Each dClose As Double In Closes
            If dt.DayOfWeek = DayOfWeek.Saturday Then dt = dt.AddDays(2)
            w.AppendDataRec(CInt(Format(dt, "yyyyMMdd")), 0, dClose, dClose + 1, dClose - 1, dClose, 1000, 0)
            dt = dt.AddDays(1)
        Next
        w.CloseSecurity()
        w.CloseDirectory()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(msApp, True)
    End Sub

    ' Shows a window modally (show); job runs once on it. Message boxes are read into the list and answered OK, input
    ' boxes get the answers in turn.
    Private Shared Function Modal(show As Action, job As Action(Of Form), ParamArray answers() As String) As List(Of String)
        Dim messages As New List(Of String)
        Dim bStarted As Boolean = False
        Dim nAnswer As Integer = 0
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If Not frm.Modal OrElse Not frm.Visible OrElse frm.DialogResult <> DialogResult.None Then Continue For
                                     Dim fMsg As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                     If fMsg IsNot Nothing Then
                                         messages.Add(CStr(fMsg.GetValue(frm)))
                                         frm.DialogResult = DialogResult.OK
                                     ElseIf TypeOf frm Is Easychart.Finance.Win.InputBox Then
                                         frm.Controls.OfType(Of TextBox)().First().Text = answers(nAnswer)
                                         nAnswer += 1
                                         frm.DialogResult = DialogResult.OK
                                     ElseIf Not bStarted Then
                                         bStarted = True
                                         frm.BeginInvoke(Sub() job(frm))
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        show()
        tmr.Dispose()
        Return messages
    End Function

    Private Shared Function Rows(lv As ListView) As String
        Return String.Join("|", lv.Items.Cast(Of ListViewItem).Select(Function(it) String.Join(",", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
    End Function

    ' Adds "Cross 100" in frmDefineTS: buy when the close crosses above 100, sell when it crosses below, arrows shown.
    Private Shared Function Define(ts As IxneRen.frmDefineTS) As List(Of String)
        ts.Initialise()
        Return Modal(Sub() ts.GetType().GetMethod("cmdAdd_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ts, {Nothing, EventArgs.Empty}),
                     Sub(frm)
                         Ctl(frm, "txtSystemName").Text = "Cross100"
                         Ctl(frm, "txtDescription").Text = "Close and 100"
                         Ctl(frm, "cboBuy1Indicator").SelectedIndex = 0
                         Ctl(frm, "cboBuyAction").SelectedIndex = 0
                         Ctl(frm, "cboBuy2Indicator").SelectedIndex = 1
                         Ctl(frm, "txtBuy2Period").Text = "100"
                         Ctl(frm, "cboSell1Indicator").SelectedIndex = 0
                         Ctl(frm, "cboSellAction").SelectedIndex = 1
                         Ctl(frm, "cboSell2Indicator").SelectedIndex = 1
                         Ctl(frm, "txtSell2Period").Text = "100"
                         Ctl(frm, "chkShowArrows").Checked = True
                         CType(Ctl(frm, "cmdSave"), Button).PerformClick()
                     End Sub)
    End Function

    <Fact>
    Public Sub ADefinedSystemIsSavedCompiledAndSignalsTheCrossingBars()
        Dim ts As New IxneRen.frmDefineTS
        Assert.Empty(Define(ts))

        Assert.Equal("Cross100,Close and 100,0", Rows(CType(Ctl(ts, "lvTS"), ListView)).Split("|"c)(0))
        Assert.Equal("1", CType(Ctl(ts, "lvTS"), ListView).Items(0).Tag)
        Assert.Equal("Cross100 (Bullish),LSIGNAL_1,1,1|Cross100 (Bearish),SSIGNAL_1,1,2",
                     String.Join("|", BELRATO.OLEDBLibrary.GetDataTable("SELECT ScannerName, ScannerFormulaName, UserDefined, LongShort FROM Scanner WHERE UserDefined = 1", "T", msConStr).
                     Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray))))
        ts.Dispose()

        ' 1 on the bar the close rises through 100, 2 on the bar it falls through it; the display's buy colour marks the
        ' bars above 100 and its buy arrows sit half a percent below the lows of the buy bars.
        Dim dp As DataProvider.IDataProvider = New DataProvider.MSDataManager(msApp & "Data/NSE").Item("TST")
        Assert.Equal({0, 0, 1, 0, 0, 2, 0, 0, 1, 0, 0}, FormulaBase.GetFormulaByName("SIGNAL_1").Run(dp)(0).Data.Select(Function(d) CInt(d)).ToArray())
        Dim display As FormulaPackage = FormulaBase.GetFormulaByName("DISPLAY_1").Run(dp)
        Assert.Equal({Double.NaN, Double.NaN, 101, 102, 105, Double.NaN, Double.NaN, Double.NaN, 103, 100.5, 104}, display(0).Data)
        Assert.Equal({99.5, 101.49}, display(2).Data.Where(Function(d) Not Double.IsNaN(d)).Select(Function(d) Math.Round(d, 2)).ToArray())
    End Sub

    <Fact>
    Public Sub ABackTestBooksTargetsStopLossesAndCommission()
        Define(New IxneRen.frmDefineTS)
        Dim bt As New IxneRen.frmBackTestSystem
        bt.Initialise("TST", msApp & "Data/NSE")
        Dim sRows As String = Nothing
        Modal(Sub() bt.ShowDialog(),
              Sub(frm)
                  CType(Ctl(frm, "cboSystem"), ComboBox).SelectedValue = 1
                  Ctl(frm, "txtPoints").Text = "3"
                  Ctl(frm, "txtStopLoss").Text = "2"
                  CType(Ctl(frm, "cmdBackTest"), Button).PerformClick()
                  sRows = Rows(CType(Ctl(frm, "lvTMSignal"), ListView))
                  frm.DialogResult = DialogResult.Cancel
              End Sub, "01.01.2024", "31.12.2024")

        ' Buy at 101 and book 4 at 105 (target 3); sell at 99 and book 3 at 96; buy at 103 and stop out at 100.50 (stop 2).
        ' Commission 0.05% of entry and exit: 0.103 + 0.0975 + 0.10175 = 0.30; net 4.50 - 0.30 = 4.20, x 50 shares = 209.89;
        ' the highest price 105 x 50 = 5250, x 25% margin x 2 = 2625, so 8.00%.
        Assert.Equal("03.01.2024,101.00,Buy,,|05.01.2024,105.00,Book Profits,4.00,0.10|08.01.2024,99.00,Sell,,|" &
                     "10.01.2024,96.00,Book Profits,3.00,0.10|11.01.2024,103.00,Buy,,|12.01.2024,100.50,Stop Loss triggered,-2.50,0.10|,,,,|" &
                     ",,Total Loss/Gain (points),4.50,|,,Total Commission (points),0.30,|,,Net Loss/Gain (points),4.20,|,,Total Buy signals,2,|" &
                     ",,Total Sell signals,1,|,,Total Stop Losses,1,|,,Total Profit Making Calls,2,|,,Total Loss Making Calls,1,",
                     String.Join("|", sRows.Split("|"c).Skip(8).Take(15)))
        Assert.Contains(",,Return on Investment,209.89,|,,Return on Investment %,8.00,", sRows)
        bt.Dispose()
    End Sub
End Class
