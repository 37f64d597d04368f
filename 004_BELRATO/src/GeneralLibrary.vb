Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' All members are Shared. ValidateCharEntry reads members of an Object, which compiles only with
''' Option Strict Off.
''' </summary>
Public Class GeneralLibrary

#Region "Variables_and_Constants"

    Public Enum enmEntryType
        ENTRY_NUMERIC
        ENTRY_NUMERIC_SIGNED
        ENTRY_NUMERIC_SIGNED_NOZERO
        ENTRY_ALPHABETS
        ENTRY_DATE
        ENTRY_NUMERIC_EXT
        ENTRY_TIME
        ENTRY_CURRENCY
        ' The names IxneRen uses for the same entry types.
        NumericOnly = ENTRY_NUMERIC
        Numeric = ENTRY_NUMERIC
        Numerals_Only = ENTRY_NUMERIC
        IntegerOnly = ENTRY_NUMERIC
        etkenInteger = ENTRY_NUMERIC
        NumericReal = ENTRY_NUMERIC_EXT
        enmEntryFloatNumeric = ENTRY_NUMERIC_EXT
        Percentage = ENTRY_NUMERIC_EXT
        etkenPercentage = ENTRY_NUMERIC_EXT
        Alphanumeric = ENTRY_ALPHABETS
    End Enum

#End Region

#Region "LogFiles"


    ''' <summary>
    ''' Renames the log once it reaches lLogFileMaxSize KB, so the next write starts a fresh file.
    ''' The copy keeps its folder but loses its extension: app.log becomes app.001, then app.002,
    ''' taking the first unused number.
    ''' </summary>
    Private Shared Sub TruncateLogFileIfTooBig(ByVal lLogFileMaxSize As Integer, _
                                               ByVal sFileName As String)
        Dim sNewFileName As String = ""
        Dim nLastLogFile As Integer
        ' This is outside the Try, so a malformed path throws to the caller.
        Dim FI As New System.IO.FileInfo(sFileName)
        Dim DirName As String = FI.DirectoryName
        If Not DirName.EndsWith("\") Then DirName &= "\"
        Dim Name As String = If(FI.Extension = "", FI.Name, FI.Name.Replace(FI.Extension, ""))
        Try
            lLogFileMaxSize = lLogFileMaxSize * 1024
            ' A missing file throws here and is swallowed, so the first write still creates the
            ' log. A size of 0 rotates before every write, as any length is >= 0.
            If My.Computer.FileSystem.GetFileInfo(sFileName).Length >= lLogFileMaxSize Then            'File Length is bigger then accepted size
                ' Written into the old file before the rename, so it becomes the last entry of the
                ' archived copy.
                ActLogString(" @@@ Performing TruncateLogFileIfTooBig", sFileName)
                For nLastLogFile = 1 To Integer.MaxValue
                    sNewFileName = Name & "." & Format$(nLastLogFile, "000")
                    If Dir$(DirName & sNewFileName) = "" Then Exit For              'Find first available filename
                Next nLastLogFile

                ' RenameFile takes a bare name and keeps the file in its own folder, which is why
                ' sNewFileName is built without DirName.
                My.Computer.FileSystem.RenameFile(sFileName, sNewFileName)
            End If
        Catch ex As Exception
            'If something bad happened, don't bother with the user, just continue logging.
        End Try
    End Sub

    ''' <summary>
    ''' Drops the whole log instead of keeping a numbered copy; any failure, including a missing
    ''' file, is ignored.
    ''' </summary>
    Private Shared Sub DeleteLogFileIfTooBig(ByVal lLogFileMaxSize As Integer, _
                                               ByVal sFileName As String)
        Try
            lLogFileMaxSize = lLogFileMaxSize * 1024
            If My.Computer.FileSystem.GetFileInfo(sFileName).Length >= lLogFileMaxSize Then            'File Length is bigger then accepted size
                My.Computer.FileSystem.DeleteFile(sFileName)
            End If
        Catch ex As Exception
            'If something bad happened, don't bother with the user, just continue logging.
        End Try
    End Sub

    ''' <summary>
    ''' -1 means delete at a fixed 50 KB instead of rotating; any other value is the rotation size
    ''' in KB.
    ''' </summary>
    Public Shared Sub LogString(ByVal sStr As String, ByVal sFilename As String, Optional ByVal nLogSizeKB As Integer = 10)
        'Log file of 10 KB is set as default to stop log files from getting too big

        If nLogSizeKB = -1 Then
            DeleteLogFileIfTooBig(50, sFilename)
        Else
            TruncateLogFileIfTooBig(nLogSizeKB, sFilename)
        End If

        ActLogString(sStr, sFilename)
    End Sub

    Private Shared Sub ActLogString(ByVal sStr As String, ByVal sFilename As String)
        sStr = Now.ToString & " " & sStr
        ' Appends without adding a line break, so each sStr needs its own ending to keep entries
        ' on separate lines. Write errors are not caught.
        My.Computer.FileSystem.WriteAllText(sFilename, sStr, True)
    End Sub

#End Region

#Region "Bit_WorkArounds"

    ''' <summary>
    ''' Bit is a mask, not a position: SetBit(5, 2) gives 7, and SetBit(0, 3) sets two bits.
    ''' </summary>
    Public Shared Function SetBit(ByVal Ininteger As Integer, ByVal Bit As Integer) As Integer
        Return Ininteger Or Bit                            'OR will ensure the relevant bit is set
    End Function

    Public Shared Function ClearBit(ByVal Ininteger As Integer, ByVal Bit As Integer) As Integer
        Return Ininteger And Not Bit
    End Function

    ''' <summary>
    ''' With a mask of several bits this is True when any one of them is set.
    ''' </summary>
    Public Shared Function IsBitSet(ByVal Ininteger As Integer, ByVal Bit As Integer) As Boolean
        Return (Ininteger And Bit) <> 0
    End Function

    ''' <summary>
    ''' Flips every bit in the mask: ToggleBit(6, 2) gives 4.
    ''' </summary>
    Public Shared Function ToggleBit(ByVal Ininteger As Integer, ByVal Bit As Integer) As Integer
        Return Ininteger Xor Bit
    End Function

