' Shared helpers that convert dates between three forms: internal text laid out as dd.MM.yyyy,
' quoted yyyy-MM-dd literals for SQL text, and DateTime values. Parsing goes by position, so
' internal strings must hold a two-digit day at position 1, a two-digit month at position 4 and a
' four-digit year at position 7. The functions share no state and can be called in any order.
Imports System.Windows.Forms
Public Class DateLibrary
    Public Shared Function ConvertDateInternalToSQL(ByVal InternalDate As String, Optional ByVal sTime As String = "") As String
        If Trim(InternalDate) <> "" Then

            ' Fields are cut by position only and the separators are never checked, so any
            ' dd?MM?yyyy text parses the same way.
            Dim sYr As String = Mid(InternalDate, 7, 4)
            Dim sMo As String = Mid(InternalDate, 4, 2)
            Dim sDay As String = Mid(InternalDate, 1, 2)
            If sTime <> "" Then
                ' The literal starts with a space and carries its own quotes, so callers can
                ' append it directly after an SQL operator.
                Return " '" & sYr & "-" & sMo & "-" & sDay & " " & sTime & "'"
            Else
                Return " '" & sYr & "-" & sMo & "-" & sDay & "'"
            End If
        Else
            ' Blank input gives an empty string, not a NULL literal, so the caller must handle the
            ' missing value.
            Return ""
        End If
    End Function


    Public Shared Function ConvertDateVBToInternal(ByVal dt As DateTime, Optional ByVal bExcludeTime As Boolean = True) As String
        Dim sDate As String
        sDate = Format(dt, "dd.MM.yyyy")
        If bExcludeTime = False Then
            sDate = sDate & " " & Format(dt, "HH:mm:ss")
        End If

        Return sDate

    End Function
    Public Shared Function ConvertDateInternalToVB(ByVal InternalDate As String, Optional sTime As String = "") As DateTime
        Dim dtDate As New DateTime

        ' Blank input returns the default DateTime (year 1, midnight) instead of failing.
        If Trim(InternalDate) <> "" Then
            Dim sYr As String = Mid(InternalDate, 7, 4)
            Dim sMo As String = Mid(InternalDate, 4, 2)
            Dim sDay As String = Mid(InternalDate, 1, 2)
            Dim sHr As String
            Dim sMn As String
            If sTime <> "" Then
                sHr = Mid(sTime, 1, 2)
                ' Minutes run from position 4 to the end, so "HH:mm:ss" yields "mm:ss", and Val
                ' reads only the leading digits before the colon.
                sMn = Mid(sTime, 4)
            Else
                sHr = "00"
                sMn = "00"
            End If

            ' Val gives 0 for non-numeric text, so a malformed month or day makes this constructor
            ' throw.
            dtDate = New DateTime(CInt(Val(sYr)), CInt(Val(sMo)), CInt(Val(sDay)), CInt(Val(sHr)), CInt(Val(sMn)), 0)
        End If

        Return dtDate
    End Function

    Public Shared Function ConvDateTimeSQLToInternal(ByVal sSQLDate As String, ByRef sDate As String, Optional ByRef sTime As String = "") As Boolean

        If sSQLDate <> "" Then
            Try
                ' CDate follows the current culture; on a parse failure both outputs are cleared
                ' and False is returned.
                Dim dt As Date = CDate(sSQLDate)
                sDate = Format(dt, "dd.MM.yyyy")
                sTime = Format(dt, "HH:mm")
                Return True
            Catch ex As Exception
                sDate = ""
                sTime = ""
            End Try

        Else
            sDate = ""
            sTime = ""
        End If
        Return False
    End Function
    Public Shared Function GetLastDayOfMonth(ByVal nYr As Integer, ByVal nMo As Integer) As DateTime

        Dim dtHlp As DateTime
        ' DateSerial rolls month 13 into January of the next year, so nMo = 12 gives 1 January
        ' minus one day, which is 31 December.
        dtHlp = DateSerial(nYr, nMo + 1, 1)

        Dim dtLast As DateTime = dtHlp.AddDays(-1)

        Return dtLast
    End Function

    Public Shared Function FormatHour(ByVal ts As DateTime) As String
        FormatHour = Format(ts, "HH:mm")
    End Function

    Public Shared Function WeekOfMonth(ByVal indate As Date) As Integer
        ' The week-of-year number of the first of the month is subtracted from the date's own,
        ' plus one, so days in the first calendar week give 1.
        WeekOfMonth = (DatePart("ww", indate) - DatePart("ww", DateSerial(DatePart("yyyy", indate), DatePart("m", indate), 1))) + 1
    End Function
End Class
