Imports System.Windows.Forms
Imports Easychart.Finance

' The end-of-day chart window behind the licence check, on a price folder of two securities that the METALIBLib stand-in
' writes: each job through frmChart as frmMain opens it (General.OpenChart). Module Main and General are Friend, so their
' globals and routines are reached by reflection.
Public Class ChartJobTests
    Implements IDisposable

    ''' <summary>
    ''' Temporary folder for this test instance, kept with a trailing "/" so every path below is
    ''' built by plain concatenation; Dispose deletes the whole folder.
    ''' </summary>
    Private ReadOnly msApp As String
    ''' <summary>
    ''' Price folder that MakeSecurity fills and OpenChart opens; the layout, comment and favourite
    ''' tests also use it as the security's folder path.
    ''' </summary>
    Private ReadOnly msData As String
    ''' <summary>
    ''' Connection string to this test's own copy of pa.pad; Rows and the direct inserts use it, and
    ''' it is also put in gsConStr.
    ''' </summary>
    Private ReadOnly msConStr As String
    ''' <summary>
    ''' Looked up by name because the module is Friend; these fields are read and written through
    ''' Type.GetField, so the lookup must match the type's full name.
    ''' </summary>
    Private Shared ReadOnly mMain As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.Main")
    Private Shared ReadOnly mGeneral As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.General")
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh main window and fresh
    ''' temporary files.
    ''' </summary>
    Private ReadOnly mfrmMain As IxneRen.frmMain

    ''' <summary>
    ''' The globals are set and the price files written before frmMain is constructed and shown, so
    ''' they are already in place when the window exists.
    ''' </summary>
    Public Sub New()
        msApp = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        msData = msApp & "Data/NSE"
        Directory.CreateDirectory(msApp)
        ' Each test works on its own copy of pa.pad, so rows inserted by one test (favourites,
        ' alerts, comments) never reach another.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pa.pad"), msApp & "pa.pad")
        msConStr = JetConStr(msApp & "pa.pad")
        mMain.GetField("gsINIPath").SetValue(Nothing, msApp)
        mMain.GetField("gsConStr").SetValue(Nothing, msConStr)
        mMain.GetField("gsMainPath").SetValue(Nothing, msApp & "Data/")
        ' Admin mode starts off; the recommendation test turns it on itself before opening its
        ' chart.
        mMain.GetField("gbAdminMode").SetValue(Nothing, False)
        ' Closes 101, 102, ... 130 (ACC) and 201 ... 230 (INFY) on the weekdays from 1 January 2024.
        MakeSecurity("ACC", "ACC LTD", 100)
        MakeSecurity("INFY", "INFOSYS", 200)
        ' The chart settings Sub Main writes before it shows frmMain.
        General("SetKeyValue", "OverrideDefaultFormulas", "RSI(9,1)#RSI(14,2);MAIN#EMA(5);VOL")
        ' These three shares go to the three default areas in order; the indicator test checks a
        ' new area's share against them.
        General("SetKeyValue", "OverrideAreaPercent", "1;6;1")
        mfrmMain = New IxneRen.frmMain
        ' The module's global is pointed at this window; Dispose clears it again so no later test
        ' sees a disposed form.
        mMain.GetField("gfrmMain").SetValue(Nothing, mfrmMain)
        mfrmMain.Show()
    End Sub

    ''' <summary>
    ''' The window is disposed before the folder is deleted, and the global is cleared in between.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mfrmMain.Dispose()
        mMain.GetField("gfrmMain").SetValue(Nothing, Nothing)
        Directory.Delete(msApp, True)
    End Sub

    ''' <summary>
    ''' Writes 30 daily bars on consecutive weekdays; bar i has open base+i-1, high base+i+1, low
    ''' base+i-2, close base+i and volume 1000*i. For ACC, bar 30 falls on 9 Feb 2024 with 129, 131,
    ''' 128, 130 and 30000, the values the tests assert.
    ''' </summary>
    Private Sub MakeSecurity(sSymbol As String, sName As String, dBase As Double)
        Dim w As New METALIBLib.MLWriter
        w.CreateDirectoryEx(msData, False)
        w.AppendSecurity(sSymbol, sName, METALIBLib.PERIODICITY.PERIOD_DAILY)
        Dim d As Date = #1/1/2024#
        For i As Integer = 1 To 30
            ' Weekends are skipped before each bar is written: 1 January 2024 is a Monday, so the
            ' 30th weekday is Friday 9 February.
            While d.DayOfWeek = DayOfWeek.Saturday OrElse d.DayOfWeek = DayOfWeek.Sunday
                d = d.AddDays(1)
            End While
            ' The date goes in as the integer yyyyMMdd, for example 20240101; the time argument is
            ' 0 for a daily bar.
            w.AppendDataRec(CInt(Format(d, "yyyyMMdd")), 0, dBase + i - 1, dBase + i + 1, dBase + i - 2, dBase + i, 1000 * i, 0)
            d = d.AddDays(1)
        Next
        w.CloseSecurity()
        w.CloseDirectory()
    End Sub

    ''' <summary>
    ''' Calls a Friend method of General by name and fills each argument the caller leaves out with
    ''' the parameter's declared default. For example, General("OpenChart", msData, "ACC") passes
    ''' two values and uses the defaults for the rest. The name must match exactly one method.
    ''' </summary>
    Private Shared Function General(sName As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = mGeneral.GetMethod(sName, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static)
        Dim all(m.GetParameters().Length - 1) As Object
        For i As Integer = 0 To all.Length - 1
            all(i) = If(i < args.Length, args(i), m.GetParameters()(i).DefaultValue)
        Next
        Return m.Invoke(Nothing, all)
    End Function

    ''' <summary>
    ''' DoEvents lets the newly opened chart become the main window's active MDI child before it is
    ''' read back.
    ''' </summary>
    Private Function OpenChart(sSymbol As String) As IxneRen.frmChart
        General("OpenChart", msData, sSymbol)
        Application.DoEvents()
        Return CType(mfrmMain.ActiveMdiChild, IxneRen.frmChart)
    End Function

    ' A member of a form, Friend ones too (a WithEvents control is a property).
    Private Shared Function Field(o As Object, sName As String) As Object
        Dim flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim p As PropertyInfo = o.GetType().GetProperty(sName, flags)
        ' Properties are tried first, so a WithEvents control is returned through its property;
        ' otherwise the instance field of that name is read.
        Return If(p IsNot Nothing, p.GetValue(o), o.GetType().GetField(sName, flags).GetValue(o))
    End Function

    Private Shared Sub Click(o As Object, sName As String)
        ' The call is late-bound, so the same helper clicks a Button or a ToolStripItem, since
        ' both have PerformClick.
        CallByName(Field(o, sName), "PerformClick", CallType.Method)
    End Sub

    ' Runs a job; each modal dialog it shows is handed to answer (an input box gets its text typed and OK).
    Private Shared Sub WithDialogs(job As Action, answer As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing inside the modal
        ' message loop that job() runs. It checks the open forms every 100 ms.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     ' Only a visible modal form that is still unanswered is
                                     ' handled, so a dialog already given a DialogResult is not
                                     ' answered twice.
                                     If Not (frm.Modal AndAlso frm.Visible AndAlso frm.DialogResult = DialogResult.None) Then Continue For
                                     ' A message box is read in the tests' output and closed.
                                     Dim fMsg As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                     ' A form with the private field msgbox_text is treated as a
                                     ' message box: its text goes to Console, where the comment
                                     ' test captures it. Every other dialog goes to answer, which
                                     ' callers pass as Nothing when they expect message boxes
                                     ' only.
                                     If fMsg IsNot Nothing Then Console.WriteLine(fMsg.GetValue(frm)) : frm.DialogResult = DialogResult.OK Else answer(frm)
                                 Next
                             End Sub
        tmr.Start()
        job()
        ' Disposing the timer after job returns stops it from answering dialogs shown by later
        ' steps.
        tmr.Dispose()
    End Sub

    Private Shared Sub Type(frm As Form, sText As String)
        ' Only the form's direct child controls are searched, and the first TextBox among them
        ' gets the text.
        frm.Controls.OfType(Of TextBox)().First().Text = sText
        frm.DialogResult = DialogResult.OK
    End Sub

    Private Shared Function Areas(frm As IxneRen.frmChart) As String
        ' Areas are listed in the chart's order, joined by ";", with each area's formulas joined
        ' by "#".
        Return String.Join(";", frm.chart.Chart.Areas.Cast(Of FormulaArea).Select(Function(a) a.FormulaToString("#"c)))
    End Function

    Private Shared Function Last(frm As IxneRen.frmChart, sArea As String, nData As Integer) As Double
        ' nData indexes the formulas of the named area, and the last value of that formula is
        ' rounded to two places. On FML.MAIN, index 1 is EMA(5) and later indexes are formulas
        ' added afterwards.
        Return Math.Round(frm.chart.Chart(sArea).FormulaDataArray(nData).LASTDATA, 2)
    End Function

    Private Function Rows(sSQL As String) As String
        ' Rows are joined by "|" and the columns of each row by ",", for example "ACC,ACC
        ' LTD,<folder>".
        Return String.Join("|", BELRATO.OLEDBLibrary.GetDataTable(sSQL, "T", msConStr).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    <Fact>
    Public Sub ChartOpensWithItsLastCloseChangesPeriodicityAndStepsToTheNextSecurity()
        Dim frm As IxneRen.frmChart = OpenChart("ACC")

        ' The bracket shows the change from the previous close: 130 - 129 = 1.00.
        Assert.Equal("ACC - ACC LTD - Close: 130.00 [1.00] - Date: 09.02.2024", frm.Text)
        ' EMA(5) of closes rising by 1 a day lags the last close by 2.
        Assert.Equal(128.0, Last(frm, "FML.MAIN", 1))

        ' ACC's price file rewritten from outside in two pieces half a second apart, its last close now 131: the chart's
        ' watcher reads the cut-off file in between, and the title shows the new close after the second piece.
        Dim abData() As Byte = Text.Encoding.ASCII.GetBytes(File.ReadAllText(msData & "/F1.DAT").Replace(vbTab & "130" & vbTab & "30000", vbTab & "131" & vbTab & "30000"))
        Using fs As New FileStream(msData & "/F1.DAT", FileMode.Create)
            ' Integer division puts the odd byte, if any, in the second write, so the two pieces
            ' together rebuild the whole file.
            fs.Write(abData, 0, abData.Length \ 2)
            fs.Flush()
            Threading.Thread.Sleep(500)
            fs.Write(abData, abData.Length \ 2, abData.Length - abData.Length \ 2)
        End Using
        ' The wait polls for at most ten seconds, and DoEvents lets the window handle its pending
        ' work; on timeout the next assertion fails on the old title.
        Dim dtUntil As Date = Now.AddSeconds(10)
        While Not frm.Text.Contains("131.00") AndAlso Now < dtUntil
            Application.DoEvents()
        End While
        ' The change is now 131 - 129 = 2.00.
        Assert.Equal("ACC - ACC LTD - Close: 131.00 [2.00] - Date: 09.02.2024", frm.Text)

        ' Index 1 is the weekly cycle, as the next assertion checks.
        CType(Field(frm, "cboPeriodicity"), ComboBox).SelectedIndex = 1
        Assert.Equal(DataCycleBase.WEEK, frm.chart.Chart.DataProvider.DataCycle.CycleBase)
        ' The week ending 9 Feb closes at 131 and the previous week ended on 2 Feb (bar 25, close
        ' 125), giving 6.00.
        Assert.Equal("ACC - ACC LTD - Close: 131.00 [6.00] - Date: 09.02.2024", frm.Text)

        ' With two securities in the folder, Next steps from ACC to INFY and then wraps back to
        ' ACC.
        Click(frm, "cmdNext")
        Assert.Equal("INFY", frm.SecuritySymbol)
        Click(frm, "cmdNext")
        Assert.Equal("ACC", frm.SecuritySymbol)

        ' A folder of 15-minute bars (10:00 to 10:45) opens at its own interval.
        Dim w As New METALIBLib.MLWriter
        w.CreateDirectoryEx(msApp & "Data/Intra", False)
        w.AppendSecurity("ACC", "ACC LTD", METALIBLib.PERIODICITY.Intraday)
        For i As Integer = 0 To 3
            ' Times are HHmmss integers: 100000 + i*1500 gives 100000, 101500, 103000 and 104500,
            ' four bars from 10:00 to 10:45.
            w.AppendDataRec(20240305, 100000 + i * 1500, 100 + i, 101 + i, 99 + i, 100 + i, 1000, 0)
        Next
        w.CloseSecurity()
        w.CloseDirectory()
        Dim sIndex As String = msApp & "Data/Intra/METALIB.IDX"
        ' In the tab-separated index, the field after the intraday marker "I" becomes 15 in place
        ' of 0, which is what the periodicity box then shows as "15 Minutes".
        File.WriteAllText(sIndex, File.ReadAllText(sIndex).Replace(vbTab & "I" & vbTab & "0" & vbTab, vbTab & "I" & vbTab & "15" & vbTab))
        General("OpenChart", msApp & "Data/Intra", "ACC")
        Application.DoEvents()
        ' The second chart is now the active child, so its own periodicity box is read.
        Assert.Equal("15 Minutes", CType(Field(mfrmMain.ActiveMdiChild, "cboPeriodicity"), ComboBox).Text)
    End Sub

    <Fact>
    Public Sub IndicatorsGoOnFromTheMenusAndComeOffInTheIndicatorsDialog()
        Dim frm As IxneRen.frmChart = OpenChart("ACC")
        Click(frm, "mnuRestoreDefaultView")

        ' The input box gets the period typed in: 3 gives MA(3) on the price area, and 14 gives
        ' ADX(14) in a new area placed first.
        WithDialogs(Sub() Click(frm, "mnuAddSMA"), Sub(d) Type(d, "3"))
        WithDialogs(Sub() Click(frm, "mnuAddAdx"), Sub(d) Type(d, "14"))
        ' The overlay stays on the price area when an indicator takes an area of its own.
        Assert.Equal("ADX(14);RSI(9,1)#RSI(14,2);MAIN#EMA(5)#MA(3);VOL", Areas(frm))
        ' Each area keeps its height: the price area its six shares, the new area an indicator's one.
        frm.chart.Refresh()
        ' With four areas of 1, 1, 6 and 1 shares (9 in all), each height times 9 divided by the
        ' control's height rounds to its share. For a 900-pixel control, for example, the price
        ' area is about 600 pixels, and 600*9/900 = 6.
        Assert.Equal({1, 1, 6, 1}, frm.chart.Chart.Areas.Cast(Of FormulaArea).Select(Function(a) CInt(a.Rect.Height * 9 / frm.chart.Height)))
        ' MA(3) of the last closes 128, 129 and 130 is 129.
        Assert.Equal(129.0, Last(frm, "FML.MAIN", 2))

        ' The Indicators dialog takes off the indicator chosen in an area, not its neighbour.
        WithDialogs(Sub() Click(frm, "mnuAddEditIndicators"),
                    Sub(d)
                        Dim lstArea As ListBox = CType(Field(d, "lstFormulaArea"), ListBox)
                        ' Area 1 is the RSI area and formula 0 in it is RSI(9,1). Cancel only
                        ' closes the dialog; the deletion stays, as the final assertion shows.
                        lstArea.SelectedIndex = 1
                        CType(Field(d, "lstFormula"), ListBox).SelectedIndex = 0
                        Click(d, "cmdDelete")
                        d.DialogResult = DialogResult.Cancel
                    End Sub)
        Assert.Equal("ADX(14);RSI(14,2);MAIN#EMA(5)#MA(3);VOL", Areas(frm))
    End Sub

    <Fact>
    Public Sub DrawnTrendLineIsSavedInTheLayoutAndComesBackWithTheChart()
        Dim frm As IxneRen.frmChart = OpenChart("ACC")
        frm.chart.Refresh()
        ' OnMouseDown, OnMouseMove and OnMouseUp are protected members of Control, so they are
        ' invoked by reflection to feed the chart a drag without real input.
        Dim onMouse As Func(Of String, Object) = Function(s) GetType(Control).GetMethod(s, BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim main As System.Drawing.Rectangle = frm.chart.Chart("FML.MAIN").Rect
        Dim draw As Action = Sub()
                                 For Each sEvent As String In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
                                     ' The press is at 20 px and the move and release at 120 px,
                                     ' 30 px below the price area's top: a 100-pixel horizontal
                                     ' drag.
                                     Dim x As Integer = main.Left + If(sEvent = "OnMouseDown", 20, 120)
                                     CType(onMouse(sEvent), MethodInfo).Invoke(frm.chart, {New MouseEventArgs(MouseButtons.Left, 1, x, main.Top + 30, 0)})
                                 Next
                             End Sub
        ' The trend-line tool is chosen first; the second drag places the image picked in the
        ' Insert Image dialog.
        frm.Draw_TrendLine()
        draw()
        ' Insert Image lists the program's Images folder, on the path Sub Main makes (a backslash after the folder).
        mMain.GetField("gsINIPath").SetValue(Nothing, AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\")
        WithDialogs(Sub() frm.InsertImage(), Sub(d) CType(Field(d, "ImageCombo1"), ComboBox).SelectedIndex = 0)
        draw()

        ' The layout file sits under PASave in the price folder and is named after the symbol; no
        ' explicit save is made before it is read.
        Dim sLayout As String = msData & "/PASave/ACC.xml"
        Assert.Contains("Easychart.Finance.Objects.LineObject", File.ReadAllText(sLayout))
        Assert.Contains("Easychart.Finance.Objects.ImageObject", File.ReadAllText(sLayout))
        frm.Close()
        frm = OpenChart("ACC")
        frm.chart.Refresh()
        Application.DoEvents()
        ' LoadFile is invoked on the reopened chart once it has been drawn; its object manager
        ' then holds both the line and the image.
        frm.GetType().GetMethod("LoadFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
        Dim manager As Object = Field(frm, "Manager")
        Assert.Equal(2, CType(Field(manager, "Objects"), ICollection).Count)
    End Sub

    <Fact>
    Public Sub CandleIsWrittenToThePriceFolderAndTheStockGoesToFavouritesAndAlerts()
        Dim frm As IxneRen.frmChart = OpenChart("ACC")

        ' The candle under a right click, its close edited.
        frm.GetType().GetField("msRightClickBarDate", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, "09.02.2024")
        WithDialogs(Sub() Click(frm, "mnuAddCandle"),
                    Sub(d)
                        Assert.Equal("129", CType(Field(d, "txtOpen"), Control).Text)
                        CType(Field(d, "txtClose"), Control).Text = "135"
                        Click(d, "cmdOpen")
                    End Sub)
        Dim r As New METALIBLib.MLReader
        r.OpenDirectory(msData)
        r.OpenSecurityBySymbol("ACC")
        r.SeekToDate("20240209")
        ' The open and high are kept and only the close changes to 135, read straight back from
        ' the price file.
        Assert.Equal({129.0, 131.0, 135.0}, {CDbl(r.dSeOpen), CDbl(r.dSeHigh), CDbl(r.dSeClose)})
        r.CloseDirectory()
        ' The main window is enabled again once the candle dialog has closed.
        Assert.True(mfrmMain.Enabled)

        WithDialogs(Sub() Click(frm, "mnuAddToFavourites"),
                    Sub(d)
                        CType(Field(d, "lstFolders"), ListBox).SelectedIndex = 0
                        Click(d, "cmdSave")
                    End Sub)
        ' The favourite's path is msData itself.
        Assert.Equal("ACC,ACC LTD," & msData, Rows("SELECT StockCode, StockName, FilePath FROM Favourites"))

        WithDialogs(Sub() frm.AddAlert(),
                    Sub(d)
                        CType(Field(d, "txtPrice1"), TextBox).Text = "140"
                        Click(d, "cmdSave")
                    End Sub)
        ' Only the start is compared, so the format of the stored price does not matter.
        Assert.StartsWith("ACC,ACC LTD,", Rows("SELECT StockCode, StockName, FilePath, Price1 FROM Alerts"))
    End Sub

    <Fact>
    Public Sub StockDataViewListsTheBarsNewestFirstAndTheYearsHighAndLowGoOnThePriceArea()
        Dim frm As IxneRen.frmChart = OpenChart("ACC")
        Dim sRows As String = Nothing
        WithDialogs(Sub() Click(frm, "mnuViewData"),
                    Sub(d)
                        Dim rows As DataGridViewRowCollection = CType(Field(d, "dgData"), DataGridView).Rows
                        ' Only the first and last grid rows are joined, each row's cells by ",".
                        sRows = String.Join("|", {rows(0), rows(rows.Count - 1)}.Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
                        d.DialogResult = DialogResult.Cancel
                    End Sub)
        ' Every bar, the oldest one last.
        Assert.Equal("09.02.2024,129,131,128,130,30000,0|01.01.2024,100,102,99,101,1000,0", sRows)

        ' The highest and the lowest close of the bars there are (up to 200).
        Click(frm, "mnu52wHigh")
        Click(frm, "mnu52WLow")
        ' Closes run from 101 (bar 1) to 130 (bar 30). The high and low lines follow EMA(5) on the
        ' main area, at indexes 2 and 3.
        Assert.Equal({130.0, 101.0}, {Last(frm, "FML.MAIN", 2), Last(frm, "FML.MAIN", 3)})
    End Sub

    <Fact>
    Public Sub RepairSortsTheRecordsAndTheFirstDateAndClosesTheChart()
        Dim w As New METALIBLib.MLWriter
        w.OpenDirectory(msData)
        w.OpenSecurityBySymbol("INFY")
        ' The 29 Dec 2023 record is appended after the 9 Feb bar, so INFY's records are out of
        ' date order until the repair.
        w.AppendDataRec(20231229, 0, 199, 201, 198, 200, 500, 0)
        w.CloseSecurity()
        w.CloseDirectory()
        Dim frm As IxneRen.frmChart = OpenChart("INFY")

        ' No answer is passed: only message boxes are expected.
        WithDialogs(Sub() Click(frm, "mnuRepairChartData"), Nothing)
        Dim r As New METALIBLib.MLReader
        r.OpenDirectory(msData)
        r.OpenSecurityBySymbol("INFY")
        r.ReadDay()
        ' After the repair, the first date and the first record read are both the earliest bar,
        ' 20231229.
        Assert.Equal({20231229, 20231229}, {r.iMaFirstDate, r.iSeDate})
        r.CloseDirectory()
        ' The repair leaves the chart window disposed.
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub StockCommentIsShownForItsStockOnly()
        ' SecurityFilename 'NSE' is the last folder of msData, the folder the chart opens from.
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO StockComment (StockCode, SecurityFilename, Comment) VALUES ('ACC', 'NSE', 'Results on Monday')", Nothing, msConStr)
        Dim frm As IxneRen.frmChart = OpenChart("ACC")
        Dim tbbComment As ToolStripItem = CType(Field(mfrmMain, "tbbComment"), ToolStripItem)
        Assert.True(tbbComment.Enabled)

        ' Console is redirected so the message box text that WithDialogs prints can be checked,
        ' then restored.
        Dim outBefore As TextWriter = Console.Out, sShown As New StringWriter
        Console.SetOut(sShown)
        WithDialogs(Sub() Click(mfrmMain, "tbbComment"), Nothing)
        Console.SetOut(outBefore)
        Assert.Contains("Results on Monday", sShown.ToString())

        Click(frm, "cmdNext")
        ' INFY has no comment row, so the button turns off when the chart moves to it.
        Assert.False(tbbComment.Enabled)
    End Sub

    <Fact>
    Public Sub RecommendationIsStoredWithTheChartsCloseAndLastDate()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "reco.mdb"), msApp & "reco.mdb")
        ' The connection string is reused with only the database file changed.
        Dim sRecoConStr As String = msConStr.Replace("pa.pad", "reco.mdb")
        mMain.GetField("gsRecoConstr").SetValue(Nothing, sRecoConStr)
        mMain.GetField("gbAdminMode").SetValue(Nothing, True)
        Dim frm As IxneRen.frmChart = OpenChart("ACC")

        WithDialogs(Sub() Click(frm, "mnuReco"),
                    Sub(d)
                        CType(Field(d, "txtRecoStopLoss"), Control).Text = "120"
                        CType(Field(d, "txtRecoTarget"), Control).Text = "150"
                        CType(Field(d, "cboView"), ComboBox).SelectedValue = "B"
                        CType(Field(d, "cboTimeFrame"), ComboBox).SelectedValue = "DR"
                        CType(Field(d, "txtLotSize"), Control).Text = "50"
                        Click(d, "cmdSave")
                    End Sub)
        Dim row As DataRow = BELRATO.OLEDBLibrary.GetDataTable("SELECT * FROM Reco", "T", sRecoConStr).Rows(0)
        ' CMP and RecoPrice are both ACC's last close, 130.
        Assert.Equal("ACC,ACC LTD,130,130,120,150,B,DR,50", String.Join(",", {"StockCode", "StockName", "CMP", "RecoPrice", "RecoStopLoss", "RecoTarget", "RecoView", "TimeFrame", "LotSize"}.Select(Function(c) row(c))))
        ' The CMP date is the last bar's date.
        Assert.Equal(#2/9/2024#, CDate(row("CMPDate")))
    End Sub

    <Fact>
    Public Sub PracticalSheetComputesTheStopLossAndRiskRewardAndExportsTheStoredSheetToExcel()
        Dim frm As IxneRen.frmChart = OpenChart("ACC")
        WithDialogs(Sub() Click(frm, "mnuPSNew"),
                    Sub(d)
                        CType(Field(d, "cboPricePattern"), ComboBox).SelectedIndex = 2
                        CType(Field(d, "txtTarget"), Control).Text = "135"
                        CType(Field(d, "cboVerdict"), ComboBox).SelectedIndex = 2
                        Click(d, "cmdSave")
                    End Sub)

        ' The export runs after the dialog's turn of the timer, as its message (the workbook not opened here) is a dialog too.
        WithDialogs(Sub() Click(frm, "mnuPSView"),
                    Sub(d)
                        ' The dialog stays open while the export runs, so later ticks find it
                        ' again; the Tag makes them skip it. BeginInvoke delays the export click
                        ' until this tick has finished.
                        If d.Tag IsNot Nothing Then Return
                        d.Tag = "export"
                        CType(Field(d, "lvResult"), ListView).Items(0).Selected = True
                        d.BeginInvoke(Sub()
                                          Click(d, "cmdExport")
                                          d.DialogResult = DialogResult.Cancel
                                      End Sub)
                    End Sub)
        ' A Buy candle: the stop loss is 0.2% under the candle's middle (129.50) rounded down, risk 0.76 for a reward of 5.
        Using xls As New OfficeOpenXml.ExcelPackage(New FileInfo(Directory.GetFiles(msApp, "PracticalSheet*.xlsx").Single()))
            Dim sheet As OfficeOpenXml.ExcelWorksheet = xls.Workbook.Worksheets(1)
            ' The middle is (131 + 128) / 2 = 129.50, and 0.2% below it is 129.241, shown as
            ' 129.24. The risk is 130 - 129.24 = 0.76 and the reward 135 - 130 = 5. Since 5 / 0.76
            ' is about 6.6, the ratio reads 1:7.
            Assert.Equal("09.02.2024,ACC,Daily,130.00,Buy,Double Bottom,129.50,Buy,129.24,135,0.76,5.00,1:7",
                         String.Join(",", {1, 2, 3, 4, 5, 8, 13, 19, 21, 22, 24, 25, 26}.Select(Function(c) sheet.Cells(2, c).Value)))
        End Using
    End Sub
End Class
