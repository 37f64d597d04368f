' Reads intraday price rows from the RTDATA table through the OLE DB connection string in
' Main.gsIDConStr and turns them into chart data. GetData loads one symbol's rows in date and time
' order, optionally limited to the FromDate–TillDate window, and packs them into parallel arrays
' for a CommonDataProvider. GetTable groups RTDATA by symbol to list each symbol with its first
' and last tick date. Both methods expect TickDate as yyyyMMdd text and reorder it to dd.MM.yyyy
' before DateLibrary converts it.
Option Strict Off
Imports System.Data
Imports System.Data.OleDb
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance
Imports BELRATO

Public Class DBDataManager
    Inherits DataManagerBase

    Public IsMetastockDirectory As Boolean = False
    ''' <summary>
    ''' The date window applies only when FromDate and TillDate have both been moved off their
    ''' defaults; changing just one leaves the query unfiltered.
    ''' </summary>
    Public FromDate As DateTime = DateTime.MinValue
    Public TillDate As DateTime = DateTime.MaxValue

    ''' <summary>
    ''' When True, an empty result inside the date window is not retried over all dates, so GetData
    ''' returns Nothing.
    ''' </summary>
    Public DoNotLoadFullDataIfNoDataInLast5Days As Boolean = False

    Public Sub RefreshData()

    End Sub

    ''' <summary>
    ''' Returns a provider holding every matching row for Code, or Nothing when no rows match or any
    ''' step throws.
    ''' </summary>
    Public Overrides Function GetData(ByVal Code As String, ByVal Count As Integer) As IDataProvider
        Dim dp As CommonDataProvider
        dp = New CommonDataProvider(Me)

        dp.DateMergeType = MergeCycleType.IntraDay
        dp.WeekAdjust = 0

        Try
            Dim dt As DataTable
            Dim sSQLString As String = "SELECT * FROM RTDATA WHERE Stock = " & EncloseStrInQuotes(Code)
            If FromDate <> DateTime.MinValue And TillDate <> DateTime.MaxValue Then
                sSQLString = sSQLString & " AND TickDate BETWEEN " & EncloseStrInQuotes(Format(FromDate, "yyyyMMdd")) & " AND " & EncloseStrInQuotes(Format(TillDate, "yyyyMMdd"))
            End If
            sSQLString = sSQLString & "ORDER BY TickDate, TickTime"
            dt = OleDBLibrary.GetDataTable(sSQLString, "T", Main.gsIDConStr, Nothing, 0)
            ' An empty windowed result is retried over the symbol's full history, so a chart still
            ' shows older data when the window holds no ticks.
            If dt.Rows.Count = 0 And Not DoNotLoadFullDataIfNoDataInLast5Days = True Then
                If FromDate <> DateTime.MinValue And TillDate <> DateTime.MaxValue Then
                    dt.Dispose()
                    sSQLString = "SELECT * FROM RTDATA WHERE Stock = " & EncloseStrInQuotes(Code)
                    sSQLString = sSQLString & "ORDER BY TickDate, TickTime"
                    dt = OleDBLibrary.GetDataTable(sSQLString, "T", Main.gsIDConStr, Nothing, 0)
                End If
            End If

            If dt.Rows.Count = 0 Then
                GetData = Nothing
                Exit Function
            End If

            ' UBound is the last row index, so each array below gets exactly one slot per row.
            Dim UBound As Integer = dt.Rows.Count - 1

            Dim dDate(UBound) As Double
            Dim dOpen(UBound) As Double
            Dim dHigh(UBound) As Double
            Dim dLow(UBound) As Double
            Dim dClose(UBound) As Double
            Dim dVolume(UBound) As Double
            Dim dOI(UBound) As Double
            Dim sDate As String
            Dim sTime As String
            Dim nIndex As Integer = 0
            For Each objRow As DataRow In dt.Rows
                sDate = GetColumnValue(objRow, "TickDate")
                ' Reorders yyyyMMdd into dd.MM.yyyy: characters 6–7 give the day, 4–5 the month
                ' and 0–3 the year. A value shorter than eight characters throws here, which the
                ' Catch turns into a message and a Nothing result.
                sDate = sDate.Substring(6, 2) & "." & sDate.Substring(4, 2) & "." & sDate.Substring(0, 4)
                sTime = GetColumnValue(objRow, "TickTime")

                ' ToOADate stores the combined date and time as a Double day count, the same
                ' numeric form as the price arrays.
                dDate(nIndex) = (DateLibrary.ConvertDateInternalToVB(sDate, sTime)).ToOADate()
                ' Val yields 0 for text that does not start with a number, so malformed cells
                ' become zero prices rather than errors.
                dOpen(nIndex) = Val(GetColumnValue(objRow, "OPENRATE"))
                dHigh(nIndex) = Val(GetColumnValue(objRow, "HIGHRATE"))
                dLow(nIndex) = Val(GetColumnValue(objRow, "LOWRATE"))
                dClose(nIndex) = Val(GetColumnValue(objRow, "CLOSERATE"))
                dVolume(nIndex) = Val(GetColumnValue(objRow, "StockVolume"))
                dOI(nIndex) = Val(GetColumnValue(objRow, "OkToDownload"))
                nIndex += 1
            Next

            ' The arrays are passed in this fixed sequence, so reordering them changes which
            ' values the provider receives in each position.
            dp.LoadBinary(New Double()() {dOpen, dHigh, dLow, dClose, dVolume, dDate})
            dp.LoadBinary("OI", dOI)

            dt = Nothing

            Return dp
        Catch ex As Exception
            ' The error is shown to the user and swallowed; execution falls through to Return
            ' Nothing.
            MsgBox(ex.Message)
        End Try
        Return Nothing
    End Function

    Public Function GetTable(Optional ByVal sSymbol As String = "") As System.Data.DataTable
        Dim dtNew As New DataTable
        dtNew.Columns.Add("Symbol")
        dtNew.Columns.Add("Name")
        dtNew.Columns.Add("time_frame", System.Type.GetType("System.Byte"))
        dtNew.Columns.Add("ida_time")
        dtNew.Columns.Add("FirstDate", System.Type.GetType("System.DateTime"))
        dtNew.Columns.Add("LastDate", System.Type.GetType("System.DateTime"))
        dtNew.Columns.Add("CommodityYN")

        ' MIN and MAX on the text TickDate give the earliest and latest days because yyyyMMdd text
        ' sorts in date order.
        Dim sSQLString As String = "SELECT Stock, MIN(TickDate) AS FDate, MAX(TickDate) AS TDate, CommodityYN FROM RTDATA GROUP BY Stock, CommodityYN"
        If sSymbol <> "" Then
            ' The sentinel values select a group of symbols instead of one symbol.
            If sSymbol = "@@COM@@" Then
                sSQLString = sSQLString & " HAVING CommodityYN = 1"
            ElseIf sSymbol = "@@STK@@" Then
                sSQLString = sSQLString & " HAVING CommodityYN = 0"
            ElseIf sSymbol = "@@OPT@@" Then
                ' OptionYN is not a grouped column, so its filter is spliced in as a WHERE clause
                ' before GROUP BY.
                sSQLString = sSQLString.Replace(" GROUP BY", " WHERE OptionYN = 1 GROUP BY")
            Else
                sSQLString = sSQLString & " HAVING Stock = " & EncloseStrInQuotes(sSymbol)
                ' With exactly one of the two settings switched on, the result is narrowed to
                ' stocks or to commodities; equal settings leave it unfiltered.
                If General.GetKeyValue("IntradayActive", "") = "1" And General.GetKeyValue("CommodityIntradayActive", "") = "0" Then
                    sSQLString = sSQLString & " AND CommodityYN = 0"
                ElseIf General.GetKeyValue("IntradayActive", "") = "0" And General.GetKeyValue("CommodityIntradayActive", "") = "1" Then
                    sSQLString = sSQLString & " AND CommodityYN = 1"
                End If

            End If
        Else
            If General.GetKeyValue("IntradayActive", "") = "1" And General.GetKeyValue("CommodityIntradayActive", "") = "0" Then
                sSQLString = sSQLString & " HAVING CommodityYN = 0"
            ElseIf General.GetKeyValue("IntradayActive", "") = "0" And General.GetKeyValue("CommodityIntradayActive", "") = "1" Then
                sSQLString = sSQLString & " HAVING CommodityYN = 1"
            End If
        End If

        Dim dr As OleDbDataReader

        ' The reader is opened before the Try, so it is closed in Finally only once it exists.
        dr = OleDBLibrary.GetDataReader(sSQLString, Main.gsIDConStr, Nothing, 0)

        Dim sFirstDate As String
        Dim sLastDate As String
        Dim dFirstDate As DateTime
        Dim dLastDate As DateTime

        Try
        While dr.Read = True
            sFirstDate = GetColumnValue(dr, "FDate")
            sFirstDate = sFirstDate.Substring(6, 2) & "." & sFirstDate.Substring(4, 2) & "." & sFirstDate.Substring(0, 4)
            dFirstDate = DateLibrary.ConvertDateInternalToVB(sFirstDate, "")

            sLastDate = GetColumnValue(dr, "TDate")
            sLastDate = sLastDate.Substring(6, 2) & "." & sLastDate.Substring(4, 2) & "." & sLastDate.Substring(0, 4)
            dLastDate = DateLibrary.ConvertDateInternalToVB(sLastDate, "")

            ' The symbol fills both Symbol and Name, and every row is marked with the intraday
            ' periodicity and an ida_time of 5.
            dtNew.Rows.Add(GetColumnValue(dr, "Stock"), GetColumnValue(dr, "Stock"), METALIBLib.PERIODICITY.Intraday, 5, dFirstDate, dLastDate, GetColumnValue(dr, "CommodityYN"))
        End While
        Finally
            dr.Close()
        End Try

        Return dtNew
    End Function

    Public Sub MSDataManager()

    End Sub

End Class