#End Region

#Region "Misc"

    ''' <summary>
    ''' AddPercent(200, 15) gives 230.
    ''' </summary>
    Public Shared Function AddPercent(ByVal cBaseValue As Double, _
                                      ByVal cPercent As Double) As Double
        Return cBaseValue + (cPercent / 100 * cBaseValue)
    End Function

    Public Shared Function GetPercent(ByVal cBaseValue As Double, _
                                      ByVal cPercent As Double) As Double
        Return cPercent / 100 * cBaseValue
    End Function

    ''' <summary>
    ''' The part of a gross amount that is the percentage, such as the tax inside a price: 230 at 15
    ''' gives 30.
    ''' </summary>
    Public Shared Function GetIncludedPercentValue(ByVal cBaseValue As Double, _
                                                   ByVal cPercent As Double) As Double
        Return (cBaseValue / (100 + cPercent) * cPercent)
    End Function

    ''' <summary>
    ''' Removes an included percentage rather than taking a discount: 230 at 15 gives 200, whereas
    ''' 15% off 230 would be 195.5. A percent of -100 divides by zero and yields Infinity or NaN,
    ''' not an error.
    ''' </summary>
    Public Shared Function SubstractPercent(ByVal cBaseValue As Double, _
                                            ByVal cPercent As Double) As Double
        Return cBaseValue / (1 + (cPercent / 100))
    End Function

#End Region

