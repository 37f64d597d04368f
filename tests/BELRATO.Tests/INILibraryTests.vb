''' <summary>
''' Checks INILibrary against a temporary file: section and key names match regardless of case,
''' values lose their surrounding spaces, a missing key gives the supplied default or an empty
''' string, and a key is found only in its own section. INIWrite replaces an existing key, adds a
''' new key to its section and creates a section that did not exist.
''' </summary>
Public Class INILibraryTests
    <Fact>
    Public Sub KeysAreReadAndWrittenInTheirSections()
        Dim sFile As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(sFile, "[General]" & vbCrLf & " DDLPath = /data/ " & vbCrLf & vbCrLf & "[Other]" & vbCrLf & "Name=x" & vbCrLf)
        Assert.Equal("/data/", INILibrary.INIRead(sFile, "general", "DDLPATH"))
        Assert.Equal("none", INILibrary.INIRead(sFile, "General", "Missing", "none"))

        INILibrary.INIWrite(sFile, "General", "DDLPath", "/new/")
        INILibrary.INIWrite(sFile, "General", "Server", "BTPL")
        INILibrary.INIWrite(sFile, "Fresh", "Key", "Value")
        Assert.Equal("/new/", INILibrary.INIRead(sFile, "General", "DDLPath"))
        Assert.Equal("BTPL", INILibrary.INIRead(sFile, "General", "Server"))
        Assert.Equal("", INILibrary.INIRead(sFile, "Other", "Server"))
        Assert.Equal("x", INILibrary.INIRead(sFile, "Other", "Name"))
        Assert.Equal("Value", INILibrary.INIRead(sFile, "Fresh", "Key"))
        IO.File.Delete(sFile)
    End Sub
End Class
