Imports BELRATO.DataLibrary
Imports BELRATO.OleDBLibrary

''' <summary>
''' Holds one TPMSMaster row as public string fields. PopulateFromName or PopulateFromID fill it
''' through PopulateFromDataReader, and InsertRecord or UpdateRecord write it back as SQL text built
''' from those strings.
''' </summary>
Public Class CPMSMaster
    Public sPortfolioID As String
    Public sPortfolioName As String
    Public sBrokeragePercent As String
    Public sSTTPercent As String
    Public sFuturesPortfolio As String
    Public sServiceTax As String
    Public sStampCharges As String
    Public sTransCharges As String
    ''' <summary>
    ''' Starts at "0" so a new object that never sets it is written as a non-intraday row, matching
    ''' the default PopulateFromDataReader applies to an empty column.
    ''' </summary>
    Public sIntraday As String = "0"
    Public sOptionsPortfolio As String
    Public TotalInvestment As String
    Public ProfileTimeFrame As String
    Public TotalStocks As String
    Public ProfitBooking1 As String
    Public ProfitBooking2 As String
#Region "Main Functions"
    ''' <summary>
    ''' Assigns each of the fifteen public fields to obj, including sPortfolioID, so obj then refers
    ''' to the same portfolio row.
    ''' </summary>
    Public Sub CopyInto(obj As CPMSMaster)
        With obj
            .sPortfolioID = sPortfolioID
            .sPortfolioName = sPortfolioName
            .sBrokeragePercent = sBrokeragePercent
            .sSTTPercent = sSTTPercent
            .sFuturesPortfolio = sFuturesPortfolio
            .sServiceTax = sServiceTax
            .sStampCharges = sStampCharges
            .sTransCharges = sTransCharges
            .sIntraday = sIntraday
            .sOptionsPortfolio = sOptionsPortfolio
            .TotalInvestment = TotalInvestment
            .ProfileTimeFrame = ProfileTimeFrame
            .TotalStocks = TotalStocks
            .ProfitBooking1 = ProfitBooking1
            .ProfitBooking2 = ProfitBooking2
        End With
    End Sub
    ''' <summary>
    ''' Loads the first row whose name matches and whose intraday flag fits bIntraday. Any exception
    ''' is swallowed, so on failure or no match the fields keep their earlier values.
    ''' </summary>
    Public Sub PopulateFromName(sName As String, bIntraday As Boolean)
        Try
            Dim dr As OleDbDataReader
            Dim sSQL As String
            ' For example, sName "Growth" with bIntraday False selects rows named Growth whose
            ' Intraday is 0 or NULL. The parentheses keep the OR from bypassing the name
            ' condition.
            If bIntraday = True Then
                sSQL = "SELECT * FROM TPMSMaster WHERE PortfolioName = " & EncloseStrInQuotes(sName) & " AND Intraday = 1"
            Else
                sSQL = "SELECT * FROM TPMSMaster WHERE PortfolioName = " & EncloseStrInQuotes(sName) & " AND (Intraday = 0 OR Intraday IS NULL)"
            End If

            dr = GetDataReader(sSQL, Main.gsConStr, Nothing, 0)
            ' Only the first matching row is read; further rows with the same name and flag are
            ' ignored.
            If dr.Read() Then
                PopulateFromDataReader(dr)
            End If
            dr.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Needs sPortfolioID set beforehand; it is concatenated unquoted, so it must be a numeric
    ''' literal. An empty value leaves the WHERE clause incomplete, the query throws, and the catch
    ''' leaves the fields unchanged.
    ''' </summary>
    Public Sub PopulateFromID()
        Try
            Dim dr As OleDbDataReader
            Dim sSQL As String
            sSQL = "SELECT * FROM TPMSMaster WHERE PortfolioID = " & sPortfolioID
            dr = GetDataReader(sSQL, Main.gsConStr, Nothing, 0)
            If dr.Read() Then
                PopulateFromDataReader(dr)
            End If
            dr.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The caller must already have positioned dr on a row with Read. Every field, including
    ''' sPortfolioID, is overwritten from the column of the same name.
    ''' </summary>
    Public Sub PopulateFromDataReader(dr As OleDbDataReader)
        sPortfolioID = GetColumnValue(dr, "PortfolioID")
        sPortfolioName = GetColumnValue(dr, "PortfolioName")
        sBrokeragePercent = GetColumnValue(dr, "BrokeragePercent")
        sSTTPercent = GetColumnValue(dr, "STTPercent")
        sFuturesPortfolio = GetColumnValue(dr, "FuturesPortfolio")
        sOptionsPortfolio = GetColumnValue(dr, "OptionsPortfolio")
        sServiceTax = GetColumnValue(dr, "ServiceTax")
        sStampCharges = GetColumnValue(dr, "StampCharges")
        sTransCharges = GetColumnValue(dr, "TransCharges")
        sIntraday = GetColumnValue(dr, "Intraday")
        ' An empty Intraday becomes "0" so the object matches the non-intraday branch of
        ' PopulateFromName and writes back as a numeric literal.
        If sIntraday = "" Then
            sIntraday = "0"
        End If
        TotalInvestment = GetColumnValue(dr, "TotalInvestment")
        ProfileTimeFrame = GetColumnValue(dr, "ProfileTimeFrame")
        TotalStocks = GetColumnValue(dr, "TotalStocks")
        ProfitBooking1 = GetColumnValue(dr, "ProfitBooking1")
        ProfitBooking2 = GetColumnValue(dr, "ProfitBooking2")
    End Sub
    ''' <summary>
    ''' Builds the column list and value list in step through BuildSQLForInsert. Text columns are
    ''' wrapped by EncloseStrInQuotes, while the rest are inserted raw and must hold valid numeric
    ''' literals.
    ''' </summary>
    Public Sub InsertRecord()
        Dim sSQL, sSQLFields, sSQLValues As String
        sSQLFields = ""
        sSQLValues = ""
        BuildSQLForInsert(sSQLFields, sSQLValues, "PortfolioName", EncloseStrInQuotes(sPortfolioName))
        BuildSQLForInsert(sSQLFields, sSQLValues, "BrokeragePercent", sBrokeragePercent)
        BuildSQLForInsert(sSQLFields, sSQLValues, "STTPercent", sSTTPercent)
        BuildSQLForInsert(sSQLFields, sSQLValues, "OptionsPortfolio", EncloseStrInQuotes(sOptionsPortfolio))
        BuildSQLForInsert(sSQLFields, sSQLValues, "FuturesPortfolio", EncloseStrInQuotes(sFuturesPortfolio))
        BuildSQLForInsert(sSQLFields, sSQLValues, "ServiceTax", sServiceTax)
        BuildSQLForInsert(sSQLFields, sSQLValues, "StampCharges", sStampCharges)
        BuildSQLForInsert(sSQLFields, sSQLValues, "TransCharges", sTransCharges)
        BuildSQLForInsert(sSQLFields, sSQLValues, "Intraday", sIntraday)
        BuildSQLForInsert(sSQLFields, sSQLValues, "TotalInvestment", TotalInvestment)
        BuildSQLForInsert(sSQLFields, sSQLValues, "ProfileTimeFrame", ProfileTimeFrame)
        BuildSQLForInsert(sSQLFields, sSQLValues, "TotalStocks", TotalStocks)
        BuildSQLForInsert(sSQLFields, sSQLValues, "ProfitBooking1", ProfitBooking1)
        BuildSQLForInsert(sSQLFields, sSQLValues, "ProfitBooking2", ProfitBooking2)

        ' The new ID comes from GetMaxID just before the insert and is stored back in
        ' sPortfolioID, so a later UpdateRecord on this object targets the inserted row.
        sPortfolioID = GetMaxID("TPMSMaster", "PortfolioID", Main.gsConStr, "")
        BuildSQLForInsert(sSQLFields, sSQLValues, "PortfolioID", sPortfolioID)
        sSQL = "INSERT INTO TPMSMaster " & sSQLFields & " VALUES " & sSQLValues
        FireSQL(sSQL, Nothing, gsConStr, -1, -1)
    End Sub
    ''' <summary>
    ''' Writes every field except the ID to the row identified by sPortfolioID, which must already
    ''' be set by InsertRecord or a Populate call. Quoting follows the same split as InsertRecord.
    ''' </summary>
    Public Sub UpdateRecord()
        Dim sSQL, sSQLFields, sSQLValues As String
        sSQLFields = ""
        sSQLValues = ""
        BuildSQLForUpdate(sSQLFields, "PortfolioName", EncloseStrInQuotes(sPortfolioName))
        BuildSQLForUpdate(sSQLFields, "BrokeragePercent", sBrokeragePercent)
        BuildSQLForUpdate(sSQLFields, "STTPercent", sSTTPercent)
        BuildSQLForUpdate(sSQLFields, "FuturesPortfolio", EncloseStrInQuotes(sFuturesPortfolio))
        BuildSQLForUpdate(sSQLFields, "OptionsPortfolio", EncloseStrInQuotes(sOptionsPortfolio))
        BuildSQLForUpdate(sSQLFields, "ServiceTax", sServiceTax)
        BuildSQLForUpdate(sSQLFields, "StampCharges", sStampCharges)
        BuildSQLForUpdate(sSQLFields, "TransCharges", sTransCharges)
        BuildSQLForUpdate(sSQLFields, "Intraday", sIntraday)
        BuildSQLForUpdate(sSQLFields, "TotalInvestment", TotalInvestment)
        BuildSQLForUpdate(sSQLFields, "ProfileTimeFrame", ProfileTimeFrame)
        BuildSQLForUpdate(sSQLFields, "TotalStocks", TotalStocks)
        BuildSQLForUpdate(sSQLFields, "ProfitBooking1", ProfitBooking1)
        BuildSQLForUpdate(sSQLFields, "ProfitBooking2", ProfitBooking2)

        ' sSQLFields holds the assignment text accumulated by the BuildSQLForUpdate calls above;
        ' the ID is appended unquoted, so it must be numeric.
        sSQL = "UPDATE TPMSMaster " & sSQLFields & " WHERE PortfolioID = " & sPortfolioID

        FireSQL(sSQL, Nothing, gsConStr, -1, -1)
    End Sub


#End Region
End Class
