Imports System.Data.OleDb
Imports Easychart.Finance.DataProvider
Imports System.IO
Imports BELRATO

''' <summary>
''' Startup and maintenance module for a desktop charting and trading application that keeps its
''' data in local Jet databases. Main builds the connection strings from the startup folder and sets
''' the admin and simulation flags. It then upgrades tables and seeds the built-in scanner rows,
''' runs first-time registration and the periodic online subscription checks, creates today's
''' intraday portfolio, and finally shows the main form modally until the user closes it. The public
''' fields are shared state for the rest of the program, so gsINIPath and the connection strings
''' must be set before any helper here runs. Most schema helpers probe with SELECT TOP 1 and create
''' or alter only when that read throws. The licence helpers call web endpoints and treat a
''' plain-text body of exactly "OK" as valid.
''' </summary>
Module Main
    'GLOBALS
    'database constr
    Public gsConStr As String
    ''' <summary>
    ''' Startup folder, always ending in a backslash after Main runs. It is prefixed to the database
    ''' files (pa.pad, id.mdb, reco.mdb, PivotPoint.mdb) and to the marker files that Main and
    ''' compactDB look for, so a missing separator would produce wrong file names.
    ''' </summary>
    Public gsINIPath As String
    ''' <summary>
    ''' Connection string for reco.mdb in the startup folder, with a database password, assigned
    ''' once in Main.
    ''' </summary>
    Public gsRecoConstr As String
    ''' <summary>
    ''' Connection string for PivotPoint.mdb, which has no password part. AddNewFieldPP runs its
    ''' probe and ALTER against this database instead of gsConStr.
    ''' </summary>
    Public gsPPConstr As String
    ''' <summary>
    ''' Connection string for id.mdb. AddNewFieldID and ModifyRTDataTable use it for the RTData tick
    ''' table, so intraday schema changes go here and not into pa.pad.
    ''' </summary>
    Public gsIDConStr As String
    ''' <summary>
    ''' Server-style connection string with a data source, catalog and login. Main assigns it
    ''' unconditionally at startup, before any check.
    ''' </summary>
    Public gsPTNewServercon As String

    ''' <summary>
    ''' Main form instance for the whole run. Main creates it after the splash closes, shows it
    ''' modally and sets it back to Nothing when the dialog returns.
    ''' </summary>
    Public gfrmMain As frmMain
    Public gcolStocks As Collection
    Public gsMainPath As String
    Public gsIntraday As String
	''' <summary>
	''' True only when Main finds the AdminMode setting equal to "1". In admin mode the key-code
	''' comparison is skipped, most online validators return True without a request, extra tables
	''' and scanners are created, and RTData history is not trimmed.
	''' </summary>
	Public gbAdminMode As Boolean = False
	''' <summary>
	''' Overwritten in Main with Val of the Licence setting. Val turns a non-numeric value into 0,
	''' so for example "abc" gives 0 and "2" gives 2.
	''' </summary>
	Public gnLicence As Integer = 1 'EOD licence
	''' <summary>
	''' Today's date in dd.MM.yyyy form; for example the fifth of March becomes "05.03." followed by
	''' the four-digit year. CreateIDPortfolio uses it as the lookup key for the intraday portfolio,
	''' so a different format would create a second portfolio for the same day.
	''' </summary>
	Public gsTodaysPortfolioName As String
	''' <summary>
	''' Identifier of today's intraday portfolio, filled by CreateIDPortfolio from an existing or
	''' newly inserted record. The portfolio master form is opened with this value preselected.
	''' </summary>
	Public gsTodaysPortfolioID As String
    Public PASSKEY As String = "wai" 'this is the start up key
    Public PASSKEY_OFF As String = "nowai" 'this is the start up key for offline mode
    Public gfrmPM As frmPortfolioMaster
    Public gfrmPA As frmPrecisionAssist
    Public gfrmISP As frmIDSTockPicker

    ''' <summary>
    ''' Created in Main only after CreateIDPortfolio. Main calls ReadProfile on it, and its
    ''' gMaxInvestmentPerStock value is then copied into the QTY_MAXLOSS setting.
    ''' </summary>
    Public gobjIntradayRiskProfile As CIntradayRiskProfile
	Public bt As System.Threading.Thread

	''' <summary>
	''' Set to True only when a file named "simulation" exists in the startup folder and the user
	''' answers Yes to the prompt. Without that file the prompt never appears and the flag stays
	''' False.
	''' </summary>
	Public gbSimulationMode As Boolean = False


	''' <summary>
	''' Long explanation built at the start of Main. It is shown just before the program ends when a
	''' subscription check gets an answer other than "OK". When the check itself throws, the
	''' validator has already shown its own error and the program ends without this text.
	''' </summary>
	Public sExpMsg As String
	''' <summary>
	''' Ensures the PracticalSheet table exists in pa.pad. If the one-row probe opens, the reader is
	''' closed at once and nothing else happens. If the probe throws for any reason, the CREATE
	''' TABLE is sent, so an unrelated failure such as a locked file also leads to a create attempt.
	''' </summary>
	Public Sub AddPracticalSheetTable()
		Dim sb As String
		Dim rs As OleDbDataReader

		Try
			Cursor.Current = Cursors.WaitCursor
			' The probe only needs the read to succeed or fail; closing the reader right away
			' releases it before any later statement runs against the same file.
			rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 * FROM PracticalSheet", gsConStr)
			rs.Close()
		Catch ex As Exception
			' Signal and verdict columns are free text up to 255 characters. Only CurClose,
			' StopLoss and Target are stored as double, so code reading the other columns must
			' parse any numbers itself.
			sb = "CREATE TABLE PracticalSheet (" & _
			"AnalysisDate varchar(10), " & _
			"StockCode varchar(10), " & _
			"SecurityName varchar(20), " & _
			"SecurityFilename varchar(255), " & _
			"CurClose double, " & _
            "CandleBS varchar(255), " & _
            "VolumeBS varchar(255), " & _
            "MAVS varchar(255), " & _
            "CandlePattern varchar(255), " & _
            "PricePattern varchar(255), " & _
            "StocBS varchar(255), " & _
            "RsiBS varchar(255), " & _
			"MacdBS varchar(255), " & _
			"SupportPrice varchar(255), " & _
            "ResistancePrice varchar(255), " & _
            "Verdict varchar(255), " & _
            "StopLoss double, " & _
            "Target double, " & _
            "RR varchar(255), " & _
            "TimeTarget varchar(255)" & _
			")"
			' The result of FireSQL is not inspected here. If the CREATE does not succeed, the
			' table is still absent and the probe fails again on the next start, which repeats the
			' attempt.
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		End Try
		' Placed after End Try, so the default cursor comes back on both the existing-table path
		' and the create path.
		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' Creates the OBOS table when the probe fails, then always removes rows from earlier days. The
	''' purge runs even when the table already existed, so the table holds at most today's checks
	''' after this call.
	''' </summary>
	Public Sub AddOBOSTable()
		Dim sb As String
		Dim rs As OleDbDataReader

		Try
			Cursor.Current = Cursors.WaitCursor
			rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 * FROM OBOS", gsConStr)
			rs.Close()
		Catch ex As Exception
			sb = "CREATE TABLE OBOS (" & _
			"CheckDateTime DateTime, " & _
			"DisplayTime varchar(10), " & _
			"StockCode varchar(10), " & _
			"SecurityName varchar(20), " & _
			"SecurityFilename varchar(255), " & _
			"CurClose double, " & _
			"PrevClose double, " & _
			"Volume double, " & _
			"Gain varchar(1), " & _
			"StocksYN int" & _
			")"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		End Try
		Cursor.Current = Cursors.Default

		Try
			' DateValue drops the time part before comparing. A row stamped yesterday at 15:30
			' reduces to yesterday's date and is deleted, while one stamped today at 09:15 reduces
			' to today and is kept.
			sb = "Delete from OBOS where Datevalue(CheckDateTime) < Datevalue(now())"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Same column layout and same daily purge as AddOBOSTable, but for the STOC table. Any change
	''' to one layout has to be made to the other by hand.
	''' </summary>
	Public Sub AddStochasticsTable()
		Dim sb As String
		Dim rs As OleDbDataReader

		Try
			Cursor.Current = Cursors.WaitCursor
			rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 * FROM STOC", gsConStr)
			rs.Close()
		Catch ex As Exception
			sb = "CREATE TABLE STOC (" & _
			"CheckDateTime DateTime, " & _
			"DisplayTime varchar(10), " & _
			"StockCode varchar(10), " & _
			"SecurityName varchar(20), " & _
			"SecurityFilename varchar(255), " & _
			"CurClose double, " & _
			"PrevClose double, " & _
			"Volume double, " & _
			"Gain varchar(1), " & _
			"StocksYN int" & _
			")"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		End Try
		Cursor.Current = Cursors.Default

		Try
			sb = "Delete from STOC where Datevalue(CheckDateTime) < Datevalue(now())"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Creates the master table of custom trading systems, one row per TSID. ShowArrows and
	''' Protected are smallint flags, and TSBDetail rows link back to this table through TSID.
	''' </summary>
	Public Sub AddCustomTradingSystemTable()
		Dim sb As String
		Dim rs As OleDbDataReader

		Try
			Cursor.Current = Cursors.WaitCursor
			rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 * FROM TSBMaster", gsConStr)
			rs.Close()
		Catch ex As Exception
			sb = "CREATE TABLE TSBMaster (" & _
			"TSID int, " & _
			"TSName varchar(50), " & _
			"TSDescription varchar(255), " & _
			"ShowArrows smallint, " & _
			"Protected smallint" & _
			")"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		End Try
		Cursor.Current = Cursors.Default
	End Sub
	''' <summary>
	''' Seeds trading system 1001 with one TSBMaster row and one matching TSBDetail row. Each
	''' BuildSQLForInsert call takes sFields and sValues by reference and appends to them. The
	''' finished statement is "INSERT INTO table", then sFields, then "VALUES", then sValues, so
	''' those two strings carry the whole column and value lists. Text values go through
	''' EncloseStrInQuotes, and numbers are passed bare.
	''' </summary>
	Public Sub AddDefaultTradingSystems()
		Dim sSQL As String
		Dim sFields As String = ""
		Dim sValues As String = ""

		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "TSID", "1001")
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "TSName", BELRATO.DataLibrary.EncloseStrInQuotes("PT Trader"))
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "TSDescription", BELRATO.DataLibrary.EncloseStrInQuotes("PT Trader system for automatic buy/sell signals on liquid stocks or index"))
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ShowArrows", "0")
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Protected", "1")

		' Runs against TSBMaster, so TSBMaster has to exist before this call; nothing here creates
		' it.
		sSQL = "INSERT INTO TSBMaster " & sFields & " VALUES " & sValues
		OLEDBLibrary.FireSQL(sSQL, , gsConStr)

		' Both accumulators are cleared before the detail row; otherwise the detail INSERT would
		' still hold the master columns and values.
		sFields = ""
		sValues = ""
		' Stores the numeric codes for each side's left operand, condition and right operand as
		' given: name code 3 with parameter "3" against name code 3 with parameter "13". Buy uses
		' condition 0 and sell uses condition 1. The parameters are quoted because the columns are
		' varchar(20).
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "TSID", "1001")
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "BuyColor", BELRATO.DataLibrary.EncloseStrInQuotes("GREEN"))
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "SellColor", BELRATO.DataLibrary.EncloseStrInQuotes("RED"))
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "BuyLeftParamName", "3")
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "BuyLeftParam1", BELRATO.DataLibrary.EncloseStrInQuotes("3"))
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "BuyCondition", "0")
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "BuyRightParamName", "3")
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "BuyRightParam1", BELRATO.DataLibrary.EncloseStrInQuotes("13"))
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "SellLeftParamName", "3")
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "SellLeftParam1", BELRATO.DataLibrary.EncloseStrInQuotes("3"))
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "SellCondition", "1")
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "SellRightParamName", "3")
		BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "SellRightParam1", BELRATO.DataLibrary.EncloseStrInQuotes("13"))

		' This insert needs TSBDetail to exist. AddCustomTradingSystemDetailsTable calls this
		' method only right after sending the CREATE for that table.
		sSQL = "INSERT INTO TSBDetail " & sFields & " VALUES " & sValues
		OLEDBLibrary.FireSQL(sSQL, , gsConStr)
	End Sub
    ''' <summary>
    ''' Creates TSBDetail and seeds the default system only on the path where the probe failed. On
    ''' later starts the probe succeeds and the default rows are not inserted a second time.
    ''' </summary>
    Public Sub AddCustomTradingSystemDetailsTable()
        Dim sb As String
        Dim rs As OleDbDataReader

        Try
            Cursor.Current = Cursors.WaitCursor
            rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 * FROM TSBDetail", gsConStr)
            rs.Close()
        Catch ex As Exception
            ' Each of the buy and sell sides has a left operand (a smallint name code plus seven
            ' text parameter slots), a smallint condition, and a right operand with the same
            ' shape. The lone space fragment in the concatenation only adds whitespace to the DDL.
            sb = "CREATE TABLE TSBDetail (" &
            "TSID int, " &
            "BuyColor varchar(20), " &
            "SellColor varchar(20), " &
             " " &
            "BuyLeftParamName smallint, " &
            "BuyLeftParam1 varchar(20), " &
            "BuyLeftParam2 varchar(20), " &
            "BuyLeftParam3 varchar(20), " &
            "BuyLeftParam4 varchar(20), " &
            "BuyLeftParam5 varchar(20), " &
            "BuyLeftParam6 varchar(20), " &
            "BuyLeftParam7 varchar(20), " &
            "BuyCondition smallint, " &
            "BuyRightParamName smallint, " &
            "BuyRightParam1 varchar(20), " &
            "BuyRightParam2 varchar(20), " &
            "BuyRightParam3 varchar(20), " &
            "BuyRightParam4 varchar(20), " &
            "BuyRightParam5 varchar(20), " &
            "BuyRightParam6 varchar(20), " &
            "BuyRightParam7 varchar(20), " &
            "SellLeftParamName smallint, " &
            "SellLeftParam1 varchar(20), " &
            "SellLeftParam2 varchar(20), " &
            "SellLeftParam3 varchar(20), " &
            "SellLeftParam4 varchar(20), " &
            "SellLeftParam5 varchar(20), " &
            "SellLeftParam6 varchar(20), " &
            "SellLeftParam7 varchar(20), " &
            "SellCondition smallint, " &
            "SellRightParamName smallint, " &
            "SellRightParam1 varchar(20), " &
            "SellRightParam2 varchar(20), " &
            "SellRightParam3 varchar(20), " &
            "SellRightParam4 varchar(20), " &
            "SellRightParam5 varchar(20), " &
            "SellRightParam6 varchar(20), " &
            "SellRightParam7 varchar(20) " &
            ") "
            OLEDBLibrary.FireSQL(sb, , gsConStr)
            ' Seeding happens inside the Catch, right after the CREATE. If the CREATE fails, the
            ' inserts still run, and their result is not inspected.
            AddDefaultTradingSystems()
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Creates StopLossTarget with the stock identity and the two price levels. Main later adds
    ''' Periodicity, PortfolioID and TimeTargetDays through AddNewField, so the full column set
    ''' comes from both places.
    ''' </summary>
    Public Sub AddStopLossTargetTable()
		Dim sb As String
		Dim rs As OleDbDataReader

		Try
			Cursor.Current = Cursors.WaitCursor
			rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 * FROM StopLossTarget", gsConStr)
			rs.Close()
		Catch ex As Exception
			sb = "CREATE TABLE StopLossTarget (" & _
			"StockCode varchar(20), " & _
			"SecurityName varchar(20), " & _
			"SecurityFilename varchar(255), " & _
			"StopLoss double, " & _
			"Target double" & _
			")"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		End Try
		Cursor.Current = Cursors.Default
	End Sub
	''' <summary>
	''' Adds the WatchList column to IntraQuote with no probe first. Any exception, such as the
	''' column already existing, is discarded; the FireSQL return value is not inspected either.
	''' </summary>
	Public Sub UpdateIntraQuoteTable()
		Dim sb As String

		Try
			sb = "ALTER TABLE IntraQuote ADD WatchList varchar(20)"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Same pattern as UpdateIntraQuoteTable, adding PrevDayClose as a double column.
	''' </summary>
	Public Sub UpdateIntraQuoteTable1()
		Dim sb As String

		Try
			sb = "ALTER TABLE IntraQuote ADD PrevDayClose double"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Creates TejiMandi if it is missing, then deletes every row whether or not the table was just
	''' created. Unlike OBOS and STOC, nothing from the current day is kept. The single-character
	''' Teji column stores a one-letter flag.
	''' </summary>
	Public Sub AddTejiMandiTable()
		Dim sb As String
		Dim rs As OleDbDataReader

		Try
			Cursor.Current = Cursors.WaitCursor
			rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 * FROM TejiMandi", gsConStr)
			rs.Close()
		Catch ex As Exception
			sb = "CREATE TABLE TejiMandi (" & _
            "CheckDateTime DateTime, " &
            "DisplayTime varchar(10), " &
            "StockCode varchar(10), " &
            "SecurityName varchar(20), " &
            "SecurityFilename varchar(255), " &
            "CurClose double, " &
            "PrevClose double, " &
            "Volume double, " &
            "Teji varchar(1)" &
            ")"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		End Try
		Cursor.Current = Cursors.Default

		Try
			sb = "Delete from TejiMandi"
			OLEDBLibrary.FireSQL(sb, , gsConStr)
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Keeps the pair of built-in scanners with formula names TMBullish and TMBearish up to date.
	''' If the bullish row exists, only the display names of both rows are rewritten. Otherwise a
	''' Scanner row and a ScannerParams row are inserted for each, with Ordering 80 and 81. Only
	''' TMBullish is checked, so when it exists and TMBearish does not, the bearish UPDATE matches
	''' no row and nothing is inserted for it.
	''' </summary>
	Private Sub AddTejiMandiEODScanner_ShortTerm()
		Dim sb As String
		Dim rs As OleDbDataReader
		Dim sFields As String = ""
		Dim sValues As String = ""
		Try
			Cursor.Current = Cursors.WaitCursor

			rs = OLEDBLibrary.GetDataReader("SELECT * FROM Scanner WHERE ScannerFormulaName = 'TMBullish'", gsConStr)
			' Read returns True when at least one matching row exists. The branch depends only on
			' whether a row exists; no column of the row is read.
			If rs.Read Then
                sb = "UPDATE Scanner SET ScannerName = 'PT Trader (Bullish)' WHERE ScannerFormulaName = 'TMBullish'"
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sb = "UPDATE Scanner SET ScannerName = 'PT Trader (Bearish)' WHERE ScannerFormulaName = 'TMBearish'"
                OLEDBLibrary.FireSQL(sb, , gsConStr)
            Else
                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("PT Trader (Bullish)"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("TMBullish"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "80")
                sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("TMBullish"))
                ' Each scanner gets its own ScannerParams row keyed by ScannerFormulaName, so the
                ' Scanner and ScannerParams inserts must use identical formula strings. Param1 is
                ' "0", and Param2, which later code comments call the period value, is "D" here
                ' and "M" in the monthly scanners.
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
				sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("PT Trader (Bearish)"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("TMBearish"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "81")
                sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("TMBearish"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
                sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)
            End If
            ' Closed only on the normal path. Any exception inside the Try is swallowed, and the
            ' method continues to reset the cursor.
            rs.Close()
        Catch ex As Exception
		End Try

		Cursor.Current = Cursors.Default
	End Sub

    ''' <summary>
    ''' Seeds a single scanner, OICHG5DAYS, with Ordering 100 and Param2 "D". When the row already
    ''' exists, only its display name is rewritten. Main calls this only in admin mode; the method
    ''' does not check the flag itself.
    ''' </summary>
    Private Sub AddEODSCanner_OpenInterestChange()
		Dim sb As String
		Dim rs As OleDbDataReader
		Dim sFields As String = ""
		Dim sValues As String = ""

		Try
			Cursor.Current = Cursors.WaitCursor

			rs = OLEDBLibrary.GetDataReader("SELECT * FROM Scanner WHERE ScannerFormulaName = 'OICHG5DAYS'", gsConStr)
			If rs.Read Then
				sb = "UPDATE Scanner SET ScannerName = 'OI Change' WHERE ScannerFormulaName = 'OICHG5DAYS'"
				OLEDBLibrary.FireSQL(sb, , gsConStr)
			Else
				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("OI Change"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("OICHG5DAYS"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "100")
				sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("OICHG5DAYS"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
				sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)
			End If
			rs.Close()
		Catch ex As Exception
		End Try

		Cursor.Current = Cursors.Default
	End Sub

    ''' <summary>
    ''' Same pair pattern for the Overbought and Oversold scanners with Ordering 100 and 101. Only
    ''' Overbought is checked for existence. Ordering 100 is also used by the OICHG5DAYS scanner, so
    ''' in admin mode two rows share that value.
    ''' </summary>
    Private Sub AddEODSCanner_Stocastics()
        Dim sb As String
        Dim rs As OleDbDataReader
        Dim sFields As String = ""
        Dim sValues As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor

            rs = OLEDBLibrary.GetDataReader("SELECT * FROM Scanner WHERE ScannerFormulaName = 'Overbought'", gsConStr)
            If rs.Read Then
                sb = "UPDATE Scanner SET ScannerName = 'Overbought stocks' WHERE ScannerFormulaName = 'Overbought'"
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sb = "UPDATE Scanner SET ScannerName = 'Oversold stocks' WHERE ScannerFormulaName = 'Oversold'"
                OLEDBLibrary.FireSQL(sb, , gsConStr)
            Else
                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("Overbought stocks"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("Overbought"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "100")
                sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("Overbought"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
                sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("Oversold stocks"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("Oversold"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "101")
                sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("Oversold"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
                sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)
            End If
            rs.Close()
        Catch ex As Exception
        End Try

        Cursor.Current = Cursors.Default
    End Sub

	''' <summary>
	''' Same pair pattern for MACDPOS and MACDNEG with Ordering 110 and 111. The existence check
	''' looks only at MACDPOS.
	''' </summary>
	Private Sub AddEODSCanner_MACD()
		Dim sb As String
		Dim rs As OleDbDataReader
		Dim sFields As String = ""
		Dim sValues As String = ""
		Try
			Cursor.Current = Cursors.WaitCursor

			rs = OLEDBLibrary.GetDataReader("SELECT * FROM Scanner WHERE ScannerFormulaName = 'MACDPOS'", gsConStr)
			If rs.Read Then
				sb = "UPDATE Scanner SET ScannerName = 'MACD Positive Cross' WHERE ScannerFormulaName = 'MACDPOS'"
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sb = "UPDATE Scanner SET ScannerName = 'MACD Negative Cross' WHERE ScannerFormulaName = 'MACDNEG'"
				OLEDBLibrary.FireSQL(sb, , gsConStr)
			Else
				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("MACD Positive Cross"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("MACDPOS"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "110")
				sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("MACDPOS"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
				sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("MACD Negative Cross"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("MACDNEG"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "111")
				sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("MACDNEG"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
				sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)
			End If
			rs.Close()
		Catch ex As Exception
		End Try

		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' Same pair pattern for POSCROSS and NEGCROSS with Ordering 112 and 113. This method checks
	''' admin mode itself, while the other admin-only seeders are gated by Main.
	''' </summary>
	Private Sub AddEODSCanner_EMACROSS()
		Dim sb As String
		Dim rs As OleDbDataReader
		Dim sFields As String = ""
		Dim sValues As String = ""
		' Returns before touching the database or the cursor, so outside admin mode the cursor is
		' never changed.
		If gbAdminMode = False Then Exit Sub
		Try
			Cursor.Current = Cursors.WaitCursor

			rs = OLEDBLibrary.GetDataReader("SELECT * FROM Scanner WHERE ScannerFormulaName = 'POSCROSS'", gsConStr)
			If rs.Read Then
				sb = "UPDATE Scanner SET ScannerName = 'Positive Crossover' WHERE ScannerFormulaName = 'POSCROSS'"
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sb = "UPDATE Scanner SET ScannerName = 'Negative Crossover' WHERE ScannerFormulaName = 'NEGCROSS'"
				OLEDBLibrary.FireSQL(sb, , gsConStr)
			Else
				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("Positive Crossover"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("POSCROSS"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "112")
				sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("POSCROSS"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
				sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("Negative Crossover"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("NEGCROSS"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "113")
				sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("NEGCROSS"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
				sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)
			End If
			rs.Close()
		Catch ex As Exception
		End Try

		Cursor.Current = Cursors.Default
	End Sub
	''' <summary>
	''' Same pair pattern for WH52 and WL52 with Ordering 114 and 115. The existence check looks
	''' only at WH52.
	''' </summary>
	Private Sub AddEODSCanner_52W_HL()
		Dim sb As String
		Dim rs As OleDbDataReader
		Dim sFields As String = ""
		Dim sValues As String = ""

		Try
			Cursor.Current = Cursors.WaitCursor

			rs = OLEDBLibrary.GetDataReader("SELECT * FROM Scanner WHERE ScannerFormulaName = 'WH52'", gsConStr)
			If rs.Read Then
				sb = "UPDATE Scanner SET ScannerName = '52 Week High' WHERE ScannerFormulaName = 'WH52'"
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sb = "UPDATE Scanner SET ScannerName = '52 Week Low' WHERE ScannerFormulaName = 'WL52'"
				OLEDBLibrary.FireSQL(sb, , gsConStr)
			Else
				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("52 Week High"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("WH52"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "114")
				sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("WH52"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
				sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("52 Week Low"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("WL52"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "115")
				sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)

				sFields = ""
				sValues = ""
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("WL52"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
				BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
				sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
				OLEDBLibrary.FireSQL(sb, , gsConStr)
			End If
			rs.Close()
		Catch ex As Exception
		End Try

		Cursor.Current = Cursors.Default
	End Sub
    Private Sub AddPerformanceEODScanner_ShortTerm()
        Dim sb As String
        Dim rs As OleDbDataReader
        Dim sFields As String = ""
        Dim sValues As String = ""
        Try
            Cursor.Current = Cursors.WaitCursor

            rs = OLEDBLibrary.GetDataReader("SELECT * FROM Scanner WHERE ScannerFormulaName = '@PERF@'", gsConStr)
            ' The empty branch is what leaves an existing performance scanner untouched; only the
            ' Else path writes.
            If rs.Read Then
            Else
                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("Performance Query"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("@PERF@"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "90")
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "UserDefined", "0")
                sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sFields = ""
                sValues = ""
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("@PERF@"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("D"))
                sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)
            End If
            rs.Close()
        Catch ex As Exception
        End Try

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Compacts a Jet database through the JRO engine created by late binding, then rotates files
    ''' in the startup folder. The previous pa.pad becomes pabak.pad, and corrpa.pad becomes the new
    ''' pa.pad. The renames assume sTarget writes corrpa.pad in gsINIPath. Any runtime error jumps
    ''' to L0, which logs and shows the message and returns False. A failure after the first rename
    ''' can therefore leave pa.pad missing.
    ''' </summary>
    Public Function compactDB(ByVal sSourceCon As String, ByVal sTarget As String) As Boolean
        On Error GoTo L0

        Dim objJRO As Object

        objJRO = CreateObject("JRO.JetEngine")
        ' Compaction cannot write over an existing target file, so any corrpa.pad left by an
        ' earlier run is deleted first.
        If Dir(gsINIPath & "corrpa.pad") <> "" Then
            Kill(gsINIPath & "corrpa.pad")
        End If
        objJRO.CompactDatabase(sSourceCon, sTarget)
        ' Rename fails when the destination exists, so the old backup is removed before the
        ' current pa.pad is moved into its place.
        If Dir(gsINIPath & "pabak.pad") <> "" Then
            Kill(gsINIPath & "pabak.pad")
        End If
        ' This order matters: the live file is moved aside first, and only then does the compacted
        ' copy take the name pa.pad.
        Rename(gsINIPath & "pa.pad", gsINIPath & "pabak.pad")
        Rename(gsINIPath & "corrpa.pad", gsINIPath & "pa.pad")

        compactDB = True
        Exit Function

' Reached through On Error GoTo from any failing statement above, including CreateObject when JRO
' is not available.
L0:
        compactDB = False
        LogString(Err.Description)
        MsgBox(Err.Description, vbCritical)
    End Function
    ''' <summary>
    ''' Builds the one-character-per-column flags in gsStatsWindowFlags for the statistics window.
    ''' Position i+1 holds the setting for column index i, with "1" passed as the fallback for each
    ''' key. For example, dwVolume set to "0" writes "0" at position 7.
    ''' </summary>
    Public Sub SetStatWindowFlags()
        Dim sTemp As String
        ' Local index names for the 16 positions. DATE is bracketed because it is a keyword, and
        ' the 52-week names start with an underscore because identifiers cannot start with a
        ' digit.
        Dim [DATE] As Integer = 0
        Dim OPEN As Integer = 1
        Dim HIGH As Integer = 2
        Dim LOW As Integer = 3
        Dim CLOSE As Integer = 4
        Dim MEDIAN As Integer = 5
        Dim VOLUME As Integer = 6
        Dim OPENINTEREST As Integer = 7
        Dim _52WKHIGH As Integer = 8
        Dim _52WKLOW As Integer = 9
        Dim _52WKHIGHHIT As Integer = 10
        Dim _52WKLOWHIT As Integer = 11
        Dim HISTORICHIGH As Integer = 12
        Dim HISTORICLOW As Integer = 13
        Dim HISTORICHIGHHIT As Integer = 14
        Dim HISTORICLOWHIT As Integer = 15
        Dim i As Integer
        For i = 0 To 15
            Select Case i
                Case [DATE]
                    sTemp = GetKeyValue("dwDate", "1")
                Case OPEN
                    sTemp = GetKeyValue("dwOpen", "1")
                Case HIGH
                    sTemp = GetKeyValue("dwHigh", "1")
                Case LOW
                    sTemp = GetKeyValue("dwLow", "1")
                Case CLOSE
                    sTemp = GetKeyValue("dwClose", "1")
                Case MEDIAN
                    sTemp = GetKeyValue("dwMedian", "1")
                Case VOLUME
                    sTemp = GetKeyValue("dwVolume", "1")
                Case OPENINTEREST
                    sTemp = GetKeyValue("dwOI", "1")
                Case _52WKHIGH
                    sTemp = GetKeyValue("dw52H", "1")
                Case _52WKLOW
                    sTemp = GetKeyValue("dw52L", "1")
                Case _52WKHIGHHIT
                    sTemp = GetKeyValue("dw52HH", "1")
                Case _52WKLOWHIT
                    sTemp = GetKeyValue("dw52LL", "1")
                Case HISTORICHIGH
                    sTemp = GetKeyValue("dwATH", "1")
                Case HISTORICLOW
                    sTemp = GetKeyValue("dwATL", "1")
                Case HISTORICHIGHHIT
                    sTemp = GetKeyValue("dwATHH", "1")
                Case HISTORICLOWHIT
                    sTemp = GetKeyValue("dwATLL", "1")
            End Select
            ' The Mid$ statement overwrites characters in place and never lengthens the string, so
            ' gsStatsWindowFlags must already hold at least 16 characters. Only the first
            ' character of sTemp is used, and an empty value leaves that position unchanged.
            Mid$(gsStatsWindowFlags, i + 1, 1) = sTemp
        Next
    End Sub

    ''' <summary>
    ''' For every row in TSBMaster, makes sure two user-defined scanner rows exist. One has formula
    ''' LSIGNAL_&lt;TSID&gt;, the name "&lt;TSName&gt; (Bullish)" and LongShort 1; the other has
    ''' SSIGNAL_&lt;TSID&gt;, "(Bearish)" and LongShort 2. For example, TSID 1001 named "PT Trader"
    ''' yields "PT Trader (Bullish)" with formula "LSIGNAL_1001". The first exception shows a
    ''' message box and stops the whole loop.
    ''' </summary>
    Public Sub CreateScannerEntriesForCustomFormulas()
        Dim sSQL As String
        Dim rs As OleDbDataReader
        Dim rsS As OleDbDataReader

        Try
            sSQL = "SELECT * FROM TSBMaster"
            rs = OLEDBLibrary.GetDataReader(sSQL, gsConStr)
            Do While rs.Read
                ' Each side is checked separately, so a system that already has its bullish row
                ' but not its bearish row gets only the missing one.
                sSQL = "SELECT ScannerName FROM Scanner WHERE ScannerFormulaName = 'LSIGNAL_" & BELRATO.DataLibrary.GetColumnValue(rs, "TSID") & "'"
                rsS = OLEDBLibrary.GetDataReader(sSQL, gsConStr)
                If rsS.Read = False Then
                    ' Single quotes in TSName are doubled, so a name such as O'Neil is stored as
                    ' O'Neil instead of breaking the SQL literal.
                    sSQL = "insert into scanner (scannername, scannerformulaname, userdefined, LongShort) values ('" & Replace(BELRATO.DataLibrary.GetColumnValue(rs, "TSName"), "'", "''") & " (Bullish)', 'LSIGNAL_" & BELRATO.DataLibrary.GetColumnValue(rs, "TSID") & "', 1, 1)"
                    OLEDBLibrary.FireSQL(sSQL, , gsConStr)
                End If
                rsS.Close()

                sSQL = "SELECT ScannerName FROM Scanner WHERE ScannerFormulaName = 'SSIGNAL_" & BELRATO.DataLibrary.GetColumnValue(rs, "TSID") & "'"
                rsS = OLEDBLibrary.GetDataReader(sSQL, gsConStr)
                If rsS.Read = False Then
                    sSQL = "insert into scanner (scannername, scannerformulaname, userdefined, LongShort) values ('" & Replace(BELRATO.DataLibrary.GetColumnValue(rs, "TSName"), "'", "''") & " (Bearish)', 'SSIGNAL_" & BELRATO.DataLibrary.GetColumnValue(rs, "TSID") & "', 1, 2)"
                    OLEDBLibrary.FireSQL(sSQL, , gsConStr)
                End If
                rsS.Close()
            Loop
            rs.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Ensures a column exists in a pa.pad table. It probes with SELECT TOP 1 of that column. Only
    ''' if the probe throws does it run ALTER TABLE ADD with the given type and NULL. It returns
    ''' False only when FireSQL reports a nonzero result. bNewFieldAdded becomes True only on a
    ''' successful add, which lets Main run one-time data fixes.
    ''' </summary>
    Public Function AddNewField(ByVal sNewField As String, ByVal sTable As String, ByVal sTypeAndSize As String, Optional ByRef bNewFieldAdded As Boolean = False) As Boolean
        Dim rs As OleDbDataReader
        Dim sSQL As String
        Dim iError As Integer

        AddNewField = True
        bNewFieldAdded = False
        Try
            Cursor.Current = Cursors.WaitCursor
            rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 " & sNewField & " FROM " & sTable, gsConStr)
            rs.Close()
        Catch ex As Exception
            ' For example, AddNewField("Periodicity", "StopLossTarget", "int") builds "ALTER TABLE
            ' StopLossTarget ADD Periodicity int NULL". Names and types are inserted as given,
            ' without quoting.
            sSQL = "ALTER TABLE " & sTable & " ADD " & sNewField & " " & sTypeAndSize & " NULL"
            ' A nonzero value from FireSQL is treated as failure. An existing column, which never
            ' reaches this line, counts as success.
            iError = OLEDBLibrary.FireSQL(sSQL, , gsConStr)
            If iError <> 0 Then
                AddNewField = False
            Else
                bNewFieldAdded = True
            End If
        End Try
        Cursor.Current = Cursors.Default
    End Function
    ''' <summary>
    ''' Same probe-then-add logic as AddNewField, run against PivotPoint.mdb through gsPPConstr.
    ''' </summary>
    Public Function AddNewFieldPP(ByVal sNewField As String, ByVal sTable As String, ByVal sTypeAndSize As String, Optional ByRef bNewFieldAdded As Boolean = False) As Boolean
        Dim rs As OleDbDataReader
        Dim sSQL As String
        Dim iError As Integer

        AddNewFieldPP = True
        bNewFieldAdded = False
        Try
            Cursor.Current = Cursors.WaitCursor
            rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 " & sNewField & " FROM " & sTable, gsPPConstr)
            rs.Close()
        Catch ex As Exception
            sSQL = "ALTER TABLE " & sTable & " ADD " & sNewField & " " & sTypeAndSize & " NULL"
            iError = OLEDBLibrary.FireSQL(sSQL, , gsPPConstr)
            If iError <> 0 Then
                AddNewFieldPP = False
            Else
                bNewFieldAdded = True
            End If
        End Try
        Cursor.Current = Cursors.Default
    End Function
    ''' <summary>
    ''' Same probe-then-add logic against id.mdb through gsIDConStr. sDefault is appended verbatim
    ''' after NULL, so the caller must supply a complete clause; with the default of "" the
    ''' statement simply ends in a space.
    ''' </summary>
    Public Function AddNewFieldID(ByVal sNewField As String, ByVal sTable As String, ByVal sTypeAndSize As String, Optional ByRef bNewFieldAdded As Boolean = False, Optional sDefault As String = "") As Boolean
        Dim rs As OleDbDataReader
        Dim sSQL As String
        Dim iError As Integer

        AddNewFieldID = True
        bNewFieldAdded = False
        Try
            Cursor.Current = Cursors.WaitCursor
            rs = OLEDBLibrary.GetDataReader("SELECT TOP 1 " & sNewField & " FROM " & sTable, gsIDConStr)
            rs.Close()
        Catch ex As Exception
            sSQL = "ALTER TABLE " & sTable & " ADD " & sNewField & " " & sTypeAndSize & " NULL " & sDefault
            iError = OLEDBLibrary.FireSQL(sSQL, , gsIDConStr)
            If iError <> 0 Then
                AddNewFieldID = False
            Else
                bNewFieldAdded = True
            End If
        End Try
        Cursor.Current = Cursors.Default
    End Function
    ''' <summary>
    ''' Shows the registration dialog prefilled with the serial number, explanation text and current
    ''' username. On Cancel it returns "" and clears every ByRef output, which Main treats as a
    ''' reason to exit. Otherwise it returns the typed key code and copies the licensee name, the
    ''' username and the four product check boxes into the ByRef arguments.
    ''' </summary>
    Public Function DoRegistration(ByVal sSerialNr As String, ByVal sDisplayText As String, ByRef sLicensedTo As String, ByRef sUsername As String, ByRef bEOD As Boolean, ByRef bPRO As Boolean, ByRef bCommProCheck As Boolean, ByRef bForex As Boolean) As String
        Dim dlgRegistration As New RegistrationForm

        dlgRegistration.lblSerialNrAct.Text = sSerialNr
        dlgRegistration.Label1.Text = sDisplayText
        dlgRegistration.txtUsername.Text = sUsername
        If dlgRegistration.ShowDialog = DialogResult.Cancel Then
            DoRegistration = ""
            sLicensedTo = ""
            sUsername = ""
            bEOD = False
            bPRO = False
            bCommProCheck = False
            bForex = False
        Else
            DoRegistration = dlgRegistration.txtKeyCode.Text
            sLicensedTo = dlgRegistration.txtLicensedTo.Text
            sUsername = dlgRegistration.txtUsername.Text
            bEOD = dlgRegistration.chkEnableFendadexEOD.Checked
            bPRO = dlgRegistration.chkEnableFendadexPRO.Checked
            bCommProCheck = dlgRegistration.chkEnableFendadexPROComm.Checked
            bForex = dlgRegistration.chkEnableFendadexPROForex.Checked
        End If

        ' The dialog is disposed only after all of its fields have been read; reading controls
        ' after Dispose would fail.
        dlgRegistration.Dispose()
    End Function

    ''' <summary>
    ''' Builds a Jet 4.0 connection string for the file sDB with a fixed set of Jet OLEDB options,
    ''' then opens and closes the connection. The only result is that the open either succeeds or
    ''' writes the exception message to the console.
    ''' </summary>
    Public Sub Compact(ByVal sDB As String)
        Dim conDB As New OleDbConnection
        conDB.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Password=""" & _
          """;User ID=Admin;Data Source=" & sDB & _
          ";Mode=Share Deny None;Extended Properties=""""" & _
          ";Jet OLEDB:System database=""""" & _
          ";Jet OLEDB:Registry Path=""""" & _
          ";Jet OLEDB:Database Password=""YOUR_DB_PASSWORD" & _
          """;Jet OLEDB:Engine Type=5" & _
          ";Jet OLEDB:Database Locking Mode=1" & _
          ";Jet OLEDB:Global Partial Bulk Ops=2" & _
          ";Jet OLEDB:Global Bulk Transactions=1" & _
          ";Jet OLEDB:New Database Password=""""" & _
          ";Jet OLEDB:Create System Database=False" & _
          ";Jet OLEDB:Encrypt Database=False" & _
          ";Jet OLEDB:Don't Copy Locale on Compact=False" & _
          ";Jet OLEDB:Compact Without Replica Repair=False" & _
          ";Jet OLEDB:SFP=False"
        ' No value is returned, so a caller cannot tell whether the open succeeded.
        Try
            conDB.Open()
            conDB.Close()
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Seeds the monthly "Scanner.PSSM" scanner with Ordering 1000 and Param2 "M". When the row
    ''' already exists, both its display name and its Ordering are reset to these values.
    ''' </summary>
    Private Sub AddpriceVolMonthly()
        Dim sb As String
        Dim rs As OleDbDataReader
        Dim sFields As String = ""
        Dim sValues As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor

            rs = OLEDBLibrary.GetDataReader("SELECT * FROM Scanner WHERE ScannerFormulaName = 'Scanner.PSSM'", gsConStr)
            If rs.Read Then
                sb = "UPDATE Scanner SET ScannerName = 'Turnaround Stocks', Ordering=1000 WHERE ScannerFormulaName = 'Scanner.PSSM'"
                OLEDBLibrary.FireSQL(sb, , gsConStr)

            Else
                sFields = ""
                sValues = ""
                'Add Scanner Name
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("Turnaround Stocks"))
                'Add scanner Formula Name
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("Scanner.PSSM"))
                'Order 
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "1000")
                sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sFields = ""
                sValues = ""
                'Add Scanner Formula Name
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("Scanner.PSSM"))
                'Parameter value
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                'ParamPeriod value
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("M"))
                sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

            End If
            rs.Close()
        Catch ex As Exception
        End Try

        Cursor.Current = Cursors.Default
    End Sub


    Private Sub AddVolumeBreakScanner()
        Dim sb As String
        Dim rs As OleDbDataReader
        Dim sFields As String = ""
        Dim sValues As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor

            rs = OLEDBLibrary.GetDataReader("SELECT * FROM Scanner WHERE ScannerFormulaName = '@@VOLBRK@@'", gsConStr)
            If rs.Read Then
                sb = "UPDATE Scanner SET ScannerName = 'Volume Breakout', Ordering=71 WHERE ScannerFormulaName = '@@VOLBRK@@'"
                OLEDBLibrary.FireSQL(sb, , gsConStr)

            Else
                sFields = ""
                sValues = ""
                'Add Scanner Name
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerName", BELRATO.DataLibrary.EncloseStrInQuotes("Volume Breakout"))
                'Add scanner Formula Name
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("@@VOLBRK@@"))
                'Order 
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Ordering", "71")
                sb = "INSERT INTO Scanner " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

                sFields = ""
                sValues = ""
                'Add Scanner Formula Name
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes("@@VOLBRK@@"))
                'Parameter value
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param1", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                'ParamPeriod value
                BELRATO.DataLibrary.BuildSQLForInsert(sFields, sValues, "Param2", BELRATO.DataLibrary.EncloseStrInQuotes("M"))
                sb = "INSERT INTO ScannerParams " & sFields & " VALUES " & sValues
                OLEDBLibrary.FireSQL(sb, , gsConStr)

            End If
            rs.Close()
        Catch ex As Exception
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Entry point. STAThread is needed for the Windows Forms dialogs and the COM objects used
    ''' here. The order of work is: paths and connection strings, admin flag, schema upgrades and
    ''' scanner seeding, settings defaults, registration, periodic validation, splash screen,
    ''' portfolio and risk profile, more schema work, and then the modal main form. Every End
    ''' statement ends the process on the spot.
    ''' </summary>
    <STAThread()>
    Sub Main()

        Dim dlgSplash As frmSplash
        Dim sPK As String
        Dim sUN As String = ""
        Dim bNewRegistration As Boolean
        Dim bNewFieldAdded As Boolean
        Dim sSerialNr As String
        Dim sLicensedTo As String
        Dim dtNextValidityCheck As Date
        Dim bLicensedToEOD As Boolean
        Dim bLicensedToPRO As Boolean
        Dim bLicensedToPROComm As Boolean
        Dim bLicensedToForex As Boolean
        Dim sValidityDate As String
        Dim bValidateSubscription As Boolean
        Dim nNVCount As Integer
        Dim bWebAvailable As Boolean
        Dim nResponse As DialogResult
        ' Built before any check so that every failing validation branch below can show the same
        ' text.
        sExpMsg = "Your subscription to FENDADEX has expired." & vbCrLf & vbCrLf
        sExpMsg = sExpMsg & "There are various reasons for this error:" & vbCrLf
        sExpMsg = sExpMsg & "1. Your subscription has expired" & vbCrLf
        sExpMsg = sExpMsg & "2. The internet connection is slow or is not working" & vbCrLf & vbCrLf
        sExpMsg = sExpMsg & "The possible solutions are:" & vbCrLf
        sExpMsg = sExpMsg & "1. Check if you have installed or removed any software or hardware due to which the net connection is getting blocked" & vbCrLf
        sExpMsg = sExpMsg & "2. Check for any firewall/antivirus software that is not allowing your copy to get validated" & vbCrLf
        sExpMsg = sExpMsg & "3. See that the username entered under Tools->System Settings is correct" & vbCrLf & vbCrLf
        sExpMsg = sExpMsg & "Note: After checking all this, if the problem persists then please get in touch with OUR SUPPORT TEAM on +00 00 0000 00 00." & _
                            "You can check your subscription validity date by clicking on Help->Display Licence Information" & vbCrLf & vbCrLf
        sExpMsg = sExpMsg & "If the support numbers are busy then do the following:" & vbCrLf
        sExpMsg = sExpMsg & "1. Open Fendadex by clicking on 'NO' on validation window" & vbCrLf
        sExpMsg = sExpMsg & "2. Now go to Tools > System settings > take a screen shot" & vbCrLf
        sExpMsg = sExpMsg & "3. Then go to Help > Display Licence Information > take a screen shot" & vbCrLf
        sExpMsg = sExpMsg & "4. Let us know if you are using internet via proxy?" & vbCrLf
        sExpMsg = sExpMsg & "5. Mail us the above details so that we can give you a solution" & vbCrLf
        gsINIPath = Application.StartupPath
        ' Adds a trailing separator so that plain concatenation such as gsINIPath & "pa.pad"
        ' produces a valid path when StartupPath lacks one.
        If Right$(gsINIPath, 1) <> "\" Then
            gsINIPath = gsINIPath & "\"
        End If
        
        ' The simulation prompt appears only when this marker file exists; deleting the file turns
        ' the prompt off.
        If My.Computer.FileSystem.FileExists(gsINIPath & "simulation") Then
            If MsgBox("Start intraday in simulation mode?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                gbSimulationMode = True
            End If
        End If

        ' Every helper in this module depends on these strings, so they are assigned before the
        ' first database call. pa.pad is the main store used through gsConStr.
        gsConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gsINIPath & "pa.pad;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
        gsIDConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gsINIPath & "id.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
        gsRecoConstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gsINIPath & "reco.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
        gsPPConstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gsINIPath & "PivotPoint.mdb"
        gsPTNewServercon = "Data Source=203.0.113.10\SQLEXPRESS;Initial Catalog=remote_data;User Id=sa;Password=YOUR_SQL_PASSWORD;"
        Try
            ' Without pa.pad the install is treated as broken and End stops the process at once.
            ' If FileExists itself throws, the message is shown and startup continues.
            If My.Computer.FileSystem.FileExists(gsINIPath & "pa.pad") = False Then
                MessageBox.Show("Fatal Error: Invalid installation.")
                End
            End If
        Catch EX As Exception
            MsgBox(EX.Message)
        End Try


        'this is just for the testing purpose
        'its better if its integrated in a form to be able to change these keys

        If My.Computer.FileSystem.FileExists(gsINIPath & "fendadexac.txt") Then
            ' The AdminMode setting is rewritten from the marker file's presence on every start
            ' and then read back. Only the file decides admin mode, and removing the file clears
            ' it on the next launch.
            SetKeyValue("AdminMode", "1")
        Else
            SetKeyValue("AdminMode", "0")
        End If
        'adminmode=1 means admin mode is active  ..delete the ini file to make inactive
        sSerialNr = GetKeyValue("AdminMode", "")
        If sSerialNr = "1" Then
            gbAdminMode = True
        End If

        ' Column upgrades run before anything that reads these tables. Because AddNewField skips
        ' columns that already exist, calling it on every start is how the schema is brought up to
        ' date.
        AddNewField("Periodicity", "StopLossTarget", "int")
        AddNewField("StocksYN", "MarketAction", "int")

        'this tables contain inforation for the bucket portfolio
        AddNewField("TotalInvestment", "TPMSMaster", "int")
        AddNewField("ProfileTimeFrame", "TPMSMaster", "int")
        AddNewField("TotalStocks", "TPMSMaster", "int")
        AddNewField("ProfitBooking1", "TPMSMaster", "int")
        AddNewField("ProfitBooking2", "TPMSMaster", "int")


        ' The flag is reset and passed ByRef, so it shows whether PortfolioID was added on this
        ' very start.
        bNewFieldAdded = False
        AddNewField("PortfolioID", "StopLossTarget", "int", bNewFieldAdded)
        If bNewFieldAdded = True Then
            ' Rows stored before PortfolioID existed would carry a NULL portfolio, so the first
            ' start after the column appears clears the table entirely.
            OLEDBLibrary.FireSQL("DELETE FROM StopLossTarget", , gsConStr)
        End If
        AddNewField("TimeTargetDays", "StopLossTarget", "int")

        ' OBOS and STOC are created, and pruned of earlier days, only in admin mode.
        If gbAdminMode Then
            AddOBOSTable()
            AddStochasticsTable()
        End If
		AddPracticalSheetTable()

		Try
			' Keeps only today's MarketAction rows. DateValue compares dates without their time
			' part, and any error, such as a missing table, is ignored.
			OLEDBLibrary.FireSQL("DELETE FROM MarketAction WHERE Datevalue(CheckDateTime) < Datevalue(now())", , gsConStr)
		Catch ex As Exception
		End Try

        ' In admin mode the OBOS purge runs a second time, after AddOBOSTable has already pruned
        ' older rows.
        If gbAdminMode Then
            Try
                OLEDBLibrary.FireSQL("DELETE FROM OBOS WHERE Datevalue(CheckDateTime) < Datevalue(now())", , gsConStr)
            Catch ex As Exception
            End Try
        End If

		Try
			' TejiMandi is emptied on every start. A missing table only raises an exception that
			' is ignored.
			OLEDBLibrary.FireSQL("DELETE FROM TejiMandi", , gsConStr)
		Catch ex As Exception
		End Try

        ' Scanner seeding order. The EMA cross seeder checks admin mode itself; open interest and
        ' volume breakout are gated here by the caller.
        AddTejiMandiEODScanner_ShortTerm()
        AddEODSCanner_Stocastics()
        AddEODSCanner_MACD()
        AddEODSCanner_EMACROSS()
        If gbAdminMode Then
            AddEODSCanner_OpenInterestChange()
        End If
        AddEODSCanner_52W_HL()
        AddPerformanceEODScanner_ShortTerm()
        AddpriceVolMonthly()
        If gbAdminMode Then
            AddVolumeBreakScanner()
        End If

        ' Defaults are written only when the setting is empty, so values chosen by the user
        ' survive restarts.
        sSerialNr = GetKeyValue("WindowOpacity", "")
        If sSerialNr = "" Then
            SetKeyValue("WindowOpacity", "100")
        End If
        sSerialNr = GetKeyValue("Skin", "")
        If sSerialNr = "" Then
            SetKeyValue("Skin", "RedWhite")
        End If
        sSerialNr = GetKeyValue("Licence", "1")
        gnLicence = Val(sSerialNr)


        ' If DDLPath is empty, gsMainPath becomes "\", and the default intraday path below then
        ' becomes "\NSEIntra".
        gsMainPath = GetKeyValue("DDLPath", "")

        If gsMainPath.EndsWith("\") = False Then
            gsMainPath = gsMainPath & "\"
        End If
        Try
            gsIntraday = GetKeyValue("IntradayPath", "")
            ' An IntradayPath of "" or "\" counts as unset and is replaced by the NSEIntra folder
            ' under gsMainPath.
            If gsIntraday = "" Or gsIntraday = "\" Then
                gsIntraday = gsMainPath & "NSEIntra"
            End If

            ' The folder is created and its path saved back only when an intraday or commodity
            ' intraday product is active. A failure here shows a message and startup continues.
            If GetKeyValue("IntradayActive", "") = "1" Or GetKeyValue("CommodityIntradayActive", "") = "1" Then
                If System.IO.Directory.Exists(gsIntraday) = False Then
                    System.IO.Directory.CreateDirectory(gsIntraday)
                End If
                SetKeyValue("IntradayPath", gsIntraday)
            End If
        Catch ex As Exception
            MsgBox("Error creating path for intraday data: " & ex.Message)
        End Try

        ' The serial number from SecurityLibrary is what the key code is checked against below; it
        ' is also sent with every online validation.
        sSerialNr = BELRATO.SecurityLibrary.GenerateSerialNumber
        bNewRegistration = False
        bLicensedToEOD = False
        bLicensedToPRO = False
        bLicensedToPROComm = False
        bLicensedToForex = False

        ' An empty stored key marks a first run. Cancelling the registration dialog returns "",
        ' and End quits before anything is saved.
        sPK = GetKeyValue("PK", "")
        If sPK = "" Then
            'see if this is a new install, if so reset app
            sUN = ""
            sPK = DoRegistration(sSerialNr, _
                "It looks like this is the first time that you are using " & LicensedTo() & " on this computer. " & _
                "In order to run the program correctly, you need to enter the key code and username provided by 'Example Analytics'. " & _
                "Contact the FENDADEX support team at Example Analytics on (000) 00000000 / +00 0000000000 and give them the Serial number mentioned here. " & _
                "You can also mail the details to support@vendor.example. " & _
                "On receiving the keycode and username enter it in the text box below.", sLicensedTo, sUN, _
                bLicensedToEOD, bLicensedToPRO, bLicensedToPROComm, bLicensedToForex)
            If sPK = "" Then
                End
            End If
            bNewRegistration = True
        End If
        ' Outside admin mode, both a stored key and a newly entered key must equal GenerateKeyCode
        ' of this serial, or the program ends. Admin mode accepts any key.
        If Not gbAdminMode Then
            If BELRATO.SecurityLibrary.GenerateKeyCode(sSerialNr) <> sPK Then
                MsgBox("The specified key code is invalid. Press OK to exit.")
                End
            End If
        End If

        ' On a new registration all four Active flags are reset to "0" before the key, licensee
        ' and username are saved. Each product ticked in the dialog is then validated online in
        ' turn. On success its Active flag is set and its valid-till date and next check date (NV)
        ' are stored. A failed check ends the program.
        If bNewRegistration Then
            SetKeyValue("EODActive", "0")
            SetKeyValue("IntradayActive", "0")
            SetKeyValue("CommodityIntradayActive", "0")
            SetKeyValue("ForexActive", "0")
            SetKeyValue("PK", sPK)
            SetKeyValue("LT", sLicensedTo)
            SetKeyValue("UN", sUN)
            If bLicensedToEOD Then
                ' Every product block restarts from Now, so the offsets do not add up. NV ends up
                ' as the value written by the last ticked product: 30 days for end-of-day alone,
                ' but 10 days when any intraday product is also ticked.
                dtNextValidityCheck = Now
                MessageBox.Show(LicensedTo() & " needs to check the validity of your 'End of day' subscription. Click OK to perform the validation.", LicensedTo(), MessageBoxButtons.OK)
                bWebAvailable = False
                ' bWebAvailable is passed as the bUnableToCheck flag. If the server answers
                ' anything other than "OK", it stays False and the expiry text is shown before
                ' End. If the request throws, the validator has already shown its error and set
                ' the flag True, and the program ends without the expiry text.
                If LicenceIsValid(sSerialNr, sPK, GetKeyValue("UN", ""), bWebAvailable) = False Then
                    If Not bWebAvailable Then
                        MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                        End
                    Else
                        End
                    End If
                End If
                ' The server's text is stored as given. When that request fails, the stored
                ' valid-till date is "".
                sValidityDate = GetValidTillDateEOD(sSerialNr, sPK, GetKeyValue("UN", "").Trim, bWebAvailable)
                SetKeyValue("ValidTill", sValidityDate)
                SetKeyValue("EODActive", "1")
                dtNextValidityCheck = dtNextValidityCheck.AddDays(30)
                SetKeyValue("NV", BELRATO.DateLibrary.ConvertDateVBToInternal(dtNextValidityCheck, False))
            End If
            If bLicensedToPRO Then
                dtNextValidityCheck = Now
                MessageBox.Show(LicensedTo() & " needs to check the validity of your 'Futures Pro' subscription. Click OK to perform the validation.", LicensedTo(), MessageBoxButtons.OK)
                bWebAvailable = False
                ' At registration, the futures product is checked through the intraday endpoint
                ' and its valid-till date is read from the PRO endpoint.
                If LicenceIsValidForIntraday(sSerialNr, sPK, GetKeyValue("UN", ""), bWebAvailable) = False Then
                    If Not bWebAvailable Then
                        MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                        End
                    Else
                        End
                    End If
                End If
                sValidityDate = GetValidTillDatePRO(sSerialNr, sPK, GetKeyValue("UN", "").Trim, bWebAvailable)
                SetKeyValue("ProValidTill", sValidityDate)
                SetKeyValue("IntradayActive", "1")
                dtNextValidityCheck = dtNextValidityCheck.AddDays(10)
                SetKeyValue("NV", BELRATO.DateLibrary.ConvertDateVBToInternal(dtNextValidityCheck, False))
            End If
            If bLicensedToPROComm Then
                dtNextValidityCheck = Now
                MessageBox.Show(LicensedTo() & " needs to check the validity of your 'Commodities Pro' subscription. Click OK to perform the validation.", LicensedTo(), MessageBoxButtons.OK)
                bWebAvailable = False
                ' At registration the commodities product is also checked through the intraday
                ' endpoint. The periodic check further down uses
                ' LicenceIsValidForIntradayCommodities instead.
                If LicenceIsValidForIntraday(sSerialNr, sPK, GetKeyValue("UN", ""), bWebAvailable) = False Then
                    If Not bWebAvailable Then
                        MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                        End
                    Else
                        End
                    End If
                End If
                sValidityDate = GetValidTillDatePRO(sSerialNr, sPK, GetKeyValue("UN", "").Trim, bWebAvailable)
                SetKeyValue("CommProValidTill", sValidityDate)
                SetKeyValue("CommodityIntradayActive", "1")
                dtNextValidityCheck = dtNextValidityCheck.AddDays(10)
                SetKeyValue("NV", BELRATO.DateLibrary.ConvertDateVBToInternal(dtNextValidityCheck, False))
            End If
            If bLicensedToForex Then
                dtNextValidityCheck = Now
                MessageBox.Show(LicensedTo() & " needs to check the validity of your 'Intraday Forex' subscription. Click OK to perform the validation.", LicensedTo(), MessageBoxButtons.OK)
                bWebAvailable = False
                ' Forex has its own validator and its own valid-till endpoint, and it sets
                ' ForexActive on success.
                If LicenceIsValidForIntradayForex(sSerialNr, sPK, GetKeyValue("UN", ""), bWebAvailable) = False Then
                    If Not bWebAvailable Then
                        MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                        End
                    Else
                        End
                    End If
                End If
                sValidityDate = GetValidTillDatePROForex(sSerialNr, sPK, GetKeyValue("UN", "").Trim, bWebAvailable)
                SetKeyValue("ForexProValidTill", sValidityDate)
                SetKeyValue("ForexActive", "1")
                dtNextValidityCheck = dtNextValidityCheck.AddDays(10)
                SetKeyValue("NV", BELRATO.DateLibrary.ConvertDateVBToInternal(dtNextValidityCheck, False))
            End If
        End If
        ' If all four Active flags read exactly "0", the stored key, licensee and username are
        ' cleared and the program ends, so the next start asks for registration again. A flag that
        ' was never written reads "" rather than "0", so this test does not fire for it.
        If GetKeyValue("IntradayActive", "") = "0" And GetKeyValue("EODActive", "") = "0" And GetKeyValue("CommodityIntradayActive", "") = "0" And GetKeyValue("ForexActive", "") = "0" Then
            'too much tampering ... lets exit
            SetKeyValue("PK", "")
            SetKeyValue("LT", "")
            SetKeyValue("UN", "")
            MessageBox.Show("You do not have a valid licence to run FENDADEX. Press OK to End application.", LicensedTo(), MessageBoxButtons.OK)
            End
        End If

        ' Decides whether a periodic check is due. With no NV setting the check runs now.
        ' Otherwise the stored internal date is converted back to a date and compared with the
        ' current time.
        bValidateSubscription = False
        sValidityDate = GetKeyValue("NV", "")
        ' Val of an empty or missing NVC gives 0. This counter records how many times the user has
        ' postponed the check.
        nNVCount = Val(GetKeyValue("NVC", ""))
        If sValidityDate = "" Then
            'this is an old dated install, set next validation date 30 days hence
            bValidateSubscription = True
            dtNextValidityCheck = Now
        Else
            dtNextValidityCheck = BELRATO.DateLibrary.ConvertDateInternalToVB(sValidityDate)
            If dtNextValidityCheck <= Now Then
                bValidateSubscription = True
            End If
        End If

        If bValidateSubscription Then
            ' With the counter starting at 0, the Yes/No/Cancel prompt is offered while the count
            ' is 0 through 8, which allows nine postponements. Once NVC reaches 9, only OK/Cancel
            ' is offered, so the check can no longer be skipped.
            If nNVCount < 9 Then
                nResponse = MessageBox.Show(LicensedTo() & " needs to check the validity of your subscription. Please connect to the internet and then click on 'Yes' to check the validity, 'No' to perform the validity at a later stage (max 10 times), or 'Cancel' to exit", LicensedTo(), MessageBoxButtons.YesNoCancel)
            Else
                nResponse = MessageBox.Show(LicensedTo() & " needs to check the validity of your subscription. Please connect to the internet and then click on 'OK' to check the validity, or 'Cancel' to exit", LicensedTo(), MessageBoxButtons.OKCancel)
            End If

            ' Cancel ends the program. No increments NVC and leaves NV unchanged, so the prompt
            ' returns on the next start. Yes or OK runs the checks.
            If nResponse = DialogResult.Cancel Then
                End
            ElseIf nResponse = DialogResult.No Then
                'allow user to run FENDADEX as this time
                SetKeyValue("NVC", (nNVCount + 1).ToString)
            Else
                'so do the validations here
                bWebAvailable = False
                ' Each active product is checked in this order: intraday, forex, commodities,
                ' end-of-day. Any failure ends the program. bWebAvailable is shared by these calls
                ' and is not reset between them, which is harmless because any True value already
                ' led to End.
                If GetKeyValue("IntradayActive", "") = "1" Then
                    If LicenceIsValidForIntraday(sSerialNr, sPK, GetKeyValue("UN", "").Trim, bWebAvailable) = False Then
                        If Not bWebAvailable Then
                            MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                            End
                        Else
                            End
                        End If
                    End If
                End If

                If GetKeyValue("ForexActive", "") = "1" Then
                    If LicenceIsValidForIntradayForex(sSerialNr, sPK, GetKeyValue("UN", "").Trim, bWebAvailable) = False Then
                        If Not bWebAvailable Then
                            MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                            End
                        Else
                            End
                        End If
                    End If
                End If

                If GetKeyValue("CommodityIntradayActive", "") = "1" Then
                    If LicenceIsValidForIntradayCommodities(sSerialNr, sPK, GetKeyValue("UN", "").Trim, bWebAvailable) = False Then
                        If Not bWebAvailable Then
                            MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                            End
                        Else
                            End
                        End If
                    End If
                End If

                If GetKeyValue("EODActive", "") = "1" Then
                    If LicenceIsValid(sSerialNr, sPK, GetKeyValue("UN", "").Trim, bWebAvailable) = False Then
                        If Not bWebAvailable Then
                            MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                            End
                        Else
                            End
                        End If
                    End If
                End If

                ' The new due date is 30 days after the old one, not after today. For example, a
                ' check that was due 10 days ago moves to 20 days from now; with no stored NV the
                ' base is Now. NVC is not reset here.
                dtNextValidityCheck = dtNextValidityCheck.AddDays(30)
                SetKeyValue("NV", BELRATO.DateLibrary.ConvertDateVBToInternal(dtNextValidityCheck, False))
            End If
        End If


        ' The splash appears only after all licence dialogs, so it cannot hide them. DoEvents lets
        ' it paint and the short sleep keeps it visible.
        dlgSplash = New frmSplash
        dlgSplash.Initialise(True)
        dlgSplash.Show()
        'show the splash screen + any dialog boxes
        Application.DoEvents()
        Threading.Thread.Sleep(500)


        ' DefaultFormulas is rewritten on every start, while the override and area settings are
        ' filled only when empty. The formula string has five semicolon-separated entries, with #
        ' joining items within one entry, and AreaPercent also has five entries.
        SetKeyValue("DefaultFormulas", "MACD;RSI(9,1)#RSI(14,2);Stochastic(5);MAIN#EMA(5)#EMA(13)#EMA(26);VOL")
        If GetKeyValue("AreaPercent", "") = "" Then
            SetKeyValue("AreaPercent", "1;1;1;6;1")
        End If
        If GetKeyValue("OverrideDefaultFormulas", "") = "" Then
            SetKeyValue("OverrideDefaultFormulas", "MACD;RSI(9,1)#RSI(14,2);Stochastic(5);MAIN#EMA(5)#EMA(13)#EMA(26);VOL")
        End If
        If GetKeyValue("OverrideAreaPercent", "") = "" Then
            ' AreaPercent was filled just above if it was empty, so the override copy never starts
            ' from an empty value.
            SetKeyValue("OverrideAreaPercent", GetKeyValue("AreaPercent", ""))
        End If

        ' Today's intraday portfolio must exist before the risk profile is read and before the
        ' main form opens.
        CreateIDPortfolio()

        gobjIntradayRiskProfile = New CIntradayRiskProfile
        gobjIntradayRiskProfile.ReadProfile()

        ' Copies the risk profile's per-stock maximum into settings, so code that only reads
        ' settings sees the same number.
        SetKeyValue("QTY_MAXLOSS", gobjIntradayRiskProfile.gMaxInvestmentPerStock.ToString)
        SetStatWindowFlags()

        ' Scanner rows for custom trading systems are created only in admin mode, after TSBMaster
        ' has its rows.
        If gbAdminMode Then CreateScannerEntriesForCustomFormulas()

        Try
            ' Each column widening to varchar(100) has its own Try, so a missing table, such as
            ' OBOS outside admin mode, does not stop the rest. All of them run again on every
            ' start.
            OLEDBLibrary.FireSQL("ALTER TABLE Alerts ALTER COLUMN StockCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE DealsData ALTER COLUMN SecurityCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE Favourites ALTER COLUMN StockCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE GroupDetail ALTER COLUMN Symbol varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE IntraQuote ALTER COLUMN StockCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE IntraQuote ALTER COLUMN SecurityName varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE MarketAction ALTER COLUMN StockCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE MarketAction ALTER COLUMN SecurityName varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE OBOS ALTER COLUMN StockCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE OBOS ALTER COLUMN SecurityName varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE PTDailyReco ALTER COLUMN SecurityCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE PTDailyRecoComm ALTER COLUMN SecurityCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE ScannerResult ALTER COLUMN SecuritySymbol varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE StopLossTarget ALTER COLUMN StockCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE StopLossTarget ALTER COLUMN SecurityName varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE TejiMandi ALTER COLUMN StockCode varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        Try
            OLEDBLibrary.FireSQL("ALTER TABLE TejiMandi ALTER COLUMN SecurityName varchar(100)", , gsConStr)
        Catch ex As Exception
        End Try

        ' Runs after the column widenings and the portfolio setup, and only touches id.mdb.
        ModifyRTDataTable()

        ' The splash is released before the modal main form opens, so it does not stay behind the
        ' main window.
        dlgSplash.Dispose()

        gfrmMain = New frmMain
        Try
            ' ShowDialog blocks until the user closes the main form. Everything after it is
            ' shutdown, and any exception thrown out of the form is reported through
            ' GenericErrorMessage.
            gfrmMain.ShowDialog()
            gfrmMain.Dispose()
            gfrmMain = Nothing
        Catch ex As Exception
            GenericErrorMessage(ex, "Main")
		End Try
		' Clears the shared form and collection references once the main form has returned.
		gfrmPM = Nothing
        gfrmMain = Nothing
        gcolStocks = Nothing
        gfrmTick = Nothing
        gfrmTM1 = Nothing
        gfrmTM2 = Nothing
        gfrmIDB = Nothing
        gfrmIntraRate = Nothing
    End Sub
    ''' <summary>
    ''' Runs only when an intraday product is active. It adds OptionYN, FavYN and CommodityYN to
    ''' RTData in id.mdb. A one-time fill of NULL CommodityYN values with 0 is guarded by the CYN
    ''' setting. Outside admin mode, ticks older than three months are also deleted. Any exception
    ''' is ignored.
    ''' </summary>
    Private Sub ModifyRTDataTable()
        Dim dtCutOffDate As Date

        If GetKeyValue("IntradayActive", "") = "1" Or GetKeyValue("CommodityIntradayActive", "") = "1" Then
            Try
                Call AddNewFieldID("OptionYN", "RTData", "int")
                Call AddNewFieldID("FavYN", "RTData", "int")
                Call AddNewFieldID("CommodityYN", "RTData", "int")
                ' Once CYN is 1, the UPDATE is skipped on later starts. Rows added afterwards are
                ' expected to set CommodityYN themselves.
                If Val(GetKeyValue("CYN", "")) <> 1 Then
                    OLEDBLibrary.FireSQL("UPDATE RTdata SET CommodityYN = 0 WHERE CommodityYN IS NULL", , gsIDConStr)
                    SetKeyValue("CYN", 1)
                End If

                If Not (gbAdminMode) Then
                    ' AddMonths clamps to the end of the month, so a run on the 31st of May gets a
                    ' cutoff on the last day of February.
                    dtCutOffDate = Now.Date
                    dtCutOffDate = dtCutOffDate.AddMonths(-3)
                    ' TickDate is compared as quoted yyyyMMdd text. Because that format sorts the
                    ' same way as dates do, "earlier than the cutoff" works with a plain string
                    ' comparison.
                    OLEDBLibrary.FireSQL("DELETE FROM RTDATA WHERE TickDate < " & BELRATO.DataLibrary.EncloseStrInQuotes(Format(dtCutOffDate, "yyyyMMdd")), , gsIDConStr)
                End If

            Catch ex As Exception
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Deletes intraday portfolios that have no detail rows, then finds or creates the portfolio
    ''' named after today's date. It stores that portfolio's ID in the global and opens the
    ''' portfolio master form initialised with it selected. Failure to create the portfolio ends the
    ''' program.
    ''' </summary>
    Private Sub CreateIDPortfolio()
        Dim objPM As CPMSMaster

        ' Only masters flagged Intraday = 1 whose ID appears nowhere in tpmsdetail are removed, so
        ' non-intraday portfolios and any portfolio with entries are kept.
        OLEDBLibrary.FireSQL("delete from tpmsmaster where portfolioid not in (select distinct portfolioid from tpmsdetail) " & "and Intraday = 1", , gsConStr)

        'build today s portfolio name, if it does not exist. create it
        gsTodaysPortfolioName = Format(Now, "dd.MM.yyyy")
        objPM = New CPMSMaster
        objPM.PopulateFromName(gsTodaysPortfolioName, True)
        ' An empty sPortfolioID after the lookup means no portfolio with this name exists yet.
        If objPM.sPortfolioID = "" Then
            ' The new portfolio takes its charge and tax percentages from the current settings, so
            ' later changes to those settings do not alter portfolios created earlier.
            objPM.sIntraday = "1"
            objPM.sServiceTax = GetKeyValue("txtServiceTax", "")
            objPM.sStampCharges = GetKeyValue("txtStampCharges", "")
            objPM.sTransCharges = GetKeyValue("txtTransCharges", "")
            objPM.sBrokeragePercent = GetKeyValue("txtBrokerage", "")
            objPM.sSTTPercent = GetKeyValue("txtSTT", "")
            objPM.sPortfolioName = gsTodaysPortfolioName
            objPM.InsertRecord()
            ' InsertRecord is expected to fill sPortfolioID. If it is still empty, the program
            ' cannot work without today's portfolio and stops.
            If objPM.sPortfolioID = "" Then
                MsgBox("Unable to create intraday portfolio. Contact Example Analytics...", , LicensedTo)
                End
            Else
                gsTodaysPortfolioID = objPM.sPortfolioID
            End If
            objPM = Nothing
        Else
            gsTodaysPortfolioID = objPM.sPortfolioID
        End If
        'Here we are selecting todays portfolio which is the intraday portfolio call screen form
        'call screen here***   so that todays portfolio is always accessible after splash screen
        gfrmPM = New frmPortfolioMaster
        gfrmPM.msSelectedPortfolio = gsTodaysPortfolioID
        gfrmPM.Initialise(True)

    End Sub

#Region "Download File"

    Public Function DownloadFileNew(ByVal sFilename As String, ByVal sSubDir As String, Optional ByVal sLocalDir As String = "PAUpdate") As Integer
        Dim sHTTP As String
        Dim sLocal As String
        Dim sSocket As String
        Dim xHTTP As System.Net.WebClient

        Cursor.Current = Cursors.WaitCursor

        DownloadFileNew = 0
        Try
            sHTTP = "http://www.vendor-site.example/@@SUBDIR@@/"
            sHTTP = sHTTP.Replace("@@SUBDIR@@", sSubDir)

            sSocket = Nothing
            xHTTP = New System.Net.WebClient
            ' The system default proxy is used. Its credentials come from the stored proxy
            ' username and password when EnableProxyAuthentication is "1", and are the current
            ' Windows credentials otherwise.
            xHTTP.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                xHTTP.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                xHTTP.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If
            ' The "?t=" query uses the current tick count, so each request has a distinct address
            ' and a cached copy is not returned.
            sSocket = sHTTP + sFilename + "?t=" + Now.Ticks.ToString
            xHTTP.DownloadFile(sSocket, sLocalDir + "\" + sFilename)
            If System.IO.File.Exists(sLocalDir + "\" + sFilename) = False Then
                DownloadFileNew = 1
            End If
        Catch ex As Exception
            ' Errors whose message contains "404" are not shown to the user, but every error is
            ' still logged.
            If ex.Message.Contains("404") = False Then
                MsgBox("Error downloading file: " + ex.Message)
            End If
            LogString(ex.Message)
            If Err.Number = 5 Then
                DownloadFileNew = 5
            Else
                DownloadFileNew = 2
            End If
        End Try

        Cursor.Current = Cursors.Default

    End Function

#End Region

    ''' <summary>
    ''' Checks the end-of-day subscription online. In admin mode it returns True without a request.
    ''' Otherwise the serial, key and username go in the query string, and only a body of exactly
    ''' "OK" counts as valid. Any other body also resets NV to today and NVC to 1. An exception
    ''' shows a message, returns False and sets bUnableToCheck. The flag is never set back to False,
    ''' so callers must initialise it.
    ''' </summary>
    Public Function LicenceIsValid(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, _
        Optional ByRef bUnableToCheck As Boolean = False) As Boolean
        Dim uriPast As Uri
        Dim wrPast As System.Net.WebRequest
        Dim wresPast As System.Net.WebResponse
        Dim srPast As IO.StreamReader
        Dim sResponse As String

        ' This one username literal is sent as an empty value; every validator and date lookup
        ' below does the same.
        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If

        LicenceIsValid = True
        If gbAdminMode Then
            Exit Function
        End If


        Try
            'Disadvantage - This is a blocking function. So user
            'has to wait for the call (app gets hung)
            uriPast = New Uri("http://www.vendor-site.example/validatepasubscription.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrPast = System.Net.WebRequest.Create(uriPast)
            wrPast.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrPast.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrPast.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresPast = wrPast.GetResponse
            srPast = New IO.StreamReader(wresPast.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srPast.ReadToEnd
            srPast.Close()

            ' The comparison is exact, so a body such as "OK" followed by a line break counts as
            ' not valid.
            If sResponse <> "OK" Then
                LicenceIsValid = False

                'reset the last verification date and count
                'so that on next next app start it validates immediately
                SetKeyValue("NV", Format$(Now, "dd.MM.yyyy"))
                SetKeyValue("NVC", "1")
            End If
        Catch ex As Exception
            GenericErrorMessage(ex, "Unable to check the validity of the subscription at this time")
            LicenceIsValid = False
            bUnableToCheck = True
        End Try
    End Function
    ''' <summary>
    ''' Same request and result rules as LicenceIsValid, using the commodities endpoint. A non-"OK"
    ''' answer does not touch NV or NVC.
    ''' </summary>
    Public Function LicenceIsValidForIntradayCommodities(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, _
        Optional ByRef bUnableToCheck As Boolean = False) As Boolean
        Dim uriPast As Uri
        Dim wrPast As System.Net.WebRequest
        Dim wresPast As System.Net.WebResponse
        Dim srPast As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If

        LicenceIsValidForIntradayCommodities = True
        If gbAdminMode Then
            Exit Function
        End If


        Try
            'Disadvantage - This is a blocking function. So user
            'has to wait for the call (app gets hung)
            uriPast = New Uri("http://www.vendor-site.example/validatepasubscriptionforcommodities.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrPast = System.Net.WebRequest.Create(uriPast)
            wrPast.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrPast.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrPast.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresPast = wrPast.GetResponse
            srPast = New IO.StreamReader(wresPast.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srPast.ReadToEnd
            srPast.Close()

            If sResponse <> "OK" Then
                LicenceIsValidForIntradayCommodities = False
            End If
        Catch ex As Exception
            GenericErrorMessage(ex, "Unable to check the validity of the subscription at this time")
            LicenceIsValidForIntradayCommodities = False
            bUnableToCheck = True
        End Try
    End Function

    ''' <summary>
    ''' Same request and result rules, using the intraday endpoint. Main uses it for the futures
    ''' product, and at registration for commodities too.
    ''' </summary>
    Public Function LicenceIsValidForIntraday(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, _
        Optional ByRef bUnableToCheck As Boolean = False) As Boolean
        Dim uriPast As Uri
        Dim wrPast As System.Net.WebRequest
        Dim wresPast As System.Net.WebResponse
        Dim srPast As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If

        LicenceIsValidForIntraday = True
        If gbAdminMode Then
            Exit Function
        End If


        Try
            'Disadvantage - This is a blocking function. So user
            'has to wait for the call (app gets hung)
            uriPast = New Uri("http://www.vendor-site.example/validatepasubscriptionforintraday.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrPast = System.Net.WebRequest.Create(uriPast)
            wrPast.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrPast.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrPast.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresPast = wrPast.GetResponse
            srPast = New IO.StreamReader(wresPast.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srPast.ReadToEnd
            srPast.Close()

            If sResponse <> "OK" Then
                LicenceIsValidForIntraday = False
            End If
        Catch ex As Exception
            GenericErrorMessage(ex, "Unable to check the validity of the subscription at this time")
            LicenceIsValidForIntraday = False
            bUnableToCheck = True
        End Try
    End Function
    ''' <summary>
    ''' Same request and result rules, using the forex endpoint.
    ''' </summary>
    Public Function LicenceIsValidForIntradayForex(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, _
        Optional ByRef bUnableToCheck As Boolean = False) As Boolean
        Dim uriPast As Uri
        Dim wrPast As System.Net.WebRequest
        Dim wresPast As System.Net.WebResponse
        Dim srPast As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If

        LicenceIsValidForIntradayForex = True
        If gbAdminMode Then
            Exit Function
        End If

        Try
            'Disadvantage - This is a blocking function. So user
            'has to wait for the call (app gets hung)
            uriPast = New Uri("http://www.vendor-site.example/validatepasubscriptionforintradayforex.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrPast = System.Net.WebRequest.Create(uriPast)
            wrPast.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrPast.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrPast.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresPast = wrPast.GetResponse
            srPast = New IO.StreamReader(wresPast.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srPast.ReadToEnd
            srPast.Close()

            If sResponse <> "OK" Then
                LicenceIsValidForIntradayForex = False
            End If
        Catch ex As Exception
            GenericErrorMessage(ex, "Unable to check the validity of the subscription at this time")
            LicenceIsValidForIntradayForex = False
            bUnableToCheck = True
        End Try
    End Function
    ''' <summary>
    ''' Same request and result rules, using the precision assist endpoint, with its own error text.
    ''' </summary>
    Public Function LicenceIsValidForPrecisionAssist(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, _
        Optional ByRef bUnableToCheck As Boolean = False) As Boolean
        Dim uriPast As Uri
        Dim wrPast As System.Net.WebRequest
        Dim wresPast As System.Net.WebResponse
        Dim srPast As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If


        LicenceIsValidForPrecisionAssist = True
        If gbAdminMode Then
            Exit Function
        End If

        Try
            'Disadvantage - This is a blocking function. So user
            'has to wait for the call (app gets hung)
            uriPast = New Uri("http://www.vendor-site.example/validatepasistsubscription.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrPast = System.Net.WebRequest.Create(uriPast)
            wrPast.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrPast.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrPast.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresPast = wrPast.GetResponse
            srPast = New IO.StreamReader(wresPast.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srPast.ReadToEnd
            srPast.Close()

            If sResponse <> "OK" Then
                LicenceIsValidForPrecisionAssist = False
            End If
        Catch ex As Exception
            GenericErrorMessage(ex, "Unable to check the validity of the precision assist subscription at this time")
            LicenceIsValidForPrecisionAssist = False
            bUnableToCheck = True
        End Try
    End Function


    ''' <summary>
    ''' Returns the end-of-day valid-till text exactly as the server sends it, or "" for an empty
    ''' body or any failure. Unlike the validators there is no admin-mode shortcut, so the request
    ''' is always made. On failure a message box is shown and bUnableToCheck is set.
    ''' </summary>
    Public Function GetValidTillDateEOD(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, Optional ByRef bUnableToCheck As Boolean = False) As String
        Dim uriGetVTDate As Uri
        Dim wrGetVTDate As System.Net.WebRequest
        Dim wresGetVTDate As System.Net.WebResponse
        Dim srGetVTDate As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If

        GetValidTillDateEOD = ""
        Try
            uriGetVTDate = New Uri("http://www.vendor-site.example/getvalidtilldate.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrGetVTDate = System.Net.WebRequest.Create(uriGetVTDate)
            wrGetVTDate.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrGetVTDate.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrGetVTDate.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresGetVTDate = wrGetVTDate.GetResponse
            srGetVTDate = New IO.StreamReader(wresGetVTDate.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srGetVTDate.ReadToEnd

            srGetVTDate.Close()

            ' An empty body leaves the result at "", which is the same value returned when the
            ' request throws.
            If sResponse <> "" Then
                Try
                    GetValidTillDateEOD = sResponse
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            GetValidTillDateEOD = ""
            bUnableToCheck = True
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetValidTillDateEOD, using the PRO valid-till endpoint. Main stores its
    ''' result for both the futures and the commodities product.
    ''' </summary>
    Public Function GetValidTillDatePRO(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, Optional ByRef bUnableToCheck As Boolean = False) As String
        Dim uriGetVTDate As Uri
        Dim wrGetVTDate As System.Net.WebRequest
        Dim wresGetVTDate As System.Net.WebResponse
        Dim srGetVTDate As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If

        GetValidTillDatePRO = ""
        Try
            uriGetVTDate = New Uri("http://www.vendor-site.example/getvalidtilldate_pro.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrGetVTDate = System.Net.WebRequest.Create(uriGetVTDate)
            wrGetVTDate.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrGetVTDate.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrGetVTDate.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresGetVTDate = wrGetVTDate.GetResponse
            srGetVTDate = New IO.StreamReader(wresGetVTDate.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srGetVTDate.ReadToEnd

            srGetVTDate.Close()

            If sResponse <> "" Then
                Try
                    GetValidTillDatePRO = sResponse
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            GetValidTillDatePRO = ""
            bUnableToCheck = True
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as GetValidTillDateEOD, using the forex valid-till endpoint.
    ''' </summary>
    Public Function GetValidTillDatePROForex(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, Optional ByRef bUnableToCheck As Boolean = False) As String
        Dim uriGetVTDate As Uri
        Dim wrGetVTDate As System.Net.WebRequest
        Dim wresGetVTDate As System.Net.WebResponse
        Dim srGetVTDate As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If


        GetValidTillDatePROForex = ""
        Try
            uriGetVTDate = New Uri("http://www.vendor-site.example/getvalidtilldate_proforex.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrGetVTDate = System.Net.WebRequest.Create(uriGetVTDate)
            wrGetVTDate.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrGetVTDate.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrGetVTDate.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If
            wresGetVTDate = wrGetVTDate.GetResponse
            srGetVTDate = New IO.StreamReader(wresGetVTDate.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srGetVTDate.ReadToEnd

            srGetVTDate.Close()

            If sResponse <> "" Then
                Try
                    GetValidTillDatePROForex = sResponse
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            GetValidTillDatePROForex = ""
            bUnableToCheck = True
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of days left as reported by the server, or -1 when the request fails. Val
    ''' reads leading digits only: "15" gives 15, "12 days" gives 12, and a non-numeric body gives
    ''' 0. There is no admin-mode shortcut.
    ''' </summary>
    Public Function DaysToExpiry(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String) As Integer
        Dim uriDTExp As Uri
        Dim wrDTExp As System.Net.WebRequest
        Dim wresDTExp As System.Net.WebResponse
        Dim srDTExp As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If


        DaysToExpiry = -1
        Try
            uriDTExp = New Uri("http://www.vendor-site.example/daystoexpire.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrDTExp = System.Net.WebRequest.Create(uriDTExp)
            wrDTExp.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrDTExp.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrDTExp.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresDTExp = wrDTExp.GetResponse
            srDTExp = New IO.StreamReader(wresDTExp.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srDTExp.ReadToEnd
            srDTExp.Close()

            DaysToExpiry = Val(sResponse)
        Catch ex As Exception
            DaysToExpiry = -1
        End Try

    End Function
    ''' <summary>
    ''' Same as DaysToExpiry, using the intraday days-to-expiry endpoint.
    ''' </summary>
    Public Function DaysToExpiryID(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String) As Integer
        Dim uriDTExp As Uri
        Dim wrDTExp As System.Net.WebRequest
        Dim wresDTExp As System.Net.WebResponse
        Dim srDTExp As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If

        DaysToExpiryID = -1
        Try
            uriDTExp = New Uri("http://www.vendor-site.example/daystoexpireid.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername)
            wrDTExp = System.Net.WebRequest.Create(uriDTExp)
            wrDTExp.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrDTExp.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrDTExp.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresDTExp = wrDTExp.GetResponse
            srDTExp = New IO.StreamReader(wresDTExp.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srDTExp.ReadToEnd
            srDTExp.Close()

            DaysToExpiryID = Val(sResponse)
        Catch ex As Exception
            DaysToExpiryID = -1
        End Try

    End Function

    ''' <summary>
    ''' Returns the previous close for one security as text with two decimals; for example, 1234.5
    ''' becomes "1234.50". When the file path equals the symbol, the ID variant of the security
    ''' master lookup is used; otherwise the lookup reads from the security file. The name found is
    ''' returned through sSecurityName with unprintable characters removed.
    ''' </summary>
    Public Function GetPrevClose(ByVal sSecurityFilePath As String, ByVal sSymbol As String, ByRef sSecurityName As String) As String
        Dim sName As String = ""
        Dim sExchange As String = ""
        Dim sLastUpdateDate As String = ""
        Dim enPeri As MetaStockTimeFrame
        Dim nDecPlaces As Short
        Dim dPrevClose As Double

        If sSecurityFilePath = sSymbol Then
            Metastock.GetSecurityMasterInformation_ID(sName, sSymbol, sExchange, sLastUpdateDate, enPeri, nDecPlaces, _
            dPrevClose, 0, "", 5, False)
        Else
            Metastock.GetSecurityMasterInformation(sSecurityFilePath, sName, sSymbol, sExchange, sLastUpdateDate, enPeri, nDecPlaces, _
            dPrevClose, 0, "")
            Dim trfdate As Date = BELRATO.DateLibrary.ConvertDateInternalToVB(sLastUpdateDate)
        End If
        sSecurityName = RemoveUnPrintableChars(sName)
        ' dPrevClose starts at 0, so if the lookup does not fill it the result is "0.00".
        Return Format(dPrevClose, "0.00")
    End Function
    ''' <summary>
    ''' Returns True unless the request throws. The response body is read but never compared, and
    ''' admin mode returns True without a request.
    ''' </summary>
    Public Function StockAssistDownloaded(ByVal sSerialNr As String, ByVal sKeyCode As String) As Boolean
        Dim uriStockAsst As Uri
        Dim wrStockAsst As System.Net.WebRequest
        Dim wresStockAsst As System.Net.WebResponse
        Dim srStockAsst As IO.StreamReader
        Dim sResponse As String

        StockAssistDownloaded = True
        If gbAdminMode Then
            Exit Function
        End If
        Try
            uriStockAsst = New Uri("http://www.vendor-site.example/stockassistdownloaded.asp?sn=" & sSerialNr & "&kc=" & sKeyCode)
            wrStockAsst = System.Net.WebRequest.Create(uriStockAsst)
            wrStockAsst.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrStockAsst.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrStockAsst.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresStockAsst = wrStockAsst.GetResponse
            srStockAsst = New IO.StreamReader(wresStockAsst.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srStockAsst.ReadToEnd
            srStockAsst.Close()
        Catch ex As Exception
            StockAssistDownloaded = False
        End Try

    End Function
    ''' <summary>
    ''' Returns True unless the request throws, and sends sCurDate as the cd parameter. There is no
    ''' admin-mode shortcut, so the request is made even for admin installs.
    ''' </summary>
    Public Function PrecisionAssistDownloaded(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sCurDate As String) As Boolean
        Dim uriPAsstDown As Uri
        Dim wrPAsstDown As System.Net.WebRequest
        Dim wresPAsstDown As System.Net.WebResponse
        Dim srPAsstDown As IO.StreamReader
        Dim sResponse As String

        PrecisionAssistDownloaded = True
        Try
            uriPAsstDown = New Uri("http://www.vendor-site.example/precisionassistdownloaded.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&cd=" & sCurDate)
            wrPAsstDown = System.Net.WebRequest.Create(uriPAsstDown)
            wrPAsstDown.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrPAsstDown.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrPAsstDown.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresPAsstDown = wrPAsstDown.GetResponse

            srPAsstDown = New IO.StreamReader(wresPAsstDown.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srPAsstDown.ReadToEnd

            srPAsstDown.Close()
        Catch ex As Exception
            PrecisionAssistDownloaded = False
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as StockAssistDownloaded, using the commodity assist endpoint.
    ''' </summary>
    Public Function CommAssistDownloaded(ByVal sSerialNr As String, ByVal sKeyCode As String) As Boolean
        Dim uriStockAsst As Uri
        Dim wrStockAsst As System.Net.WebRequest
        Dim wresStockAsst As System.Net.WebResponse
        Dim srStockAsst As IO.StreamReader
        Dim sResponse As String

        CommAssistDownloaded = True
        If gbAdminMode Then
            Exit Function
        End If
        Try
            uriStockAsst = New Uri("http://www.vendor-site.example/commassistdownloaded.asp?sn=" & sSerialNr & "&kc=" & sKeyCode)
            wrStockAsst = System.Net.WebRequest.Create(uriStockAsst)
            wrStockAsst.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrStockAsst.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrStockAsst.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresStockAsst = wrStockAsst.GetResponse
            srStockAsst = New IO.StreamReader(wresStockAsst.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srStockAsst.ReadToEnd
            srStockAsst.Close()
        Catch ex As Exception
            CommAssistDownloaded = False
        End Try

    End Function
    ''' <summary>
    ''' Validates the intraday stock picks subscription, adding today's date as yyyyMMdd. The empty
    ''' admin branch leaves the result True with no request. Otherwise only a body of exactly "OK"
    ''' is valid, and an exception returns False and sets bUnableToCheck.
    ''' </summary>
    Public Function LicenceIsValidForIDSP(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, _
        Optional ByRef bUnableToCheck As Boolean = False) As Boolean
        Dim uriPast As Uri
        Dim wrPast As System.Net.WebRequest
        Dim wresPast As System.Net.WebResponse
        Dim srPast As IO.StreamReader
        Dim sResponse As String

        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If


        LicenceIsValidForIDSP = True
        If gbAdminMode Then
        Else
            Try
                'Disadvantage - This is a blocking function. So user
                'has to wait for the call (app gets hung)
                uriPast = New Uri("http://www.vendor-site.example/validateidspsubscription.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername & _
                                  "&cd=" & Format(Now, "yyyyMMdd"))
                wrPast = System.Net.WebRequest.Create(uriPast)
                wrPast.Proxy = System.Net.WebProxy.GetDefaultProxy()
                If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                    wrPast.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
                Else
                    wrPast.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                End If

                wresPast = wrPast.GetResponse
                srPast = New IO.StreamReader(wresPast.GetResponseStream, System.Text.Encoding.ASCII)
                sResponse = srPast.ReadToEnd
                srPast.Close()

                If sResponse <> "OK" Then
                    LicenceIsValidForIDSP = False
                End If
            Catch ex As Exception
                GenericErrorMessage(ex, "Unable to check the validity of the intraday stock picks subscription at this time")
                LicenceIsValidForIDSP = False
                bUnableToCheck = True
            End Try
        End If
    End Function

    ''' <summary>
    ''' Maps to the one-letter sub parameter sent by LicenceIsValidForProTrader: I, P or D.
    ''' </summary>
    Enum ProTraderSubType
        ptstInv
        ptstPos
        ptstDer
    End Enum

    ''' <summary>
    ''' Validates one pro trader subscription type, adding today's date and the type letter to the
    ''' query. There is no admin-mode shortcut. The result rules are the same as the other
    ''' validators: exactly "OK" is valid, and an exception returns False and sets bUnableToCheck.
    ''' </summary>
    Public Function LicenceIsValidForProTrader(ByVal sSerialNr As String, ByVal sKeyCode As String, ByVal sFendadexUsername As String, ByVal st As ProTraderSubType, _
        Optional ByRef bUnableToCheck As Boolean = False) As Boolean
        Dim uriPast As Uri
        Dim wrPast As System.Net.WebRequest
        Dim wresPast As System.Net.WebResponse
        Dim srPast As IO.StreamReader
        Dim sResponse As String

        Dim sSubType As String = ""
        If sFendadexUsername = "FENDADEXDATA" Then
            sFendadexUsername = ""
        End If


        LicenceIsValidForProTrader = True


        ' A value outside the three enum members leaves sSubType as "", so the request is sent
        ' with an empty sub parameter.
        Select Case st
            Case ProTraderSubType.ptstInv
                sSubType = "I"
            Case ProTraderSubType.ptstPos
                sSubType = "P"
            Case ProTraderSubType.ptstDer
                sSubType = "D"
        End Select

        Try
            'Disadvantage - This is a blocking function. So user
            'has to wait for the call (app gets hung)
            uriPast = New Uri("http://www.vendor-site.example/validate_protrader.asp?sn=" & sSerialNr & "&kc=" & sKeyCode & "&pu=" & sFendadexUsername & _
                              "&cd=" & Format(Now, "yyyyMMdd") & "&sub=" & sSubType)
            wrPast = System.Net.WebRequest.Create(uriPast)
            wrPast.Proxy = System.Net.WebProxy.GetDefaultProxy()
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                wrPast.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                wrPast.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            wresPast = wrPast.GetResponse
            srPast = New IO.StreamReader(wresPast.GetResponseStream, System.Text.Encoding.ASCII)
            sResponse = srPast.ReadToEnd
            srPast.Close()

            If sResponse <> "OK" Then
                LicenceIsValidForProTrader = False
            End If
        Catch ex As Exception
            GenericErrorMessage(ex, "Unable to check the validity of the pro trader  subscription at this time")
            LicenceIsValidForProTrader = False
            bUnableToCheck = True
        End Try
    End Function
End Module
