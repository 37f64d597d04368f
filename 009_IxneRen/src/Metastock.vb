' Reads security lists and price bars for market symbols from two sources: MetaStock-format
' folders through MSDataManager, and a database through DBDataManager, plus direct OleDb queries
' for group membership and single ticks. Most lookups scan the manager's master table for the
' first row whose symbol matches after both sides pass through RemoveUnPrintableChars, then load
' that symbol's bars as a CommonDataProvider and read OPEN, HIGH, LOW, CLOSE, VOLUME and DATE
' columns by index, where index Count - 1 is the newest bar. Results go back through ByRef
' parameters, and an Integer status of 0 means the symbol was found while 1 means an empty symbol,
' no match or an exception. Bar dates are OLE Automation doubles, turned into "dd.MM.yyyy" and
' "HH:mm" text for callers.
Imports System.IO
Imports System.Data.OleDb
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance.Win
Imports BELRATO.DataLibrary
Imports BELRATO.DateLibrary
Imports BELRATO.OleDBLibrary


Module Metastock
    ''' <summary>
    ''' Fills the outputs from the provider: first and last bar dates, plus the OHLCV of the newest
    ''' bar. A null provider, an empty provider or any exception gives empty date strings and zero
    ''' prices. Afterwards the provider's data is cleared and the caller's reference is set to
    ''' Nothing through ByRef, so the caller cannot read the bars again after this call.
    ''' </summary>
    Public Sub GetLastRecordInfoWithDateRange(ByRef idp As CommonDataProvider, ByRef dOpen As Double, ByRef dHigh As Double, ByRef dLow As Double, ByRef dClose As Double, ByRef dVolume As Double, ByRef sFirstDate As String, ByRef sLastDate As String)
        Try
            If Not idp Is Nothing Then General.LogString("GetLastRecordInfoWithDateRange" & idp.Count.ToString & vbNewLine)
            If Not idp Is Nothing Then
                If idp.Count > 0 Then
                    ' Index 0 is the oldest bar and Count - 1 the newest, so the two dates span
                    ' the whole series that was loaded.
                    sFirstDate = Format(Date.FromOADate(idp.Item("DATE")(0)), "dd.MM.yyyy")
                    sLastDate = Format(Date.FromOADate(idp.Item("DATE")(idp.Count - 1)), "dd.MM.yyyy")
                    dOpen = idp.Item("OPEN")(idp.Count - 1)
                    dHigh = idp.Item("HIGH")(idp.Count - 1)
                    dLow = idp.Item("LOW")(idp.Count - 1)
                    dClose = idp.Item("CLOSE")(idp.Count - 1)
                    dVolume = idp.Item("VOLUME")(idp.Count - 1)
                Else
                    sFirstDate = ""
                    sLastDate = ""
                    dOpen = 0
                    dHigh = 0
                    dLow = 0
                    dClose = 0
                    dVolume = 0
                End If
            Else
                sFirstDate = ""
                sLastDate = ""
                dOpen = 0
                dHigh = 0
                dLow = 0
                dClose = 0
                dVolume = 0
            End If
            idp.ClearData()
        Catch ex As Exception
            General.LogString("GetLastRecordInfoWithDateRange" & ex.Message & vbNewLine)
            sFirstDate = ""
            sLastDate = ""
            dOpen = 0
            dHigh = 0
            dLow = 0
            dClose = 0
            dVolume = 0
        End Try
        idp = Nothing
    End Sub

    ''' <summary>
    ''' Returns True and that bar's OHLCV when a bar's stored date equals dtCompareDate exactly.
    ''' Otherwise it returns False and leaves every output at -1, which callers can test as "not
    ''' found". Exceptions are swallowed and also give False.
    ''' </summary>
    Public Function GetDataForDate(ByVal dtCompareDate As Date, _
                                   ByRef idp As CommonDataProvider, _
                                    ByRef dOpen As Double, ByRef dHigh As Double, ByRef dLow As Double, _
                                    ByRef dClose As Double, ByRef dVolume As Double) As Boolean

        dOpen = -1
        dHigh = -1
        dLow = -1
        dClose = -1
        dVolume = -1
        GetDataForDate = False
        Try
            If Not idp Is Nothing Then
                Dim nCnt As Integer
                ' Scans newest to oldest, so the latest bar with that exact stamp wins if stamps
                ' repeat.
                For nCnt = idp.Count - 1 To 0 Step -1
                    ' This is an exact floating-point match on the OADate, time of day included. A
                    ' dtCompareDate at midnight matches only bars stamped at midnight, and a bar
                    ' stamped later the same day has a larger fractional value and is skipped.
                    If idp.Item("DATE")(nCnt) = dtCompareDate.ToOADate Then
                        dOpen = idp.Item("OPEN")(nCnt)
                        dHigh = idp.Item("HIGH")(nCnt)
                        dLow = idp.Item("LOW")(nCnt)
                        dClose = idp.Item("CLOSE")(nCnt)
                        dVolume = idp.Item("VOLUME")(nCnt)
                        GetDataForDate = True
                        Exit Function
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Looks up a symbol in the MetaStock folder at sPath and returns its name, periodicity,
    ''' interval, data file name and date range, plus the newest close and volume. It returns 0 when
    ''' the symbol is found and 1 otherwise.
    ''' </summary>
    Public Function GetSecurityMasterInformation(ByVal sPath As String, _
                            ByRef sSecName As String, ByVal sSecSymbol As String, ByRef sFirstDate As String, _
                            ByRef sLastDate As String, ByRef Periodicity As Easychart.Finance.DataProvider.MetaStockTimeFrame, _
                            ByRef Interval As Short, Optional ByRef dClose As Double = 0, Optional ByRef dVolume As Double = 0, Optional ByRef sFilename As String = "") As Integer
        Dim nRetVal As Integer = 1
        If sSecSymbol = "" Then Return nRetVal
        sSecName = ""

        Try
            Dim ms As New MSDataManager(sPath)
            ' Set before the scan, so sFilename is filled even when no master row matches.
            sFilename = Path.GetFileName(ms.LookupDataFile(sSecSymbol, Nothing))
            Dim dt As DataTable = ms.GetTable
            Dim row As DataRow
            For Each row In dt.Rows
                If sSecSymbol = RemoveUnPrintableChars(GetColumnValue(row, "Symbol")) Then

                    sSecName = RemoveUnPrintableChars(GetColumnValue(row, "name"))
                    ' Periodicity works as input and output. A caller that passes Minutes keeps
                    ' Minutes, and any other value is replaced by the row's time_frame.
                    If Periodicity <> MetaStockTimeFrame.Minutes Then 'if really need itraday don't report it as secuirty when only filename is desired
                        Periodicity = GetColumnValue(row, "time_frame")
                    End If
                    Interval = GetColumnValue(row, "ida_time")
                    ' In admin mode the interval from the row is discarded and a fixed 5 is
                    ' reported.
                    If gbAdminMode Then
                        Interval = 5
                    End If

                    Dim idp As CommonDataProvider
                    idp = ms.Item(sSecSymbol)
                    Dim d1, d2, d3 As Double
                    ' Open, high and low go into throwaway locals, because only close, volume and
                    ' the date range are returned. The call also clears and releases idp.
                    GetLastRecordInfoWithDateRange(idp, d1, d2, d3, dClose, dVolume, sFirstDate, sLastDate)
                    nRetVal = 0
                    Exit For
                End If
            Next
            ms = Nothing
        Catch ex As Exception
            nRetVal = 1
        End Try
        Return nRetVal
    End Function
    ''' <summary>
    ''' Database counterpart of GetSecurityMasterInformation. Periodicity becomes IntraDay unless
    ''' the caller passed Minutes, the interval comes from nRepeat, and bCommodity is set from the
    ''' CommodityYN column.
    ''' </summary>
    Public Function GetSecurityMasterInformation_ID(ByRef sSecName As String, ByVal sSecSymbol As String, ByRef sFirstDate As String, _
                            ByRef sLastDate As String, ByRef Periodicity As Easychart.Finance.DataProvider.MetaStockTimeFrame, _
                            ByRef Interval As Short, Optional ByRef dClose As Double = 0, Optional ByRef dVolume As Double = 0, Optional ByRef sFilename As String = "", Optional ByVal nRepeat As Integer = 5, Optional ByRef bCommodity As Boolean = False) As Integer
        Dim nRetVal As Integer = 1
        If sSecSymbol = "" Then Return nRetVal
        sSecName = ""

        Try
            Dim ms As New DBDataManager
            ' Unlike GetStockRow, this passes the symbol to GetTable, and the loop below still
            ' checks for an exact symbol match.
            Dim dt As DataTable = ms.GetTable(sSecSymbol)
            Dim row As DataRow
            For Each row In dt.Rows

                If sSecSymbol = RemoveUnPrintableChars(GetColumnValue(row, "Symbol")) Then
                    sSecName = RemoveUnPrintableChars(GetColumnValue(row, "name"))
                    If Periodicity <> MetaStockTimeFrame.Minutes Then 'if really need itraday don't report it as secuirty when only filename is desired
                        Periodicity = MetaStockTimeFrame.IntraDay
                    End If
                    Interval = GetColumnValue(row, "ida_time")
                    Interval = nRepeat

                    Dim idp As CommonDataProvider
                    idp = ms.Item(sSecSymbol)
                    ' The bar cycle is changed before the bars are read. This is the same pattern
                    ' the tick functions below use with a repeat of nRepeat.
                    idp.DataCycle.CycleBase = CType(2, DataCycleBase)
                    idp.DataCycle.Repeat = nRepeat
                    Dim d1, d2, d3 As Double
                    GetLastRecordInfoWithDateRange(idp, d1, d2, d3, dClose, dVolume, sFirstDate, sLastDate)

                    Dim s As String

                    ' The dates computed from the bars are overwritten here by the master row's
                    ' FirstDate and LastDate, converted through ConvDateTimeSQLToInternal. The
                    ' row, not the loaded bars, therefore decides the reported range.
                    s = GetColumnValue(row, "FirstDate")
                    ConvDateTimeSQLToInternal(s, sFirstDate, "")
                    s = GetColumnValue(row, "LastDate")
                    ConvDateTimeSQLToInternal(s, sLastDate, "")

                    idp = Nothing

                    nRetVal = 0

                    ' Only the exact text "1" counts as a commodity. Any other value, including
                    ' null converted by CStr, gives False.
                    If CStr(GetColumnValue(row, "CommodityYN")) = "1" Then
                        bCommodity = True
                    Else
                        bCommodity = False
                    End If
                    Exit For
                End If
            Next
            ms = Nothing
        Catch ex As Exception
            General.LogString(ex.Message)
            nRetVal = 1
        End Try
        Return nRetVal
    End Function

    ''' <summary>
    ''' Reads name, periodicity, interval and date range from the master row alone, without loading
    ''' bars. When the caller passes a manager it is reused. Otherwise a temporary one is opened on
    ''' sPath.
    ''' </summary>
    Public Function GetSecurityInformation(ByRef ms As MSDataManager, ByVal sPath As String, ByVal sSecSymbol As String, _
                            Optional ByRef sSecName As String = "", Optional ByRef sFirstDate As String = "", _
                            Optional ByRef sLastDate As String = "", Optional ByRef Periodicity As Easychart.Finance.DataProvider.MetaStockTimeFrame = Easychart.Finance.DataProvider.MetaStockTimeFrame.UnKnown, _
                            Optional ByRef Interval As Short = 0) As Integer
        Dim nRetVal As Integer = 1


        Dim msInternal As MSDataManager = ms
        Dim dt As DataTable
        Dim row As DataRow
        If sSecSymbol = "" Then Return nRetVal
        sSecName = ""


        Try
            If msInternal Is Nothing Then msInternal = New MSDataManager(sPath)
            row = GetStockRow(msInternal, sSecSymbol)
            If Not row Is Nothing Then
                sSecName = RemoveUnPrintableChars(GetColumnValue(row, "name"))
                If Periodicity <> MetaStockTimeFrame.Minutes Then 'if really need itraday don't report it as secuirty when only filename is desired
                    Periodicity = GetColumnValue(row, "time_frame")
                End If
                Interval = GetColumnValue(row, "ida_time")
                ' CDate parses the stored value using the current culture, and a value that cannot
                ' be parsed throws, so the function returns 1 and logs the message.
                sFirstDate = Format(CDate(GetColumnValue(row, "FirstDate")), "dd.MM.yyyy")
                sLastDate = Format(CDate(GetColumnValue(row, "LastDate")), "dd.MM.yyyy")

                nRetVal = 0
            End If

            ' Only the locally created manager is dropped. A manager supplied by the caller is
            ' left as it was, because ms itself is never reassigned.
            If ms Is Nothing Then msInternal = Nothing
        Catch ex As Exception
            nRetVal = 1
            General.LogString(ex.Message)
        End Try
        Return nRetVal
    End Function

    ''' <summary>
    ''' Database variant that returns only name and date range from the row found by GetStockRow.
    ''' The caller must pass a manager that is not Nothing, or the lookup throws and the result is
    ''' 1.
    ''' </summary>
    Public Function GetSecurityInformation(ByRef ms As DBDataManager, ByVal sSecSymbol As String, _
                            ByRef sSecName As String, ByRef sFirstDate As String, _
                            ByRef sLastDate As String) As Integer
        Dim nRetVal As Integer = 1

        Dim dt As DataTable
        Dim row As DataRow

        If sSecSymbol = "" Then Return nRetVal
        sSecName = ""

        Try
            row = GetStockRow(ms, sSecSymbol)
            If Not row Is Nothing Then
                sSecName = RemoveUnPrintableChars(GetColumnValue(row, "name"))
                sFirstDate = Format(CDate(GetColumnValue(row, "FirstDate")), "dd.MM.yyyy")
                sLastDate = Format(CDate(GetColumnValue(row, "LastDate")), "dd.MM.yyyy")

                nRetVal = 0
            End If

        Catch ex As Exception
            nRetVal = 1
            General.LogString(ex.Message)
        End Try
        Return nRetVal
    End Function


    ''' <summary>
    ''' Linear search of the master table that returns the first row whose cleaned Symbol equals the
    ''' cleaned sSymbol, or Nothing if none matches. Cleaning both sides lets a symbol with stray
    ''' control characters still match.
    ''' </summary>
    Public Function GetStockRow(ByRef ms As MSDataManager, ByVal sSymbol As String) As DataRow
        Dim row As DataRow
        sSymbol = RemoveUnPrintableChars(sSymbol)
        Dim rowRet As DataRow = Nothing
        For Each row In ms.GetTable.Rows
            Debug.WriteLine(GetColumnValue(row, "Symbol"))
            If sSymbol = RemoveUnPrintableChars(GetColumnValue(row, "Symbol")) Then
                rowRet = row
                Exit For
            End If
        Next
        Return rowRet
    End Function

    ''' <summary>
    ''' Same first-match search over the database manager's table.
    ''' </summary>
    Public Function GetStockRow(ByRef ms As DBDataManager, ByVal sSymbol As String) As DataRow
        Dim row As DataRow
        sSymbol = RemoveUnPrintableChars(sSymbol)
        Dim rowRet As DataRow = Nothing
        For Each row In ms.GetTable("").Rows
            Debug.WriteLine(GetColumnValue(row, "Symbol"))
            If sSymbol = RemoveUnPrintableChars(GetColumnValue(row, "Symbol")) Then
                rowRet = row
                Exit For
            End If
        Next
        Return rowRet
    End Function

    ''' <summary>
    ''' Turns a time frame into a display label. Minutes and UnKnown have no case of their own, so
    ''' both fall through to "Unknown".
    ''' </summary>
    Public Function FormatPeriodicity(ByVal iPeriodicity As MetaStockTimeFrame) As String
        Select Case iPeriodicity
            Case MetaStockTimeFrame.IntraDay
                Return "Intraday"
            Case MetaStockTimeFrame.Daily
                Return "Daily"
            Case MetaStockTimeFrame.Weekly
                Return "Weekly"
            Case MetaStockTimeFrame.Monthly
                Return "Monthly"
            Case MetaStockTimeFrame.Quarterly
                Return "Quarterly"
            Case MetaStockTimeFrame.Yearly
                Return "Yearly"
            Case Else
                Return "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' For example, 5 gives "5 minute". No plural is added.
    ''' </summary>
    Public Function GetIntervalString(ByVal iInterval As Short) As String
        Return iInterval.ToString & " minute"
    End Function

    ''' <summary>
    ''' Adds the number of master-table rows in sFolder to nCount, so the caller must set nCount
    ''' first and can total several folders. On error a message is shown and nCount is left
    ''' unchanged.
    ''' </summary>
    Public Sub AddSecurityCountInFolder(ByVal sFolder As String, ByRef nCount As Integer)
        Dim dt As DataTable
        Try
            Dim ms As New MSDataManager(sFolder)
            If Not ms Is Nothing Then
                dt = ms.GetTable
                If Not dt Is Nothing Then
                    nCount = nCount + dt.Rows.Count
                End If
            End If
        Catch ex As Exception
            GenericErrorMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the member count of the group to nCount, which accumulates in the same way as
    ''' AddSecurityCountInFolder.
    ''' </summary>
    Public Sub AddSecurityCountInGroup(ByVal sGroup As String, ByRef nCount As Integer)
        Dim sSQL As String = "SELECT COUNT(*) AS CNT FROM GroupDetail WHERE GroupName = " & EncloseStrInQuotes(sGroup)
        Dim datareader As OleDbDataReader = _
               GetDataReader(sSQL, gsConStr)
        Do While datareader.Read()
            ' COUNT(*) returns a single row. Val yields 0 for anything that is not numeric, so a
            ' null count adds nothing.
            nCount = nCount + Val(GetColumnValue(datareader, "CNT"))
        Loop
        datareader.Close()
    End Sub

    ''' <summary>
    ''' Returns all GroupDetail rows for the group in a table named "T". The group "BSE" is sorted
    ''' by Name and every other group by Symbol.
    ''' </summary>
    Public Function GetStocksInGroup(ByVal sGroup As String) As DataTable
        If sGroup = "BSE" Then
            Return GetDataTable("SELECT * FROM GroupDetail WHERE GroupName = " & EncloseStrInQuotes(sGroup) & " ORDER BY Name", "T", gsConStr)
        Else
            Return GetDataTable("SELECT * FROM GroupDetail WHERE GroupName = " & EncloseStrInQuotes(sGroup) & " ORDER BY Symbol", "T", gsConStr)
        End If
    End Function

    ''' <summary>
    ''' Returns the newest bar of a symbol in a MetaStock folder as date, time, open, close and
    ''' volume. On request it also returns the second-newest bar and the close of the last bar from
    ''' an earlier calendar day. The result is 0 once the symbol row is found, even if reading bars
    ''' fails.
    ''' </summary>
    Public Function GetLastTickInformation(ByVal sPath As String, ByVal sSecSymbol As String, ByRef sDate As String, ByRef sTime As String, ByRef dClose As Double, ByRef dVolume As Double, ByVal bAlsoSecondLast As Boolean, ByRef dPrevClose As Double, ByRef dPrevVolume As Double, ByVal bGetPrevDayCloseAsWell As Boolean, ByRef dPrevDayClose As Double, ByRef sSecName As String, Optional ByRef dOpen As Double = 0) As Integer
        Dim nRetVal As Integer = 1

        If sSecSymbol = "" Then Return nRetVal


        sDate = ""
        sTime = ""
        dPrevClose = 0
        dPrevVolume = 0

        dClose = 0
        dVolume = 0
        dOpen = 0

        Try
            Dim ms As New MSDataManager(sPath)
            Dim dt As DataTable = ms.GetTable
            Dim row As DataRow
            For Each row In dt.Rows
                If sSecSymbol = RemoveUnPrintableChars(GetColumnValue(row, "Symbol")) Then
                    Dim idp As CommonDataProvider
                    sSecName = GetColumnValue(row, "name")
                    Try
                        idp = ms.Item(sSecSymbol)
                        If Not idp Is Nothing Then
                            If idp.Count > 0 Then
                                ' The cycle is set before any value is read, so the values below
                                ' come from the provider after that change.
                                idp.DataCycle.CycleBase = CType(2, DataCycleBase)
                                idp.DataCycle.Repeat = 5
                                sDate = Format(Date.FromOADate(idp.Item("DATE")(idp.Count - 1)), "dd.MM.yyyy")
                                sTime = Format(Date.FromOADate(idp.Item("DATE")(idp.Count - 1)), "HH:mm")
                                dClose = idp.Item("CLOSE")(idp.Count - 1)
                                dVolume = idp.Item("VOLUME")(idp.Count - 1)
                                dOpen = idp.Item("OPEN")(idp.Count - 1)
                                ' The Count >= 2 guard keeps index Count - 2 valid. With a single
                                ' bar the previous values stay 0.
                                If bAlsoSecondLast And idp.Count >= 2 Then
                                    dPrevClose = idp.Item("CLOSE")(idp.Count - 2)
                                    dPrevVolume = idp.Item("VOLUME")(idp.Count - 2)
                                End If


                                dPrevDayClose = 0
                                If bGetPrevDayCloseAsWell Then
                                    Dim nCnt As Integer
                                    ' Walks back from the newest bar to the first one whose date
                                    ' text differs from sDate. For example, if the newest bars run
                                    ' from 09:15 to 11:00 today and the one before them is
                                    ' yesterday's 15:30 bar, that bar's close is returned. If
                                    ' every bar is from the same day, the result stays 0.
                                    For nCnt = idp.Count - 1 To 0 Step -1
                                        If Format(Date.FromOADate(idp.Item("DATE")(nCnt)), "dd.MM.yyyy") <> sDate Then
                                            dPrevDayClose = idp.Item("CLOSE")(nCnt)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                        idp.ClearData()
                    Catch exNew As Exception
                        General.LogString("GetLastTickInformation 2: " & exNew.Message)
                        sDate = ""
                        sTime = ""
                        dClose = 0
                        dVolume = 0
                    End Try
                    idp = Nothing
                    nRetVal = 0
                    Exit For
                End If
            Next
            ms = Nothing
        Catch ex As Exception
            General.LogString("GetLastTickInformation 1: " & ex.Message)
            nRetVal = 1
        End Try
        Return nRetVal
    End Function

    ''' <summary>
    ''' Here sDate and sTime are inputs: the day and a cut-off time. The function returns in dVolume
    ''' the total volume from that day's 10:00 bar up to and including the cut-off bar. dClose is
    ''' never filled and stays -1, and dVolume stays -1 when no bar is stamped exactly at 10:00 on
    ''' that day.
    ''' </summary>
    Public Function GetLastTickInformation_Custom(ByVal sPath As String, ByVal sSecSymbol As String, _
            ByRef sDate As String, ByRef sTime As String, ByRef dClose As Double, _
            ByRef dVolume As Double, ByVal bAlsoSecondLast As Boolean, ByRef dPrevClose As Double, _
            ByRef dPrevVolume As Double, ByVal bGetPrevDayCloseAsWell As Boolean, _
            ByRef dPrevDayClose As Double, ByRef sSecName As String) As Integer

        Dim row As DataRow

        Dim nRetVal As Integer = 1

        If sSecSymbol = "" Then Return nRetVal

        ' The 10:00 time is fixed, so the sum always starts at the bar stamped 10:00, per the
        ' comment above, later than a 9:15 session start.
        Dim dtCompare As Date = ConvertDateInternalToVB(sDate, "10:00") 'take dummy time as 10:00 for comparision for set start time which is > 9:15 dtTime as time 
        Dim dtTime As Date = ConvertDateInternalToVB(sDate, sTime)


        dPrevClose = 0
        dPrevVolume = 0

        dClose = -1
        dVolume = -1

        Try
            Dim idp As CommonDataProvider
            Dim nCnt As Integer
            Dim sTickDateTmp As String
            Dim sTickTimeTmp As String
            Dim ms As New DBDataManager
            Dim dt As DataTable = ms.GetTable("")
            For Each row In dt.Rows
                If sSecSymbol = RemoveUnPrintableChars(GetColumnValue(row, "Symbol")) Then
                    sSecName = GetColumnValue(row, "name")
                    Try
                        idp = ms.Item(sSecSymbol)
                        If Not idp Is Nothing Then
                            If idp.Count > 0 Then
                                idp.DataCycle.CycleBase = CType(2, DataCycleBase)
                                idp.DataCycle.Repeat = 5
                                ' Searches newest to oldest for the bar whose timestamp equals
                                ' 10:00 on sDate exactly. Bars at other times, or bars with
                                ' slightly different stored values, do not match.
                                For nCnt = idp.Count - 1 To 0 Step -1
                                    sTickDateTmp = Format(Date.FromOADate(idp.Item("DATE")(nCnt)), "dd.MM.yyyy")
                                    sTickTimeTmp = Format(Date.FromOADate(idp.Item("DATE")(nCnt)), "HH:mm")
                                    If dtCompare = Date.FromOADate(idp.Item("DATE")(nCnt)) Then 'same date
                                        Dim nCntTmp As Integer
                                        dVolume = 0
                                        ' Moves forward from the 10:00 bar and adds volume while
                                        ' bars are not later than dtTime. With 5-minute bars and a
                                        ' cut-off of 11:00, bars 10:00 through 11:00 are summed,
                                        ' which is 13 bars. The first later bar stops the loop.
                                        For nCntTmp = nCnt To idp.Count - 1
                                            If Date.FromOADate(idp.Item("DATE")(nCntTmp)) <= dtTime Then
                                                dVolume = dVolume + idp.Item("VOLUME")(nCntTmp)
                                            Else
                                                Exit For
                                            End If
                                        Next
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                        idp.ClearData()
                    Catch exNew As Exception
                        General.LogString("GetLastTickInformation_Custom 2: " & exNew.Message)
                    End Try
                    idp = Nothing
                    nRetVal = 0
                    Exit For
                End If
            Next
            ms = Nothing
        Catch ex As Exception
            General.LogString("GetLastTickInformation 1: " & ex.Message)
            nRetVal = 1
        End Try
        Return nRetVal
    End Function

    ''' <summary>
    ''' Rearranges an 8-character yyyyMMdd string into dd.MM.yyyy by position, with no validation. A
    ''' shorter string makes Substring throw.
    ''' </summary>
    Public Function DateFromYYMMDDToInternalFormat(ByVal sDate As String) As String
        Return sDate.Substring(6, 2) & "." & sDate.Substring(4, 2) & "." & sDate.Substring(0, 4)
    End Function
    ''' <summary>
    ''' The reverse of the above, for a 10-character dd.MM.yyyy string. Positions 2 and 5 are
    ''' assumed to be separators and are skipped.
    ''' </summary>
    Public Function DateFromInternalFormatToYYYYMMDD(ByVal sDate As String) As String
        Return sDate.Substring(6, 4) & sDate.Substring(3, 2) & sDate.Substring(0, 2)
    End Function


    ''' <summary>
    ''' Database version of GetLastTickInformation. It also returns the newest bar's high and low,
    ''' uses nRepeat for the cycle and sets sSecName to the symbol itself. No master row is checked,
    ''' so the result is 0 even when no bars load, and the optional price outputs then keep their
    ''' incoming values.
    ''' </summary>
    Public Function GetLastTickInformation_ID(ByVal sSecSymbol As String, ByRef sDate As String, ByRef sTime As String, ByRef dClose As Double, _
                                              ByRef dVolume As Double, ByVal bAlsoSecondLast As Boolean, ByRef dPrevClose As Double, _
                                              ByRef dPrevVolume As Double, ByVal bGetPrevDayCloseAsWell As Boolean, _
                                              ByRef dPrevDayClose As Double, ByRef sSecName As String, Optional ByVal nRepeat As Integer = 5, Optional ByRef dOpen As Double = -1, Optional ByRef dHigh As Double = -1, Optional ByRef dLow As Double = -1 _
                                              ) As Integer
        Dim nRetVal As Integer = 1

        If sSecSymbol = "" Then Return nRetVal


        sDate = ""
        sTime = ""
        dPrevClose = 0
        dPrevVolume = 0

        dClose = 0
        dVolume = 0

        Try
            Dim idp As CommonDataProvider
            Dim ms As New DBDataManager

            With ms
                ' Limits loading to the last five calendar days up to today. Because of this, the
                ' previous-day close below can only come from bars inside that window.
                .FromDate = Now.Date.AddDays(-5)
                .TillDate = Now.Date
                .DoNotLoadFullDataIfNoDataInLast5Days = True
            End With

            sSecName = sSecSymbol

            Try
                idp = ms.Item(sSecSymbol)
                If Not idp Is Nothing Then
                    If idp.Count > 0 Then
                        idp.DataCycle.CycleBase = CType(2, DataCycleBase)
                        idp.DataCycle.Repeat = nRepeat
                        sDate = Format(Date.FromOADate(idp.Item("DATE")(idp.Count - 1)), "dd.MM.yyyy")
                        sTime = Format(Date.FromOADate(idp.Item("DATE")(idp.Count - 1)), "HH:mm")
                        dClose = idp.Item("CLOSE")(idp.Count - 1)
                        dHigh = idp.Item("HIGH")(idp.Count - 1)
                        dLow = idp.Item("LOW")(idp.Count - 1)
                        dOpen = idp.Item("OPEN")(idp.Count - 1)
                        dVolume = idp.Item("VOLUME")(idp.Count - 1)
                        If bAlsoSecondLast And idp.Count >= 2 Then
                            dPrevClose = idp.Item("CLOSE")(idp.Count - 2)
                            dPrevVolume = idp.Item("VOLUME")(idp.Count - 2)
                        End If

                        dPrevDayClose = 0
                        If bGetPrevDayCloseAsWell Then
                            Dim nCnt As Integer
                            For nCnt = idp.Count - 1 To 0 Step -1
                                If Format(Date.FromOADate(idp.Item("DATE")(nCnt)), "dd.MM.yyyy") <> sDate Then
                                    dPrevDayClose = idp.Item("CLOSE")(nCnt)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
                idp.ClearData()
            Catch exNew As Exception
                General.LogString("GetLastTickInformation_ID 2: " & exNew.Message)
                sDate = ""
                sTime = ""
                dClose = 0
                dVolume = 0
            End Try
            idp = Nothing
            nRetVal = 0
            ms = Nothing
        Catch ex As Exception
            General.LogString("GetLastTickInformation_ID 1: " & ex.Message)
            nRetVal = 1
        End Try
        Return nRetVal
    End Function
    ''' <summary>
    ''' Looks up one tick in RTData by stock, date and time text compared exactly in the query, and
    ''' returns True with its CloseRate if a row exists. dClose is left unchanged when no row
    ''' matches.
    ''' </summary>
    Public Function GetSpecifyTickValue(ByVal sStock As String, ByVal sDate As String, ByVal sTime As String, ByRef dClose As Double) As Boolean
        'IDA Related Read
        Dim datareader As OleDbDataReader
        Dim bTick As Boolean
        Dim sSQL As String
        sSQL = "SELECT * FROM RTData WHERE Stock = " & EncloseStrInQuotes(sStock)
        sSQL = sSQL & " AND TickDate = " & EncloseStrInQuotes(sDate)
        sSQL = sSQL & " AND TickTime = " & EncloseStrInQuotes(sTime)

        datareader = _
               GetDataReader(sSQL, gsIDConStr)
        If datareader.Read() Then
            bTick = True
            dClose = Val(GetColumnValue(datareader, "CloseRate"))
        Else
            bTick = False
        End If
        datareader.Close()
        datareader = Nothing

        Return bTick
    End Function
    ''' <summary>
    ''' Picks the price that the combo box's selected index names for bar i. Index 4 is the midpoint
    ''' of open and close, not of high and low. Any other index, including -1 when nothing is
    ''' selected, shows a message box and returns 0.
    ''' </summary>
    Public Function GetSLCompareValue(ByRef idp As IDataProvider, ByVal i As Integer, ByRef cboApplyOn As ComboBox) As Double
        Select Case cboApplyOn.SelectedIndex
            Case 0 'OPEN
                Return idp.Item("OPEN")(i)
            Case 1 'HIGH
                Return idp.Item("HIGH")(i)
            Case 2 'LOW
                Return idp.Item("LOW")(i)
            Case 3 'CLOSE
                Return idp.Item("CLOSE")(i)
            Case 4 'MEDPRICE
                Return (idp.Item("OPEN")(i) + idp.Item("CLOSE")(i)) / 2
            Case Else
                MsgBox("Error in ")
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Chooses a base price in the same way as the overload above and offsets it by the stop-loss
    ''' amount: down for a buy, up for a sell. For example, close 100 with amount 2 gives 98 for a
    ''' buy and 102 for a sell.
    ''' </summary>
    Public Function GetSLCompareValue(ByVal dOpen As Double, ByVal dHigh As Double, ByVal dLow As Double, ByVal dClose As Double, ByRef cboApplyOn As ComboBox, ByVal bBuy As Boolean, ByVal dStopLossAmount As Double) As Double
        Dim dResult As Double = 0
        Select Case cboApplyOn.SelectedIndex
            Case 0 'OPEN
                dResult = dOpen
            Case 1 'HIGH
                dResult = dHigh
            Case 2 'LOW
                dResult = dLow
            Case 3 'CLOSE
                dResult = dClose
            Case 4 'MEDPRICE
                dResult = (dOpen + dClose) / 2
            ' After the message the base stays 0, so the result is just minus or plus
            ' dStopLossAmount.
            Case Else
                MsgBox("Error finding stop loss value")
        End Select
        If bBuy Then
            dResult = dResult - dStopLossAmount
        Else
            dResult = dResult + dStopLossAmount
        End If

        Return dResult
    End Function

End Module