#Region "Rounding"

    ''' <summary>
    ''' Rounding
    ''' </summary>
    ''' <param name="dNr"></param>
    ''' <param name="sRoundTo"></param>
    ''' <returns></returns>
    ''' <remarks>Through Overriding</remarks>
    Public Shared Function Round(ByVal dNr As Double, Optional ByVal sRoundTo As String = "0.10") As String
        ' With the default step, 1.234 becomes "1.20". ToString follows the current culture, while
        ' the string overload expects "." as separator.
        Return Round(dNr.ToString.Trim, sRoundTo)
    End Function

    Public Shared Function Round(ByVal sNr As String, Optional ByVal sRoundTo As String = "0.10") As String
        Dim nDec2 As Double, ndec As Double
        Dim sEnter As Object, sTemp As String, cTemp As Double
        Dim lTempPos2 As Long
        Dim bIsFiveRounding As Boolean
        Dim sDec As String

        sDec = "."
        If Trim(sDec) <> "" And Trim(sDec) <> "." Then sRoundTo = Replace(sRoundTo, ".", sDec)

        ' An empty input returns "0.00" whatever the step.
        If sNr = "" Then
            Round = "0.00"
            Exit Function
        End If
        ' A zero step would divide by zero, so it falls back to whole units.
        If CDbl(sRoundTo) = 0 Then sRoundTo = "1"
        cTemp = CDbl(sNr)
        If InStr(sRoundTo, "5") <> 0 Then bIsFiveRounding = True Else bIsFiveRounding = False       'Sch. 12.1.01120.1.1
        ndec = CDbl(sRoundTo)
        ' Any step containing a 5 takes this path. Value and step are both doubled, so their
        ' quotient is unchanged, and the halving below undoes the doubling.
        If bIsFiveRounding Then                 'First check if sRoundTo = 5 or 0.05, 0.005 etc (Sch. 12.1.01120.1.1
            cTemp = cTemp * 2
            ndec = ndec * 2
        End If

        ' Dividing by the step turns the amount into a count of steps, which is then rounded half
        ' away from zero on its first decimal digit. Example: 1.23 to "0.05" gives 24.6, then 25,
        ' then 1.25.
        cTemp = cTemp / ndec
        'Check For Need Of Rounding
        If sDec = "" Then sDec = "."
        ' The Double is turned into text with the current culture and only "." is searched. When
        ' no separator is found, the count is taken as already whole.
        sTemp = cTemp
        lTempPos2 = InStr(1, sTemp, sDec, vbTextCompare)
        If lTempPos2 > 0 Then
            'Get The Value Before Decimal Separator And
            'The First Value After The Decimal Separator (Including
            'Negative Values
            cTemp = CDbl(Left(sTemp, lTempPos2 - 1))
            ' Left keeps the whole part cut toward zero, so "-24.6" gives -24; the sign test below
            ' then moves it to -25, away from zero.
            sEnter = Mid$(sTemp, lTempPos2 + 1, 1)
            If IsNumeric(sEnter) Then
                ' The sign comes from the original input, so -0.6 steps still becomes -1 although
                ' the whole part reads "-0".
                If Val(sNr) < 0 Then
                    'If Value Is Negative And Needs To Be Rounded
                    'Make Sure The Negative Value That Will Be Used
                    'In Calculation Should Have The Right Amount
                    'Rounded Of (Down)
                    If CLng(sEnter) >= 5 Then cTemp = cTemp - 1
                Else
                    If CLng(sEnter) >= 5 Then cTemp = cTemp + 1
                End If
            End If
        Else
            cTemp = CDbl(sTemp)
        End If

        cTemp = cTemp * ndec
        If bIsFiveRounding Then cTemp = cTemp / 2                   'needed on fifth-rounding: Sch. 12.1.01120.1.1

        If InStr(sRoundTo, sDec) Then
            ' The number of characters after "." in sRoundTo sets the decimals shown: "0.10" and
            ' "0.05" give 2, and "1" gives none.
            nDec2 = Len(sRoundTo) - InStr(sRoundTo, sDec)
        Else
            nDec2 = 0
        End If
        If nDec2 > 0 Then
            Dim sFormat As String
            ' At most 12 decimals can be shown, as the zero string has 12 characters.
            sFormat = "0." & Left$("000000000000", CInt(nDec2))
            sNr = Format$(cTemp, sFormat)
        Else
            sNr = Format$(cTemp, "")
        End If
        Round = sNr
    End Function

    ''' <summary>
    ''' nKey is the character code of the key. txt is late bound and must offer Text, Name,
    ''' MaxLength, SelectionStart, SelectionLength, SelectedText and TextLength, as a TextBox does.
    ''' Any key no branch accepts returns False.
    ''' </summary>
    Public Shared Function ValidateCharEntry(ByVal nKey As Integer, _
                                             ByVal EntryType As enmEntryType, _
                                             ByVal txt As Object, Optional ByVal sActFormName As String = "") As Boolean

        'Remarks
        'Returns true if succesful. False if incorrect character is entered
        'Code Attribute: "ValidateCharEntry(KeyascII, ENTRY_TYPE, FORM.CONTROL[OBJECT] )"

        Dim bOneChar As Boolean
        Dim bAllowSign As Boolean
        Dim lMaxLength As Long, lMaxIntLength As Long, lActLength As Long, lDelta As Long, lPos As Long
        Dim sComplete As String, sEnter As String, sDec As String
        Dim pNumEntry As String
        Dim pDateEntry As String

        sDec = "."                      'Decimal separator (hardcoded for now)

        ' Without sActFormName the control must have a Parent, or this throws.
        If sActFormName = "" Then
            sActFormName = txt.Parent.Name        'Changed the code to work with functions. Because of WEF
        End If
        sComplete = sActFormName & ":" & txt.Name

        pNumEntry = "0123456789ABZGE" & sDec    '# Accepts (+)Los nummers:A=01,B=03005,Z,G&E
        pDateEntry = "0123456789AER:"               '# Accepts Date entries (see nummers)
        sEnter = UCase(Chr(nKey))
        bOneChar = True
        'Check to see if this is a deletion or non-alphabetical key (without A,B,Z,G)
        If EntryType = enmEntryType.ENTRY_ALPHABETS Then
            If nKey = 8 Or nKey = 22 Or nKey = 24 Then                  'Backspace or Ctrl-V / Ctrl-X
                ValidateCharEntry = True
            ElseIf (nKey >= Asc(" ") And nKey <= Asc("Z")) Or _
                    (nKey >= Asc("[") And nKey <= 255) Then         'alphabets
                ' Together the two ranges accept every code from 32 to 255.
                ValidateCharEntry = True
            Else
                ValidateCharEntry = False
            End If
        ElseIf EntryType = enmEntryType.ENTRY_DATE Then                          'Date Entry
            If nKey = 8 Or nKey = 22 Or nKey = 24 Then              'Backspace or Ctrl-V / Ctrl-X
                ValidateCharEntry = True
            ElseIf InStr(1, pNumEntry, sEnter, vbBinaryCompare) Then    'Only allow values A,B...E Z
                ValidateCharEntry = True
                ' Each letter may appear only once. A repeat is refused even when the existing one
                ' is selected and would be replaced. Lowercase matches too, since both sides are
                ' uppercased.
                If sEnter = "A" Or sEnter = "B" Or sEnter = "Z" Or sEnter = "G" Or sEnter = "E" Then
                    If InStr(1, UCase$(txt.Text), sEnter, vbBinaryCompare) Then
                        ValidateCharEntry = False
                    End If
                End If
            Else
                ValidateCharEntry = False
            End If
        ElseIf EntryType = enmEntryType.ENTRY_TIME Then                          'Time Entry
            If nKey = 8 Or nKey = 22 Or nKey = 24 Then              'Backspace or Ctrl-V / Ctrl-X
                ValidateCharEntry = True
            ElseIf InStr(1, pDateEntry, sEnter, vbBinaryCompare) Then    'Only allow values A,E,R
                ValidateCharEntry = True
                If sEnter = "A" Or sEnter = "E" Or sEnter = "R" Then
                    If InStr(1, UCase$(txt.Text), sEnter, vbBinaryCompare) Then
                        ValidateCharEntry = False
                    End If
                End If
            Else
                ValidateCharEntry = False
            End If
        ElseIf EntryType = enmEntryType.ENTRY_CURRENCY Or _
               EntryType = enmEntryType.ENTRY_NUMERIC Or _
               EntryType = enmEntryType.ENTRY_NUMERIC_EXT Or _
               EntryType = enmEntryType.ENTRY_NUMERIC_SIGNED Or _
               EntryType = enmEntryType.ENTRY_NUMERIC_SIGNED_NOZERO Then
            'Within Numeric Entry Check To See If
            bOneChar = True
            ' Limits per type: currency is signed, with 13 whole digits and 2 decimals. Numeric
            ' has 14 digits and no point. Signed adds a sign. Ext has 7 digits and 2 decimals and
            ' no sign. No-zero adds a sign and refuses a leading 0.
            If EntryType = enmEntryType.ENTRY_CURRENCY Then        '(+)assveel: ENTRY_CURRENCY
                bAllowSign = True
                lMaxLength = 2      'and MaxLength to 2 after the decimal point
                lMaxIntLength = 13     'total maximum length for 'informational' display
            Else
                bAllowSign = False
                lMaxLength = 0
                lMaxIntLength = 14
                If EntryType = enmEntryType.ENTRY_NUMERIC_SIGNED Then        'Also allow Sign Entry
                    bAllowSign = True
                    ' This changes the control itself on every keystroke.
                    txt.MaxLength = 10
                ElseIf EntryType = enmEntryType.ENTRY_NUMERIC_EXT Then
                    lMaxIntLength = 7
                    lMaxLength = 2
                ElseIf EntryType = enmEntryType.ENTRY_NUMERIC_SIGNED_NOZERO Then 'Allow everyting except 0 as value
                    bOneChar = False
                    bAllowSign = True
                End If
            End If
            'This was here for problems to do with Wefbase textboxes
            If nKey = 22 Or nKey = 24 Then      'catch ctrl-v = ctrl-x as a paste
                ' Pasted or cut text is not checked against any of these limits.
                ValidateCharEntry = True
            Else
                'Check To See If Deletion Is Performed
                If bOneChar = False And nKey = Asc("0") Then
                    'Make Sure Text Preceding Value Equals 0
                    If Val(txt.Text) = 0 Then
                        ' For the no-zero type a 0 is refused while the value is still zero, as in
                        ' an empty field.
                        ValidateCharEntry = False
                        GoTo ExitFunction
                    End If
                    ' A 0 is also refused when it would replace the whole text.
                    If Len(txt.Text) = txt.SelectionLength Then
                        ValidateCharEntry = False
                        GoTo ExitFunction
                    End If
                End If
                ' With nothing selected, the previous character is selected first, so the
                ' control's selection changes even if the key is then refused.
                If nKey = 8 Then
                    'Check If First Char Is A Non Selected Char
                    If txt.SelectionLength = 0 And txt.SelectionStart > 0 Then
                        'Select Previous Char
                        txt.SelectionStart = txt.SelectionStart - 1
                        txt.SelectionLength = 1
                    End If
                    lPos = InStr(1, txt.SelectedText, sDec, vbTextCompare)
                    ' Refuses deleting a selection that holds the "." unless it runs to the end of
                    ' the text.
                    If lPos > 0 And (Len(txt.Text) <> txt.SelectionLength + txt.SelectionStart) Then
                        ValidateCharEntry = False
                    Else
                        ValidateCharEntry = True
                    End If
                ElseIf nKey >= Asc("0") And nKey <= Asc("9") Or _
                       Chr(nKey) = sDec Or _
                       Chr(nKey) = "-" Or _
                       Chr(nKey) = "+" Or _
                       Chr(nKey) = sDec Then
                    'Bedragen zijn niet op max. MaxLength en int. verbatose positie te checken
                    If bAllowSign Then    'Only allow Negatieve Numbers
                        If Chr(nKey) = "-" Or Chr(nKey) = "+" Then
                            ' A sign is only accepted at the start, and the same sign only once
                            ' unless all the text is selected.
                            If txt.SelectionStart = 0 Then
                                'If sDec Then Only Allow
                                '1 Instance
                                ValidateCharEntry = True
                                If sEnter = sDec Or _
                                   sEnter = "+" Or _
                                   sEnter = "-" Or _
                                   Chr(nKey) = sDec Then
                                    If txt.SelectionLength <> Len(txt.Text) Then
                                        If InStr(1, UCase$(txt.Text), sEnter, vbBinaryCompare) Then
                                            ValidateCharEntry = False
                                        End If
                                    End If
                                End If
                            Else
                                ValidateCharEntry = False
                            End If
                            GoTo ExitFunction
                        End If
                    ElseIf (Chr(nKey) = "-" Or Chr(nKey) = "+") Then       'No Signs Allowed
                        ValidateCharEntry = False
                        GoTo ExitFunction
                    End If

                    'Do rest-check for only one numeric or one dec char
                    lDelta = txt.SelectionStart
                    'This is WEF numeric text validation
                    If Chr(nKey) = sDec Then
                        lPos = InStr(txt.Text, sDec, vbBinaryCompare)
                        If lPos > 0 Then
                            ' A second point is refused unless all the text is selected and will
                            ' be replaced.
                            If Len(txt.Text) = txt.SelectionLength Then
                                ValidateCharEntry = True
                            Else
                                ValidateCharEntry = False
                            End If
                        Else
                            lPos = lMaxLength
                            If lPos <> 0 Then
                                lActLength = Len(txt.Text)
                                If lDelta = 0& And lActLength > lPos Then       'no selected area, but active text > decimals
                                    ValidateCharEntry = False
                                Else
                                    lActLength = lActLength - lDelta
                                    If lActLength > lPos Then
                                        ValidateCharEntry = False
                                    Else
                                        ValidateCharEntry = True
                                    End If
                                End If
                            Else            'lPos = 0
                                ' Types without decimals refuse the point.
                                ValidateCharEntry = False
                            End If
                        End If
                    Else                        'Check for the amount of integers before the
                        lPos = InStr(txt.Text, sDec, vbBinaryCompare)
                        If lPos > 0 Then       'THERE  IS SEPARATOR IN THE TEXT (AND WE HAVE DECIMALS?)
                            If lDelta < lPos Then       'Pos of sDec > than #deltachars?
                                lActLength = lMaxIntLength
                                If bAllowSign Then
                                    If InStr(txt.Text, "+") > 0 Then             'allow signs within count
                                        lActLength = lActLength + 1
                                    ElseIf InStr(txt.Text, "-") > 0 Then
                                        lActLength = lActLength + 1
                                    End If
                                End If
                                If Len(Mid(txt.Text, 1, lPos - 1)) - txt.SelectionLength >= Val(lActLength) Then
                                    ValidateCharEntry = False
                                    GoTo ExitFunction
                                Else
                                    ValidateCharEntry = True
                                End If

                            Else 'lDelta >= lPos             '..Pos of sDec < than # of deltachars?
                                'Check To see if value has more character after
                                'the '.' and if these characters exceed the max length after the point (lMaxLength)
                                If Len(Mid(txt.Text, lPos + 1)) - txt.SelectionLength >= lMaxLength Then
                                    ValidateCharEntry = False
                                    GoTo ExitFunction
                                Else
                                    ValidateCharEntry = True
                                End If
                            End If
                        Else                'No Separator In Text So Far
                            'Make sure Total Text Len Allows You To Enter More Chars
                            lActLength = lMaxIntLength
                            ' A sign already in the text does not count toward the digit limit, so
                            ' currency allows "-" plus 13 digits.
                            If bAllowSign Then
                                If InStr(txt.Text, "+") > 0 Then        'allow signs within count
                                    lActLength = lActLength + 1
                                ElseIf InStr(txt.Text, "-") > 0 Then
                                    lActLength = lActLength + 1
                                End If
                            End If

                            'Total Lengths Used To Exceed The Maximum Length
                            If Len(txt.Text) - txt.SelectionLength >= Val(lActLength) Then
                                ValidateCharEntry = False
                                GoTo ExitFunction
                            Else
                                ValidateCharEntry = True
                            End If
                        End If
                        'The following has to be changed to happen even when
                        'chars like '-' or '.' are pressed because Windows
                        'inserts them automatically even when a selected char
                        'is deleted
                        'quickly.
                        'Remove All Double Content After Deletion
                        'Make Sure After All Rules Are Satisfied
                        'Make Sure Input Is Still Under Same Rules
                        'For Pressed Char (This Rechecks '.' And
                        'Decimals So '.' Stops In After Deletion Off
                        'Selection Text.
                        lPos = InStr(1, txt.SelectedText, sDec, vbTextCompare)
                        ' A digit typed over a selection holding the "." is refused unless the
                        ' whole text is selected, so the point is not lost.
                        If lPos > 0 And (Len(txt.Text) <> txt.SelectionLength) Then
                            ValidateCharEntry = False
                        End If
                    End If
                Else
                    ' Any other key, Enter included, is refused.
                    ValidateCharEntry = False
                End If
            End If
        End If

ExitFunction:

    End Function

    Public Overloads Shared Function FormatCurrency(ByVal d As Double) As String
        ' Always two decimals: 3.456 gives "3.46". The separator follows the current culture.
        Return Format$(d, "0.00")
    End Function


#End Region

End Class
