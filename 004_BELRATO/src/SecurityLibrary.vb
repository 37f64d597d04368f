Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports VBMath = Microsoft.VisualBasic.VBMath
Imports System.Math

Public Class SecurityLibrary
    ''' <summary>
    ''' Windows API call used here to read the volume serial number of the current drive.
    ''' </summary>
    Private Declare Function GetVolumeInformation Lib "Kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
    Private Const serialCodeLen1 As Integer = 8
    ''' <summary>
    ''' Length of the serial numbers GenerateSerialNumber produces and GenerateKeyCode accepts.
    ''' </summary>
    Private Const serialCodeLen2 As Integer = 15
    Private Const keyCodeLen As Integer = 8

    'Variables for RC4 encrypting/ decrypting
    Private arrSBox(255) As Integer
    Private arrPW(255) As Integer
    Private Bi As Integer
    Private Bj As Integer

    ''' <summary>
    ''' Prepends fixed digits to the volume serial and keeps the last 15 characters, so the result
    ''' is always 15 long; serial "987654" gives "789012345987654".
    ''' </summary>
    Public Overloads Shared Function GenerateSerialNumber() As String
        Dim s As String

        'Auto generated part
        s = "123456789012345" & SerialNumber()
        s = Right(s, serialCodeLen2)
        Return s
    End Function

    ''' <summary>
    ''' Returns the volume serial of the drive from Misc.GetCurrentDrive as a decimal string; it is
    ''' read into a signed Integer, so it can be negative and carry a minus sign.
    ''' </summary>
    Public Shared Function SerialNumber() As String
        Dim sFileSystemName As String
        Dim nVolumeSerial As Integer
        Dim sVolumeName As String = New String(Chr(0), 255)
        sFileSystemName = New String(Chr(0), 255)
        Dim sRootPath As String = Misc.GetCurrentDrive()
        Dim nVolumeNameSize As Integer = 255
        Dim nMaxComponentLength As Integer = 0
        Dim nFileSystemFlags As Integer = 0

        GetVolumeInformation(sRootPath, sVolumeName, nVolumeNameSize, nVolumeSerial, nMaxComponentLength, nFileSystemFlags, sFileSystemName, 255)
        sVolumeName = Left(sVolumeName, InStr(1, sVolumeName, Chr(0)) - 1)
        sFileSystemName = Left(sFileSystemName, InStr(1, sFileSystemName, Chr(0)) - 1)

        Return nVolumeSerial.ToString().Trim()
    End Function

    ''' <summary>
    ''' Builds an 8-digit key: 12345 times the square root of the serial's last five digits, rounded
    ''' by CLng and zero-padded to seven digits, plus a check digit equal to the position-weighted
    ''' digit sum mod 7. For last digits 00100: 123450 gives "0123450", sum 70, check 0, key
    ''' "01234500". A serial of the wrong length shows a message and returns no key.
    ''' </summary>
    Public Overloads Shared Function GenerateKeyCode(ByVal sSerialNr As String) As String
        On Error Resume Next
        Dim sKeyCode As String
        Dim sDelta As String
        Dim i As Integer, nFactor As Integer

        If VB.Len(sSerialNr) <> serialCodeLen2 Then
            MsgBox("No serial code/Invalid serial code")
            Return sKeyCode
        End If

        Dim nSerialNrLast5Digit As Long = CLng(VB.Right(sSerialNr, 5))
        Dim nPart1 As Long = CLng(12345 * Sqrt(nSerialNrLast5Digit))
        Dim sPart1 As String = CStr(nPart1)
        ' The product never exceeds seven digits, since the root of 99999 is about 316.2, so
        ' padding always yields exactly seven.
        While VB.Len(sPart1) < 7
            sPart1 = "0" & sPart1
        End While

        'Get Factor
        Dim nSum As Integer = 0
        For i = VB.Len(sPart1) To 1 Step -1
            Dim sTemp As String = VB.Mid(sPart1, i, 1)
            nFactor = CInt(sTemp) * i
            nSum += nFactor
        Next
        'Truncate the integer part and write it to the key code
        i = nSum Mod 7
        sDelta = CStr(i)
        sKeyCode = sPart1 & sDelta

        Return sKeyCode
    End Function

    ''' <summary>
    ''' Symmetric stream cipher: output has one character per input character, and running it again
    ''' with the same password restores the input. The password is repeated cyclically to fill 256
    ''' entries, an empty one gives all zeros, and input that is blank after trimming returns "".
    ''' The local arrays shadow the class fields of the same names.
    ''' </summary>
    Function EncDec(ByVal inData, Optional ByVal inPW = "")
        On Error Resume Next
        Dim arrSBox(255) As Integer, arrPW(255) As Integer, Bi As Integer, Bj As Integer, Pi As Integer, Pj As Integer, Ct As Integer
        Dim byt As Byte, outData, outBin
        EncDec = ""
        If Trim(inData) = "" Then Exit Function

        If inPW <> "" Then
            For Pi = 0 To 255
                arrPW(Pi) = Asc(Mid(inPW, Pj + 1, 1))
                Pj = (Pj + 1) Mod Len(inPW)
            Next
        Else
            For Pi = 0 To 255
                arrPW(Pi) = CInt(0)
            Next
        End If

        For Pi = 0 To 255
            arrSBox(Pi) = CInt(Pi)
        Next

        For Pi = 0 To 255
            Bj = (arrSBox(Pi) + arrPW(Pi)) Mod 256
            Ct = arrSBox(Pi)
            arrSBox(Pi) = arrSBox(Bj)
            arrSBox(Bj) = Ct
        Next

        outBin = "" : Bi = 0 : Bj = 0
        Dim Pj1 As Integer
        For Pj1 = 1 To Len(inData)
            Bi = (Bi + 1) Mod 256
            Bj = (Bj + arrSBox(Bi)) Mod 256
            Ct = arrSBox(Bi) : arrSBox(Bi) = arrSBox(Bj) : arrSBox(Bj) = Ct
            byt = Asc(Mid(inData, Pj1, 1)) Xor arrSBox((arrSBox(Bi) + arrSBox(Bj)) Mod 256)
            outBin = outBin & Chr(byt)
        Next
        EncDec = outBin
    End Function

    ''' <summary>
    ''' Uses the key code as the cipher password for the serial.
    ''' </summary>
    Function EncryptSerialAndCode(ByVal sSerial As String, ByVal sKeyCode As String)
        EncryptSerialAndCode = EncDec(sSerial, sKeyCode)
    End Function

    ''' <summary>
    ''' Shows the key entry dialog prefilled with the serial, text and username; cancelling returns
    ''' "" and clears both ByRef outputs, otherwise the typed key is returned unchecked with the
    ''' licensee and username.
    ''' </summary>
    Overloads Shared Function AcceptKeyCode(ByVal sSerialNr As String, ByVal sDisplayText As String, ByRef sLicensedTo As String, ByRef sUsername As String) As String        'sLicensedTo: If successful is used, to store the name of the licensee
        Dim fac As frmKeyCodeEntry = New frmKeyCodeEntry

        fac.lblSerialNrAct.Text = sSerialNr
        fac.Label1.Text = sDisplayText
        fac.txtUsername.Text = sUsername

        If fac.ShowDialog() = DialogResult.Cancel Then
            'Return empty
            AcceptKeyCode = ""
            sLicensedTo = ""
            sUsername = ""
        Else
            AcceptKeyCode = fac.txtKeyCode.Text
            sLicensedTo = fac.txtLicensedTo.Text
            sUsername = fac.txtUsername.Text
        End If

        fac.Dispose()
    End Function

End Class
