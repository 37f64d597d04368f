Imports System
Imports System.ComponentModel

''' <summary>
''' Wraps a single text box whose Text is always normalised to HH:MM or emptied.
''' </summary>
Public Class TimeControl

    Private Sub TimeControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the control 5 pixels wider than the box and the same height, 39 by 20 with the
        ' designer sizes.
        Me.Width = txtTime.Width + 5
        Me.Height = txtTime.Height
    End Sub

    ''' <summary>
    ''' Splits the entry into hour and minute by its length only, returning 0 or -1. Range checks
    ''' are left to VerifyAndFormatTime. Any other single character returns -1.
    ''' </summary>
    Private Function BreakUpTime(ByVal sUserInputTime As String, ByRef hh As Integer, ByRef mn As Integer) As Integer

        Dim iOK As Integer
        Dim dTimeVal As Object
        Dim nLen As Object

        nLen = Len(sUserInputTime)
        ' TimeOfDay is the current system time. It is used only for "A".
        dTimeVal = TimeOfDay

        ' Vary processing based upon input length and format.
        Select Case nLen
            Case 1      ' "A" for current time, "E" for end of day, "R" for midnight
                If UCase(sUserInputTime) = "A" Then
                    hh = Hour(dTimeVal)
                    mn = Minute(dTimeVal)
                    iOK = 0
                ElseIf UCase(sUserInputTime) = "E" Then
                    hh = 23
                    mn = 59
                    iOK = 0
                ElseIf UCase(sUserInputTime) = "R" Then
                    hh = 0
                    mn = 0
                    iOK = 0
                ElseIf IsNumeric(sUserInputTime) Then
                    ' A single digit is an hour, so "7" gives 07:00.
                    hh = Val(sUserInputTime)
                    mn = 0
                    iOK = 0
                Else
                    iOK = -1
                End If

            Case 2      ' "H:" OR "H."
                ' This branch takes a numeric two-character entry with neither separator, so "12"
                ' gives 12:00. "9:" is handled below and gives 09:00.
                If InStr(sUserInputTime, ":", CompareMethod.Binary) = 0 And InStr(sUserInputTime, ".", CompareMethod.Binary) = 0 And IsNumeric(sUserInputTime) Then
                    hh = Val(sUserInputTime)
                    mn = 0
                    iOK = 0
                ElseIf InStr(sUserInputTime, ":", CompareMethod.Binary) = 2 Or InStr(sUserInputTime, ".", CompareMethod.Binary) = 2 Then
                    hh = Val(Mid(sUserInputTime, 1, 1))
                    mn = 0
                    iOK = 0
                Else
                    iOK = -1
                End If

            Case 3      ' "HH:"
                If InStr(sUserInputTime, ":", CompareMethod.Binary) = 3 Or InStr(sUserInputTime, ".", CompareMethod.Binary) = 3 Then
                    ' "14:" or "14." gives 14:00.
                    hh = Val(Mid(sUserInputTime, 1, 2))
                    mn = 0
                    iOK = 0
                Else
                    iOK = -1
                End If

            Case 4      ' "HHMM" or "H:MM"
                ' A numeric entry with neither separator, or a digit, a separator and two digits,
                ' lands here. "0930", "9:30" and "9.30" give 09:30, as Val("9:") is 9.
                If (InStr(sUserInputTime, ":", CompareMethod.Binary) = 0 And InStr(sUserInputTime, ".", CompareMethod.Binary) = 0 And IsNumeric(sUserInputTime)) Or ((InStr(sUserInputTime, ":", CompareMethod.Binary) = 2 Or InStr(sUserInputTime, ".", CompareMethod.Binary) = 2) And IsNumeric(Mid(sUserInputTime, 1, 1) & Mid(sUserInputTime, 3, 2))) Then
                    hh = Val(Mid(sUserInputTime, 1, 2))
                    mn = Val(Mid(sUserInputTime, 3, 2))
                    iOK = 0
                Else
                    iOK = -1
                End If

            Case 5      ' "HH:MM"
                ' "14:30" or "14.30" gives 14:30.
                If InStr(sUserInputTime, ":", CompareMethod.Binary) = 3 Or InStr(sUserInputTime, ".", CompareMethod.Binary) = 3 Then
                    hh = Val(Mid(sUserInputTime, 1, 2))
                    mn = Val(Mid(sUserInputTime, 4, 2))
                    iOK = 0
                Else
                    iOK = -1
                End If

            Case 6
                ' No separator check here. Characters 1-2 are the hour, 4-5 the minute, and the
                ' sixth is ignored. MaxLength 5 limits typing, but the Text setter can pass six
                ' characters.
                hh = Val(Mid(sUserInputTime, 1, 2))
                mn = Val(Mid(sUserInputTime, 4, 2))
                iOK = 0

            Case Else
                ' Seven or more characters are rejected. An empty entry never reaches this point
                ' because CheckTime returns first.
                iOK = -1
        End Select

        Return iOK


    End Function

    '***********************************************************************************************
    '   Name:   CheckTime ()
    '
    '   Type:   Boolean Function
    '
    '   Arguments:  sTime
    '
    '   Returns:    True  sTime is blank, sNewTime not changed
    '                         OR sTime is valid and sNewTime set
    '
    '               False is returned if sTime is invalid
    '
    '***********************************************************************************************
    Public Function CheckTime(ByVal sTime As String, ByRef sNewTime As String) As Boolean

        '------------------------
        ' Local Variables
        '------------------------
        Dim nError As Integer
        Dim sFormattedTime As String

        ' Check for blank date (same as mask with no values entered)
        If Trim(sTime) = "" Then
            ' Time can be blank so no errors to report
            CheckTime = True
            Exit Function
        End If

        ' Check valid time
        nError = VerifyAndFormatTime(sTime, sFormattedTime)

        ' VerifyAndFormatTime returns only 0, 1, 2 or -1, so the Else below runs only on success.
        ' sNewTime is written only there.
        If nError = 1 Then
            CheckTime = False
            Exit Function
        ElseIf nError = 2 Then
            CheckTime = False
            Exit Function

        ElseIf nError = 3 Then
            CheckTime = False
            Exit Function

        ElseIf nError = -1 Then
            CheckTime = False
            Exit Function

        Else
            ' The time format is OK
            sNewTime = sFormattedTime

        End If

        Return True

    End Function
    '********************************************************************************************
    '   End CheckTime
    '*********************************************************************************************

    '********************************************************************************************
    '   Name:   VerifyAndFormatTime
    '
    '   Type:   Integer Function 
    '
    '   Args:   sUserInputTime  :   String containing user input
    '           sFormattedTime  :   Ptr to returned formatted time
    '
    '   Return: 0   :   Time is formatted into the passed variable
    '           1   :   Invalid Hour entry
    '           2   :   Invalid Minute entry
    '           other:  Invalid code returned from BreakUpTime
    '
    '   Processing: User input string is broken up into its component parts of 
    '               Hour and Minutes and verificaiton performed using BreakUpTime
    '               function.  If no problems, time returned in HH:MM formatted string
    '
    '********************************************************************************************
    Private Function VerifyAndFormatTime(ByVal sUserInputTime As String, ByRef sFormattedTime As String) As Integer

        '------------------------
        'Local Variables
        '------------------------
        Dim hh As Integer
        Dim mn As Integer
        Dim Status As Integer

        'Status is 0 unless we have an error
        Status = 0

        ' Break apart the users entry based on its format.
        Status = BreakUpTime(sUserInputTime, hh, mn)

        If Status <> -1 Then
            ' "2575" gives hour 25 and code 1. "1260" gives minute 60 and code 2.
            If hh < 0 Or hh > 23 Then
                Return 1   ' Invalid hour
            End If

            If mn < 0 Or mn > 59 Then
                Return 2   ' Invalid minute
            End If
        Else
            Return Status
        End If

        ' Format the time.
        sFormattedTime = Format$(hh, "00") + ":" + Format$(mn, "00")

        ' Time is OK.
        Return 0

    End Function
    '********************************************************************************************
    '   End VerifyAndFormatTime
    '********************************************************************************************


    ' Key Up event so that we can react to the user pressing keys
    Public Event KeyUpFired As KeyUpFiredEventHandler
    Public Delegate Sub KeyUpFiredEventHandler(ByVal Key As Keys)

    '*********************************************************************************************************
    '   txtTime_KeyUp   :       
    '
    '
    '*********************************************************************************************************
    Private Sub txtTime_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTime.KeyUp
        ' Lets the host form see keys typed in the inner text box.
        RaiseEvent KeyUpFired(e.KeyCode)
    End Sub

    '*********************************************************************************************************
    '   txtTime_LostFocus   :       
    '
    '
    '*********************************************************************************************************
    Private Sub txtTime_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTime.LostFocus
        Dim sNewTime As String

        ' A blank entry is left as it is. Assigning Me.Text below goes through the Text setter,
        ' which checks the formatted value again and keeps HH:MM unchanged.
        If Trim(txtTime.Text) = "" Then
            Exit Sub
        End If

        ' Make sure time is in the correct date and time formats for date control
        If CheckTime(txtTime.Text, sNewTime) = True Then

            ' Set new date
            Me.Text = sNewTime

        Else

            ' Clear date
            Me.Text = ""

        End If

    End Sub
    '*********************************************************************************************************
    '   End txtTime_LostFocus
    '*********************************************************************************************************


    Public Overrides Property Text() As String
        Get
            Dim sNewTime As String

            ' Reading Text also rewrites the inner box with the normalised value, or clears it. A
            ' blank entry leaves sNewTime as Nothing, which the box shows as empty.
            If CheckTime(txtTime.Text, sNewTime) = True Then
                txtTime.Text = sNewTime
            Else
                txtTime.Text = ""
            End If

            Return txtTime.Text
        End Get
        Set(ByVal value As String)
            Dim sNewTime As String

            ' "0930" is stored as "09:30". "930" is cleared because a three-character entry must
            ' end in a separator.
            If CheckTime(value, sNewTime) = True Then
                txtTime.Text = sNewTime
            Else
                txtTime.Text = ""
            End If


        End Set
    End Property

    ' Date changed method so that we can react to the user clicking / changing the value
    Public Event DataChanged As DataChangedEventHandler
    Public Delegate Sub DataChangedEventHandler()

    '*********************************************************************************************************
    '   txtTime_TextChanged   :       
    '
    '
    '*********************************************************************************************************
    Private Sub txtTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTime.TextChanged
        ' Fires on every change to the inner box, including each keystroke and each rewrite made
        ' by Text or LostFocus.
        RaiseEvent DataChanged()
    End Sub

End Class
