' Provides a date entry box with a calendar button that accepts shorthand input and rewrites it as
' a separated day, month and year string. Input from the Text property, focus loss or the button
' goes through CheckDate to VerifyAndFormatDate. VerifyAndFormatDate calls BreakUpDate to split
' the entry by its length and separator positions, checks the ranges and formats the result,
' rebasing two-digit years through AdjustCenturyForDate in day-first mode. The separator, the
' DtFormat order and the month and year given to SetCurrentMonth and SetCurrentYear are shared
' state read during parsing. The button path turns the text into a Date for the calendar dialog
' and turns the chosen date back into the same string form.
Option Strict On

Public Class DateControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only read by BreakUpDate for one- or two-character entries that give just a day; at -1 the
    ''' month comes from the system clock instead.
    ''' </summary>
    Private mnCurrentMonth As Integer = -1   ' Holds current month so far. -1 means no month. Used when user enters date.
    ''' <summary>
    ''' Read in the same day-only cases as the month; at -1 the current year from the clock is used.
    ''' </summary>
    Private mnCurrentYear As Integer = -1    ' Holds current year so far. -1 means no year. Used when user enters date.
    ''' <summary>
    ''' Parsing looks for it at fixed character positions, and all formatted output is joined with
    ''' it; the constructor sets it to "/".
    ''' </summary>
    Private sSeperater As String             ' Seperartor used for date. Either "/" or "-" or "."
    ''' <summary>
    ''' Decides whether the first number group is read as day or month and which comes first in the
    ''' output; only day-first output gets the two-digit-year century adjustment.
    ''' </summary>
    Public DtFormat As enmDateFormat         ' xx/xx/4-digit [Indian format] OR xx/xx/4-digit [US Format]
    Public Enum enmDateFormat
        DDMMYYYY
        MMDDYYYY
    End Enum
    '
    Public Event DataChanged()      ' Date control raises this when text changes
    Public Event KeyUpFired(ByVal Key As Keys)  ' Keyup on Text Box
    '
    ' * * This property allows user to determine whether the month is currently displayed
    ' * * so that it is not treated as referring to the next year when a month number is entered
    Public Sub SetCurrentMonth(ByVal nMonth As Integer)
        ' Passing -1 makes day-only entries fall back to the month from the system clock.
        mnCurrentMonth = nMonth
    End Sub
    '
    ' * * This property allows user to determine whether the year is currently displayed
    ' * * so that it is not treated as referring to the next year when a month & date are entered
    Public Sub SetCurrentYear(ByVal nYear As Integer)
        ' Passing -1 makes day-only entries fall back to the year from the system clock.
        mnCurrentYear = nYear
    End Sub
    '
    Public Property seperater() As String
        Get
            seperater = sSeperater
        End Get
        Set(ByVal Value As String)
            ' Changing it does not reformat text already in the box; only the next parse and
            ' format use the new separator.
            sSeperater = Value
        End Set
    End Property

    ' Constructor
    Public Sub New()
        ' Defaults are a slash separator and day-first order; a host changes them through
        ' seperater and DtFormat after construction.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        sSeperater = "/"
        DtFormat = enmDateFormat.DDMMYYYY
    End Sub

    Private Sub CalendarControl_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Sized from the child controls so the text box and button fit side by side with a 5-pixel
        ' margin.
        Width = txtCalendar.Width + btnCalendarSel.Width + 5
        Height = txtCalendar.Height
    End Sub

    ''' <summary>
    ''' Turns VerifyAndFormatDate's code into pass or fail. Blank or whitespace input passes without
    ''' touching sNewDate, and the codes -1, 1, 2 and 3 all fail. Only the remaining code, 0, copies
    ''' the formatted string out.
    ''' </summary>
    Private Function CheckDate(ByVal sDate As String, ByRef sNewDate As String) As Boolean
        Dim sDateFmt As String
        Dim nRetNum As Integer

        If (Trim(sDate) = "") Then
            CheckDate = True
        Else
            nRetNum = VerifyAndFormatDate(sDate, sDateFmt)
            If (nRetNum = 1) Then
                CheckDate = False
            ElseIf (nRetNum = 2) Then
                CheckDate = False
            ElseIf (nRetNum = 3) Then
                CheckDate = False
            ElseIf (nRetNum = -1) Then
                CheckDate = False
            Else
                sNewDate = sDateFmt
                CheckDate = True
            End If
        End If
    End Function
    'This function deduct the date form the input text in string format.
    'It then verifies the date and validate it before sending it to CallenderControl
    Private Function IsValidDateSyantaxExists(ByVal sDate As String) As Boolean
        ' Checks that text is already in the full form this control produces: at least ten
        ' characters, the separator at positions 3 and 6, numeric once the separators are removed,
        ' and accepted by VerifyAndFormatDate. Longer text is cut at the first space, so
        ' "15/03/2026 10:00" is tested as "15/03/2026". Blank text counts as valid.
        Static bSyntaxChecked As Boolean
        Dim bValid As Boolean = False
        Dim str As String

        If (Trim(sDate) = "") Then
            bValid = True
        End If
        If Len(Trim(sDate)) >= 10 Then
            If (Mid(sDate, 3, 1) = sSeperater) And (Mid(sDate, 6, 1) = sSeperater) Then
                str = Trim(sDate)
                If Len(sDate) > 10 Then
                    str = Trim(Mid(sDate, 1, InStr(sDate, " ")))
                End If
                str = Replace(str, sSeperater, "")
                If (IsNumeric(str)) Then
                    str = Trim(sDate)
                    If Len(sDate) > 10 Then
                        str = Trim(Mid(sDate, 1, InStr(sDate, " ")))
                    End If
                    ' Only the return code matters here; the formatted output written back into
                    ' str is not used afterwards.
                    If VerifyAndFormatDate(str, str) = 0 Then
                        bValid = True
                    Else
                        bValid = False
                    End If
                End If
            End If
        End If
        bSyntaxChecked = False
        Return bValid
    End Function

    ''' <summary>
    ''' Returns -1 when BreakUpDate fails or the month or day is out of range, 3 when the year is
    ''' below 1, and 0 otherwise. Once the month check passes, sFormattedDate is written whether or
    ''' not the day is valid.
    ''' </summary>
    Private Function VerifyAndFormatDate(ByVal sUserInputDate As String, ByRef sFormattedDate As String) As Integer
        Dim nDay As Integer, nMonth As Integer, nYear As Integer
        Dim nMonths() As Integer = New Integer() {31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
        Dim nRetNum As Integer = 0
        Dim sDate As String, len_of_date As Integer

        len_of_date = Len(sUserInputDate)
        nRetNum = BreakUpDate(sUserInputDate, nDay, nMonth, nYear) ' breaks up the date
        '
        If (DateAdd("d", 1, DateSerial(nYear, 2, 28)).Day = 29) Then
            nMonths(1) = 29
        End If

        ' The month is checked first because the day limit below indexes nMonths by month minus
        ' one, which needs a month from 1 to 12.
        If ((nRetNum = -1) Or (nMonth < 1 Or nMonth > 12)) Then
            VerifyAndFormatDate = -1
        Else
            If ((nRetNum <> -1) And (nMonth < 1 Or nMonth > 12)) Then
                VerifyAndFormatDate = 2
            End If
            If ((nDay < 1) Or (nDay > nMonths(nMonth - 1))) Then
                VerifyAndFormatDate = -1
            Else
                If ((nRetNum <> -1) And (nDay < 1 Or nDay > nMonths(nMonth - 1))) Then
                    VerifyAndFormatDate = 1
                Else
                    If ((nRetNum <> -1) And (nYear < 1)) Then
                        VerifyAndFormatDate = 3
                    End If
                End If
            End If

            If (DtFormat = enmDateFormat.DDMMYYYY) Then
                ' Format "00" pads to at least two digits, so 15 March 2026 gives "15/03/2026"
                ' with the year kept whole.
                sFormattedDate = Format$(nDay, "00") + sSeperater + Format$(nMonth, "00") + sSeperater + Format$(nYear, "00")

                ' Builds a yymmdd string from the last two year digits, e.g. 15/03/2026 becomes
                ' "260315", for AdjustCenturyForDate.
                sDate = Mid(Format$(nYear, "0000"), 3, 2) + Format$(nMonth, "00") + Format$(nDay, "00")
                ' Only six-digit entries and eight-character entries with separators at 3 and 6
                ' carried a two-digit year, so only they are rebased; an eight-digit entry keeps
                ' the year as typed.
                If ((len_of_date = 6) Or _
                    (((len_of_date = 8) And (InStr(1, sUserInputDate, sSeperater) = 3) And (InStr(4, sUserInputDate, sSeperater) = 6)))) Then
                    sFormattedDate = AdjustCenturyForDate(sDate)
                End If
            Else
                ' Month-first output skips the century adjustment, so a two-digit year keeps the
                ' current-century prefix added by BreakUpDate.
                sFormattedDate = Format$(nMonth, "00") + sSeperater + Format$(nDay, "00") + sSeperater + Format$(nYear, "00")
            End If
        End If
    End Function

    ''' <summary>
    ''' Expects a six-character yymmdd string and returns day, month and four-digit year. Its output
    ''' is day-first whatever DtFormat says, and its only caller uses it in the DDMMYYYY branch.
    ''' </summary>
    Private Function AdjustCenturyForDate(ByVal sDate As String) As String
        Dim sNewDate As String
        Dim sDt As Date

        ' Two-digit years are rebased on a pivot at the current year. In 2026 the pivot is 1926:
        ' for "270315", "19"+"27" gives 1927, which is above 1926, so the year is 1927. For
        ' "260315", 1926 is not above 1926, so the year becomes 2026.
        Dim sPivot As String = "19" + Mid(CStr(Now.Year), 3, 2)
        If (Val(Mid(sPivot, 1, 2) + Mid(sDate, 1, 2)) > Val(sPivot)) Then
            sDt = DateSerial(CType(Mid(sPivot, 1, 2) + Mid(sDate, 1, 2), Integer), CType(Mid(sDate, 3, 2), Integer), CType(Mid(sDate, 5, 2), Integer))
        Else
            ' The prefix here is the pivot's "19" plus one, giving "20" before the two typed
            ' digits.
            sDt = DateSerial(CType(Trim(Str(Val(Mid(sPivot, 1, 2)) + 1.0)) + Mid(sDate, 1, 2), Integer), CType(Mid(sDate, 3, 2), Integer), CType(Mid(sDate, 5, 2), Integer))
        End If

        ' The result uses sSeperater in day, month, four-digit year order.
        sNewDate = Format$(sDt.Day, "00") + sSeperater + Format$(sDt.Month, "00") + sSeperater + Format$(sDt.Year, "0000")
        AdjustCenturyForDate = sNewDate
    End Function

    ''' <summary>
    ''' Splits the raw entry by its length and the position of the separator. It returns 0 with dd,
    ''' mm and yy filled, or -1 for a shape it does not handle; lengths 3, 7, 9 and over 10 fall to
    ''' -1. Values are read with Val, so a group starting with non-digits reads as 0 and fails the
    ''' later range checks.
    ''' </summary>
    Private Function BreakUpDate(ByVal sUserInputDate As String, ByRef dd As Integer, ByRef mm As Integer, ByRef yy As Integer) As Integer
        Dim len_of_date As Integer, curCentury As Integer
        Dim CurDate As Date

        len_of_date = Len(sUserInputDate)
        CurDate = Now()
        curCentury = DateAndTime.Year(CurDate)
        ' Keeps the first two digits of the current year, e.g. 2026 gives 20, used to prefix
        ' two-digit years.
        curCentury = CType(Mid(CType(curCentury, String), 1, 2), Integer)

        Select Case len_of_date
            Case 1
                ' Single letters are shortcuts: A is today, B tomorrow, Z or G yesterday, and E
                ' the fixed date 31/12/9999.
                If (UCase(sUserInputDate) = "A") Then
                    dd = DateAndTime.Day(CurDate)
                    mm = DateAndTime.Month(CurDate)
                    yy = DateAndTime.Year(CurDate)
                    BreakUpDate = 0
                ElseIf (UCase(sUserInputDate) = "B") Then
                    CurDate = DateAdd("d", 1, CurDate)
                    dd = DateAndTime.Day(CurDate)
                    mm = DateAndTime.Month(CurDate)
                    yy = DateAndTime.Year(CurDate)
                    BreakUpDate = 0
                ElseIf ((UCase(sUserInputDate) = "Z") Or (UCase(sUserInputDate) = "G")) Then
                    CurDate = DateAdd("d", -1, CurDate)
                    dd = DateAndTime.Day(CurDate)
                    mm = DateAndTime.Month(CurDate)
                    yy = DateAndTime.Year(CurDate)
                    BreakUpDate = 0
                ElseIf (UCase(sUserInputDate) = "E") Then           ' EOT (End of Time)
                    dd = 31
                    mm = 12
                    yy = 9999
                    BreakUpDate = 0
                ElseIf (InStr(sUserInputDate, sSeperater) = 0) Then
                    dd = CType(Val(sUserInputDate), Integer)
                    If (mnCurrentMonth <> -1) Then
                        mm = mnCurrentMonth
                    Else
                        mm = DateAndTime.Month(CurDate)
                    End If
                    If (mnCurrentYear <> -1) Then
                        yy = mnCurrentYear
                    Else
                        yy = DateAndTime.Year(CurDate)
                    End If
                    BreakUpDate = 0
                End If
            Case 2
                ' Two characters are a two-digit day such as "15", or one digit followed by the
                ' separator such as "5/". The month and year are filled either way, even when -1
                ' is returned.
                If (InStr(sUserInputDate, sSeperater) = 0) Then
                    dd = CType(Val(sUserInputDate), Integer)
                    BreakUpDate = 0
                ElseIf (InStr(sUserInputDate, sSeperater) = 2) Then
                    dd = CType(Val(Mid(sUserInputDate, 1, 1)), Integer)
                    BreakUpDate = 0
                Else
                    BreakUpDate = -1
                End If
                If (mnCurrentMonth <> -1) Then
                    mm = mnCurrentMonth
                Else
                    mm = DateAndTime.Month(CurDate)
                End If
                If (mnCurrentYear <> -1) Then
                    yy = mnCurrentYear
                Else
                    yy = DateAndTime.Year(CurDate)
                End If
            Case 4
                ' Reads the first character and the last two, so "5/03" in day-first order gives
                ' day 5 and month 3.
                If (InStr(sUserInputDate, sSeperater) = 2) Then
                    'x-yy
                    If (DtFormat = enmDateFormat.DDMMYYYY) Then
                        dd = CType(Val(Mid(sUserInputDate, 1, 1)), Integer)
                        mm = CType(Val(Mid(sUserInputDate, Len(sUserInputDate) - 1, 2)), Integer)
                    Else
                        mm = CType(Val(Mid(sUserInputDate, 1, 1)), Integer)
                        dd = CType(Val(Mid(sUserInputDate, Len(sUserInputDate) - 1, 2)), Integer)
                    End If
                    BreakUpDate = 0
                ElseIf (InStr(sUserInputDate, sSeperater) = 3) Then
                    'xx-y
                    If (DtFormat = enmDateFormat.DDMMYYYY) Then
                        dd = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        ' Reads the first two characters and the last one, so "15/3" gives day 15
                        ' and month 3 in day-first order.
                        mm = CType(Val(Mid(sUserInputDate, Len(sUserInputDate), 1)), Integer)
                    Else
                        mm = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        dd = CType(Val(Mid(sUserInputDate, Len(sUserInputDate), 1)), Integer)
                    End If
                    BreakUpDate = 0
                ElseIf (InStr(sUserInputDate, sSeperater) = 0) Then
                    ' Without a separator the first and last two digits are used, so "1503" gives
                    ' day 15 and month 3 in day-first order.
                    If (DtFormat = enmDateFormat.DDMMYYYY) Then
                        'xxyy
                        dd = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        mm = CType(Val(Mid(sUserInputDate, Len(sUserInputDate) - 1, 2)), Integer)
                    Else
                        mm = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        dd = CType(Val(Mid(sUserInputDate, Len(sUserInputDate) - 1, 2)), Integer)
                    End If
                    BreakUpDate = 0
                Else
                    BreakUpDate = -1
                End If
                ' Four-character entries always take the year from the clock; SetCurrentYear is
                ' not consulted here.
                yy = DateAndTime.Year(CurDate)
            Case 5
                ' Only two digits, the separator, then two digits are accepted, e.g. "15/03"; the
                ' year comes from the clock.
                If (InStr(sUserInputDate, sSeperater) = 3) Then
                    'xx-yy
                    If (DtFormat = enmDateFormat.DDMMYYYY) Then
                        dd = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        mm = CType(Val(Mid(sUserInputDate, Len(sUserInputDate) - 1, 2)), Integer)
                    Else
                        mm = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        dd = CType(Val(Mid(sUserInputDate, Len(sUserInputDate) - 1, 2)), Integer)
                    End If
                    yy = DateAndTime.Year(CurDate)
                    BreakUpDate = 0
                Else
                    BreakUpDate = -1
                End If
            Case 6
                If (InStr(sUserInputDate, sSeperater) = 0) Then
                    'xxxxyy
                    If (DtFormat = enmDateFormat.DDMMYYYY) Then
                        dd = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        mm = CType(Val(Mid(sUserInputDate, 3, 2)), Integer)
                    Else
                        mm = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        dd = CType(Val(Mid(sUserInputDate, 3, 2)), Integer)
                    End If
                    ' The two-digit year gets the current century prefix, so "150326" in 2026
                    ' gives 2026; in day-first mode VerifyAndFormatDate then rebases it through
                    ' AdjustCenturyForDate.
                    yy = CType(Val(CType(curCentury, String) + Mid(sUserInputDate, Len(sUserInputDate) - 1, 2)), Integer)
                    BreakUpDate = 0
                Else
                    BreakUpDate = -1
                End If
            Case 8
                If (InStr(sUserInputDate, sSeperater) = 0) Then
                    'xxxxyyyy 
                    If (DtFormat = enmDateFormat.DDMMYYYY) Then
                        dd = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        mm = CType(Val(Mid(sUserInputDate, 3, 2)), Integer)
                    Else
                        mm = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        dd = CType(Val(Mid(sUserInputDate, 3, 2)), Integer)
                    End If
                    ' Eight digits carry a full year in the last four, e.g. "15032026" gives 15
                    ' March 2026.
                    yy = CType(Val(Mid(sUserInputDate, Len(sUserInputDate) - 3, 4)), Integer)
                    BreakUpDate = 0
                ElseIf ((InStr(1, sUserInputDate, sSeperater) = 3) And (InStr(4, sUserInputDate, sSeperater) = 6)) Then
                    'xx-xx-yy
                    If (DtFormat = enmDateFormat.DDMMYYYY) Then
                        dd = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        mm = CType(Val(Mid(sUserInputDate, 4, 2)), Integer)
                    Else
                        mm = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        dd = CType(Val(Mid(sUserInputDate, 4, 2)), Integer)
                    End If
                    ' Gets the current century prefix like a six-digit entry and is rebased the
                    ' same way in day-first mode.
                    yy = CType(Val(CType(curCentury, String) + Mid(sUserInputDate, Len(sUserInputDate) - 1, 2)), Integer)
                    BreakUpDate = 0
                Else
                    BreakUpDate = -1
                End If
            Case 10
                ' This is the form the control outputs, so formatted text parses back to the same
                ' date.
                If ((InStr(1, sUserInputDate, sSeperater) = 3) And (InStr(4, sUserInputDate, sSeperater) = 6)) Then
                    If (DtFormat = enmDateFormat.DDMMYYYY) Then
                        dd = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        mm = CType(Val(Mid(sUserInputDate, 4, 2)), Integer)
                    Else
                        mm = CType(Val(Mid(sUserInputDate, 1, 2)), Integer)
                        dd = CType(Val(Mid(sUserInputDate, 4, 2)), Integer)
                    End If
                    yy = CType(Val(Mid(sUserInputDate, Len(sUserInputDate) - 3, 4)), Integer)
                    BreakUpDate = 0
                Else
                    BreakUpDate = -1
                End If
            Case Else
                BreakUpDate = -1
        End Select
    End Function
    Private Sub txtCalendar_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCalendar.KeyUp
        ' Only the key code is passed on; the modifier state in e is not forwarded.
        RaiseEvent KeyUpFired(e.KeyCode)
    End Sub

    ''' <summary>
    ''' Normalises shorthand when the user leaves the box. Setting Me.Text runs the Text setter,
    ''' which runs CheckDate again on a formatted string such as "15/03/2026"; that string matches
    ''' the ten-character case, so it passes.
    ''' </summary>
    Private Sub txtCalendar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCalendar.LostFocus
        Dim sDate As String

        ''This checks that there is a text entered by the user otherwise no need to check the date
        If (Trim(txtCalendar.Text) <> "") Then
            If (CheckDate(txtCalendar.Text, sDate)) Then     'Checks the date present in the text box 
                Me.Text = sDate
            Else
                Me.Text = ""    'Enters the date only when it is valid else first the text will clear and fires the event again
                ' Focus returns to the box so the user can re-enter the cleared date.
                txtCalendar.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalises the box first so the calendar opens on the parsed date; invalid text is cleared
    ''' and the calendar then opens on today. Only a confirmed choice changes the text and raises
    ''' DataChanged.
    ''' </summary>
    Private Sub btnCalendarSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCalendarSel.Click
        Dim bCancel As Boolean, sDate As String
        'This checks that there is a text entered by the user otherwise no need to check the date
        If (Trim(txtCalendar.Text) <> "") Then
            If (CheckDate(txtCalendar.Text, sDate)) Then     'Checks the date present in the text box 
                Me.Text = sDate
            Else
                Me.Text = ""    'Enters the date only when it is valid else first the text will clear and fires the event again
            End If
        End If

        sDate = ShowCalendarAndGetDate(Me.Text, bCancel)
        If Not bCancel Then
            Me.Text = sDate
            RaiseEvent DataChanged()
        End If
    End Sub

    ''' <summary>
    ''' Opens the calendar dialog modally on sDate, or on today when sDate is empty, and returns the
    ''' chosen date in this control's string form. bCancel starts True and is cleared only on OK, so
    ''' callers must check it before using the result.
    ''' </summary>
    Private Function ShowCalendarAndGetDate(ByVal sDate As String, ByRef bCancel As Boolean) As String
        Dim myCalendar As New frmCalendar

        Dim dtDate As Date = Now()
        bCancel = True
        '
        ' * * Added condition to avoid ConvDateInternalToVB firing Error on empty string
        If sDate <> "" Then
            dtDate = ConvDateInternalToVB(sDate)
        End If
        '
        myCalendar.HighlightDate(dtDate)
        myCalendar.ShowDialog()
        If (myCalendar.DialogResult = DialogResult.OK) Then
            bCancel = False
            ShowCalendarAndGetDate = ConvDateVBToInternal(myCalendar.SelectedCalDate)
        End If
        ' Disposed here because a form shown with ShowDialog is not disposed when it closes.
        myCalendar.Dispose()
        myCalendar = Nothing
    End Function

    ''' <summary>
    ''' Formats a Date with two-digit day and month and a four-digit year in DtFormat order, e.g. 15
    ''' March 2026 gives "15/03/2026" day-first or "03/15/2026" month-first.
    ''' </summary>
    Private Function ConvDateVBToInternal(ByVal dtDate As Date) As String
        If DtFormat = enmDateFormat.DDMMYYYY Then
            ConvDateVBToInternal = Format$(dtDate.Day, "00") & seperater & Format$(dtDate.Month, "00") & seperater & Format$(dtDate.Year, "0000")
        Else
            ConvDateVBToInternal = Format$(dtDate.Month, "00") & seperater & Format$(dtDate.Day, "00") & seperater & Format$(dtDate.Year, "0000")
        End If
    End Function

    ''' <summary>
    ''' Reads the fixed positions of the ten-character form: day or month from characters 1-2 and
    ''' 4-5 depending on DtFormat, and the year from 7-10. The syntax check runs first so that only
    ''' text in that form is sliced.
    ''' </summary>
    Private Function ConvDateInternalToVB(ByVal strDate As String) As Date
        Dim nMonth As Integer, nDay As Integer, nYear As Integer

        If Not IsValidDateSyantaxExists(strDate) Then
            'If syantax is not correct return nothing
        Else
            If (Trim(strDate) = "") Then
                ConvDateInternalToVB = CType("", Date)
            Else
                If DtFormat = enmDateFormat.DDMMYYYY Then
                    nDay = CType(Val(Mid(strDate, 1, 2)), Integer)
                    nMonth = CType(Val(Mid(strDate, 4, 2)), Integer)
                Else
                    nMonth = CType(Val(Mid(strDate, 1, 2)), Integer)
                    nDay = CType(Val(Mid(strDate, 4, 2)), Integer)
                End If
                nYear = CType(Val(Mid(strDate, 7, 4)), Integer)

                ConvDateInternalToVB = DateSerial(nYear, nMonth, nDay)
            End If
        End If
    End Function

    ' * * Allows the code using the control to get the date value into the text box.
    Overrides Property Text() As String
        Get
            ' Reading Text also rewrites the box with the normalised date or clears it, which
            ' raises DataChanged through TextChanged when the text actually changes.
            Dim sDate As String
            If CheckDate(txtCalendar.Text, sDate) Then
                txtCalendar.Text = sDate
            Else
                txtCalendar.Text = ""
            End If
            Text = txtCalendar.Text
        End Get
        Set(ByVal Value As String)
            ' Invalid values clear the box instead of being stored; a blank value passes CheckDate
            ' with sDate never assigned, so the box ends up empty.
            Dim sDate As String
            If CheckDate(Value, sDate) Then
                txtCalendar.Text = sDate
            Else
                txtCalendar.Text = ""
            End If
        End Set
    End Property

    Private Sub txtCalendar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCalendar.TextChanged
        ' Fires on every keystroke and on each rewrite from the Text property or the focus
        ' handler, so listeners also see unfinished shorthand text.
        RaiseEvent DataChanged()
    End Sub
End Class
