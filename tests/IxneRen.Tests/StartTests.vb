' The main program's start on a fresh pa.pad: what Sub Main does to the database before its key-code check (the table
' upgrades, the OBOS/STOC/PracticalSheet tables, the built-in scanners) and, from just behind the check, CreateIDPortfolio.
' Module Main is Friend, so its globals and routines are reached by reflection.
Public Class StartTests
    Implements IDisposable

    Private ReadOnly msApp As String
    Private ReadOnly msConStr As String
    ''' <summary>
    ''' The program's Main module is looked up by name in its assembly because it is Friend and
    ''' cannot be named from the test project; every global and routine below goes through this
    ''' type.
    ''' </summary>
    Private Shared ReadOnly mMain As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.Main")

    Public Sub New()
        ' xUnit builds a new instance for each test, so each test gets its own random temp folder
        ' and its own copy of pa.pad; the trailing "/" lets file names be appended directly.
        msApp = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(msApp)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pa.pad"), msApp & "pa.pad")
        msConStr = JetConStr(msApp & "pa.pad")
        ' Main's globals are pointed at the copy before any routine runs, so the program reads and
        ' writes this folder and never the shipped database.
        mMain.GetField("gsINIPath").SetValue(Nothing, msApp)
        mMain.GetField("gsConStr").SetValue(Nothing, msConStr)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete also removes whatever the start work left beside pa.pad.
        Directory.Delete(msApp, True)
    End Sub

    ''' <summary>
    ''' The argument array is returned because Invoke writes ByRef results back into it;
    ''' Run("AddNewField", ...)(3) reads the fourth argument after the call.
    ''' </summary>
    Private Shared Function Run(sName As String, ParamArray args() As Object) As Object()
        ' Both Public and NonPublic are searched, so Friend or Private routines of the module are
        ' found as well.
        mMain.GetMethod(sName, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, args)
        Return args
    End Function

    ' Sub Main's work on pa.pad before the check, in its order (gbAdminMode stands for fendadexac.txt).
    Private Shared Sub StartWork(bAdmin As Boolean)
        ' The flag is set before any step because it decides below which tables and scanners are
        ' added.
        mMain.GetField("gbAdminMode").SetValue(Nothing, bAdmin)
        Run("AddNewField", "Periodicity", "StopLossTarget", "int", False)
        Run("AddNewField", "StocksYN", "MarketAction", "int", False)
        For Each sField As String In {"TotalInvestment", "ProfileTimeFrame", "TotalStocks", "ProfitBooking1", "ProfitBooking2"}
            Run("AddNewField", sField, "TPMSMaster", "int", False)
        Next
        ' StopLossTarget is emptied only when that fourth argument comes back True from the
        ' PortfolioID call.
        If CBool(Run("AddNewField", "PortfolioID", "StopLossTarget", "int", False)(3)) Then
            ' StartWork is Shared and has no msConStr, so it reads back the connection string the
            ' constructor stored in gsConStr.
            BELRATO.OLEDBLibrary.FireSQL("DELETE FROM StopLossTarget", , CStr(mMain.GetField("gsConStr").GetValue(Nothing)))
        End If
        Run("AddNewField", "TimeTargetDays", "StopLossTarget", "int", False)
        ' OBOS and STOC are created only in admin mode; each test asserts one side of this branch.
        If bAdmin Then
            Run("AddOBOSTable")
            Run("AddStochasticsTable")
        End If
        Run("AddPracticalSheetTable")
        For Each sName As String In {"AddTejiMandiEODScanner_ShortTerm", "AddEODSCanner_Stocastics", "AddEODSCanner_MACD", "AddEODSCanner_EMACROSS", "AddEODSCanner_OpenInterestChange",
                                     "AddEODSCanner_52W_HL", "AddPerformanceEODScanner_ShortTerm", "AddpriceVolMonthly", "AddVolumeBreakScanner"}
            ' Outside admin mode, OI Change and Volume Breakout are skipped, which is why the
            ' first test's expected list lacks both.
            If bAdmin OrElse Not (sName = "AddEODSCanner_OpenInterestChange" OrElse sName = "AddVolumeBreakScanner") Then Run(sName)
        Next
    End Sub

    Private Function Table(sSQL As String) As DataTable
        Return BELRATO.OLEDBLibrary.GetDataTable(sSQL, "T", msConStr)
    End Function

    Private Function Tables() As List(Of String)
        Return Table("SELECT name FROM sqlite_master WHERE type = 'table'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
    End Function

    Private Function Scanners() As String
        ' Each entry is ScannerName=ScannerFormulaName@Ordering. The second sort key fixes ties:
        ' OI Change and Overbought stocks both have Ordering 100, so OICHG5DAYS comes before
        ' Overbought.
        Return String.Join(";", Table("SELECT ScannerName, ScannerFormulaName, Ordering FROM Scanner ORDER BY Ordering, ScannerFormulaName").Rows.Cast(Of DataRow).
                           Select(Function(r) r(0) & "=" & r(1) & "@" & r(2)))
    End Function

    <Fact>
    Public Sub StartUpgradesTablesAddsScannersAndTodaysIntradayPortfolio()
        ' pa.pad as an older version had it: StopLossTarget without its later fields, holding a row.
        BELRATO.OLEDBLibrary.FireSQL("DROP TABLE StopLossTarget", , msConStr)
        ' StopLossTarget is rebuilt with only two columns and one row, so the upgrades have fields
        ' to add and a row to clear.
        BELRATO.OLEDBLibrary.FireSQL("CREATE TABLE StopLossTarget (StockCode varchar(100), StopLoss double)", , msConStr)
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO StopLossTarget (StockCode, StopLoss) VALUES ('ACC', 10)", , msConStr)
        ' An empty intraday portfolio of another day goes; one holding a transaction stays.
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO TPMSMaster (PortfolioID, PortfolioName, Intraday) VALUES (4, '01.01.2020', 1)", , msConStr)
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO TPMSMaster (PortfolioID, PortfolioName, Intraday) VALUES (5, '02.01.2020', 1)", , msConStr)
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO TPMSDetail (SerID, PortfolioID, Symbol) VALUES (1, 5, 'ACC')", , msConStr)

        ' A second start finds everything in place and adds nothing twice.
        For i As Integer = 1 To 2
            ' Running the start twice checks that the second pass finds every field, table,
            ' scanner and today's portfolio already present.
            StartWork(False)
            Run("CreateIDPortfolio")
        Next

        Dim cols As DataColumnCollection = Table("SELECT * FROM StopLossTarget").Columns
        Assert.True(cols.Contains("Periodicity") AndAlso cols.Contains("PortfolioID") AndAlso cols.Contains("TimeTargetDays"))
        ' The ACC row is expected to be gone after the PortfolioID field is added.
        Assert.Equal(0, Table("SELECT * FROM StopLossTarget").Rows.Count)
        Assert.Contains("PracticalSheet", Tables())
        Assert.DoesNotContain("OBOS", Tables())
        Assert.DoesNotContain("STOC", Tables())
        Assert.Equal("PT Trader (Bullish)=TMBullish@80;PT Trader (Bearish)=TMBearish@81;Performance Query=@PERF@@90;Overbought stocks=Overbought@100;Oversold stocks=Oversold@101;MACD Positive Cross=MACDPOS@110;MACD Negative Cross=MACDNEG@111;" &
                     "52 Week High=WH52@114;52 Week Low=WL52@115;Turnaround Stocks=Scanner.PSSM@1000", Scanners())
        Assert.Equal(10, Table("SELECT * FROM ScannerParams").Rows.Count)

        Dim sToday As String = Format(Now, "dd.MM.yyyy")
        ' Only portfolio 5 and today's portfolio remain, ordered by ID; a single today row shows
        ' the second start did not add another.
        Assert.Equal("02.01.2020;" & sToday, String.Join(";", Table("SELECT PortfolioName FROM TPMSMaster WHERE Intraday = 1 ORDER BY PortfolioID").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        ' The new portfolio takes ID 6, one above the highest inserted ID of 5.
        Assert.Equal("6", mMain.GetField("gsTodaysPortfolioID").GetValue(Nothing))
        Assert.NotNull(mMain.GetField("gfrmPM").GetValue(Nothing))
    End Sub

    <Fact>
    Public Sub AdminModeStartAddsMonitorTablesAndItsScanners()
        StartWork(True)

        Assert.Contains("OBOS", Tables())
        Assert.Contains("STOC", Tables())
        ' In admin mode, Volume Breakout at 71 comes first, and OI Change and the two crossover
        ' scanners join the list.
        Assert.Equal("Volume Breakout=@@VOLBRK@@@71;PT Trader (Bullish)=TMBullish@80;PT Trader (Bearish)=TMBearish@81;Performance Query=@PERF@@90;OI Change=OICHG5DAYS@100;Overbought stocks=Overbought@100;Oversold stocks=Oversold@101;" &
                     "MACD Positive Cross=MACDPOS@110;MACD Negative Cross=MACDNEG@111;Positive Crossover=POSCROSS@112;Negative Crossover=NEGCROSS@113;" &
                     "52 Week High=WH52@114;52 Week Low=WL52@115;Turnaround Stocks=Scanner.PSSM@1000", Scanners())
    End Sub
End Class
