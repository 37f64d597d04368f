''' <summary>
''' Pins down the fixed rules of several BELRATO helpers with known inputs and expected outputs, one
''' xUnit class per helper. They cover date conversion between the internal dd.MM.yyyy text, SQL
''' literals and DateTime, the key and serial codes, SQL fragment building, percent arithmetic and
''' the time and date entry controls. The classes share no state, so each runs alone.
''' </summary>
Public Class DateLibraryTests
    <Fact>
    Public Sub InternalDatesConvertToSqlAndBack()
        ' 05.03.2024 is 5 March; the SQL literal begins with a space and is quoted, and a given
        ' time is appended after the date.
        Assert.Equal(" '2024-03-05'", DateLibrary.ConvertDateInternalToSQL("05.03.2024"))
        Assert.Equal(" '2024-03-05 14:30'", DateLibrary.ConvertDateInternalToSQL("05.03.2024", "14:30"))
        ' Input of only spaces yields no literal at all.
        Assert.Equal("", DateLibrary.ConvertDateInternalToSQL("  "))
        Assert.Equal(New DateTime(2024, 3, 5, 14, 30, 0), DateLibrary.ConvertDateInternalToVB("05.03.2024", "14:30"))
        Assert.Equal(New DateTime(2024, 3, 5), DateLibrary.ConvertDateInternalToVB("05.03.2024"))
        ' Empty text converts to DateTime.MinValue rather than failing.
        Assert.Equal(DateTime.MinValue, DateLibrary.ConvertDateInternalToVB(""))
        Assert.Equal("05.03.2024 14:30:00", DateLibrary.ConvertDateVBToInternal(New DateTime(2024, 3, 5, 14, 30, 0), False))
        ' 2024 is a leap year, so February ends on the 29th.
        Assert.Equal(New DateTime(2024, 2, 29), DateLibrary.GetLastDayOfMonth(2024, 2))
        Assert.Equal(New DateTime(2024, 12, 31), DateLibrary.GetLastDayOfMonth(2024, 12))
    End Sub
End Class

Public Class SecurityLibraryTests
    <Fact>
    Public Sub KeyCodeIsSevenDigitsAndAMod7CheckDigit()
        ' 12345 * Sqrt(12345) = 1371629.4 -> "1371629"; 1*1+3*2+7*3+1*4+6*5+2*6+9*7 = 137, 137 Mod 7 = 4
        Assert.Equal("13716294", SecurityLibrary.GenerateKeyCode("123456789012345"))
        ' Small serials are padded to seven digits: 12345 * Sqrt(1) -> "0012345", sum 0+0+3+8+15+24+35 = 85 -> 1
        Assert.Equal("00123451", SecurityLibrary.GenerateKeyCode("000000000000001"))
    End Sub

    <Fact>
    Public Sub SerialNumberIsFifteenDigitsOfTheVolume()
        Assert.Matches("^[0-9]{15}$", SecurityLibrary.GenerateSerialNumber())
        ' The serial number ends with the 15 generated digits.
        Assert.EndsWith(SecurityLibrary.SerialNumber(), SecurityLibrary.GenerateSerialNumber())
    End Sub
End Class

Public Class DataLibraryTests
    <Fact>
    Public Sub InsertAndUpdateListsQuoteNamesAndTurnBlanksIntoNull()
        ' Embedded single quotes are doubled for SQL.
        Assert.Equal("'O''Brien'", DataLibrary.EncloseStrInQuotes("O'Brien"))

        Dim sFields As String = "", sValues As String = ""
        DataLibrary.BuildSQLForInsert(sFields, sValues, "Code", DataLibrary.EncloseStrInQuotes("A1"))
        DataLibrary.BuildSQLForInsert(sFields, sValues, "Stock Name", DataLibrary.EncloseStrInQuotes(""))
        DataLibrary.BuildSQLForInsert(sFields, sValues, "[Key]", "5")
        ' Names containing a space are bracketed, names already bracketed are kept, and both lists
        ' collect in call order inside parentheses.
        Assert.Equal("(Code,[Stock Name],[Key])", sFields)
        ' A quoted empty string becomes NULL, while an unquoted value such as 5 is kept as given.
        Assert.Equal("('A1',NULL,5)", sValues)

        Dim sSet As String = ""
        DataLibrary.BuildSQLForUpdate(sSet, "Code", DataLibrary.EncloseStrInQuotes("A1"))
        DataLibrary.BuildSQLForUpdate(sSet, "Stock Name", "")
        ' Pairs are joined by a comma and space after SET, and an empty value becomes null.
        Assert.Equal("SET Code = 'A1', [Stock Name] = null", sSet)
    End Sub
End Class

Public Class GeneralLibraryTests
    <Fact>
    Public Sub PercentHelpers()
        Assert.Equal(220.0, GeneralLibrary.AddPercent(200, 10), 6)
        ' GetPercent gives 10% of 200.
        Assert.Equal(20.0, GeneralLibrary.GetPercent(200, 10), 6)
        ' SubstractPercent removes a markup rather than taking 10% of 220 away: 220 / 1.10 = 200.
        Assert.Equal(200.0, GeneralLibrary.SubstractPercent(220, 10), 6)
        ' The share of 230 that a 15% addition makes up: 230 - 230 / 1.15 = 230 - 200 = 30.
        Assert.Equal(30.0, GeneralLibrary.GetIncludedPercentValue(230, 15), 6)
    End Sub
End Class

Public Class TimeControlTests
    <Fact>
    Public Sub TypedTimesGiveHoursAndMinutesAndOtherTextIsRefused()
        Dim sTime As String = ""
        ' Four digits, a colon or a dot separator all give the zero-padded HH:mm form.
        For Each sEntry As String In {"0930", "9:30", "9.30"}
            Assert.True(New TimeControl().CheckTime(sEntry, sTime))
            Assert.Equal("09:30", sTime)
        Next
        ' Letters, with or without digits, are rejected.
        For Each sEntry As String In {"x", "ab", "ab12"}
            Assert.False(New TimeControl().CheckTime(sEntry, sTime))
        Next
    End Sub
End Class

Public Class DateControlTests
    <Fact>
    Public Sub SixDigitEntryOfThisYearKeepsItsCentury()
        ' Six digits are read as day, month and two-digit year, and today's date expands to a
        ' four-digit year in the current century.
        Dim dc As New DateControl With {.Text = Format(Now, "ddMMyy")}
        Assert.Equal(Format(Now, "dd/MM/yyyy"), dc.Text)
    End Sub
End Class
