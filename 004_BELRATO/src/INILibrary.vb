' Reads, writes and deletes INI file entries through the Unicode private-profile functions of
' kernel32, and holds a set of bit-flag values. Every read overload ends in the four-argument
' INIRead, which fills a fixed 1024-character buffer. The write and delete routines all call
' WritePrivateProfileString, passing Nothing for the value or key to remove entries.
Imports System.Runtime.InteropServices

'----------------------------------------------------------------------------------------------------------
'Class INILIBRARY
'----------------------------------------------------------------------------------------------------------
Public Class INILibrary

    ''' <summary>
    ''' The flags are distinct powers of two, with 8 unused, so they combine with Or and are tested
    ''' with And: BitPaid Or BitRem1 gives 20. Only BitAnnul is a constant; the rest are untyped,
    ''' writable fields.
    ''' </summary>
    Public Const BitAnnul As Integer = 1

    Public BitLost = 2
    Public BitPaid = 4
    Public BitRem1 = 16
    Public BitRem2 = 32
    Public BitNotExisting = 64

    ''' <summary>
    ''' VBByRefStr passes each String as a writable buffer, which is how GetPrivateProfileString
    ''' returns its text into retVal.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="WritePrivateProfileStringW", _
       CharSet:=CharSet.Unicode, SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Function WritePrivateProfileString(<MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpApplicationName As String, _
    <MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpKeyName As String, _
    <MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpString As String, _
    <MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpFileName As String) As Integer
    End Function

    <DllImport("kernel32", EntryPoint:="GetPrivateProfileStringW", _
       CharSet:=CharSet.Unicode, SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Function GetPrivateProfileString(<MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpApplicationName As String, _
    <MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpKeyName As String, _
    <MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpDefault As String, _
    <MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpReturnedString As String, _
    ByVal nSize As Integer, _
    <MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef lpFileName As String) As Integer
    End Function

    Shared Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Try
            Dim len_ As Integer
            Dim retVal As String = Space(1024)
            ' The result is the number of characters copied, without the terminator, so Substring
            ' trims the padding spaces; a longer value is cut to 1023 characters.
            len_ = GetPrivateProfileString(SectionName, KeyName, DefaultValue, retVal, retVal.Length, INIPath)
            ' A missing key with a non-empty DefaultValue still returns that default, because the
            ' API copies it into the buffer and counts it.
            If len_ > 0 Then
                Return retVal.Substring(0, len_)
            Else
                Return ""
            End If
        Catch ex As Exception
            ' Any exception is shown to the user, and the caller gets an empty string.
            INIRead = ""
            MsgBox(ex.Message)
        End Try
    End Function

    Shared Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String) As String
        Return INIRead(INIPath, SectionName, KeyName, "")
    End Function
    Shared Function INIRead(ByVal INIPath As String, ByVal SectionName As String) As String
        Return INIRead(INIPath, SectionName, Nothing, "")
    End Function
    Shared Function INIRead(ByVal INIPath As String) As String
        Return INIRead(INIPath, Nothing, Nothing, "")
    End Function

    Shared Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub
    Shared Sub INIDelete(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String)
        ' A null value string makes the API remove the key.
        WritePrivateProfileString(SectionName, KeyName, Nothing, INIPath)
    End Sub

    Shared Sub INIDelete(ByVal INIPath As String, ByVal SectionName As String)
        ' With a null key, the whole section is removed.
        WritePrivateProfileString(SectionName, Nothing, Nothing, INIPath)
    End Sub

End Class
