' Sends a text message by putting the phone number and message into placeholders in a query-string
' URL and fetching that URL over HTTP through RunURL. RunURL shows a wait cursor during the call
' and passes any failure's message to LogString. ConvertToUnicode is separate: it turns a string
' into hexadecimal text of its UTF-16 code units in big-endian order.
Imports System.Net
Imports System.Text

Public Class SendUsingSMPP
    Public Sub SendMessage(Message As String, sPhone As String)
        Dim sPass As String
        Dim sURL As String
        ' An empty phone number sends nothing. The result of RunURL is not checked, so a failed
        ' request still returns normally.
        If sPhone <> "" Then
            sPass = "username=YOUR_USERNAME&pass=YOUR_PASSWORD"

            sURL = "http://203.0.113.10:81/send.aspx?" & sPass & "&route=trans1&senderid=YOUR_SENDER_ID&numbers=@@NO@@&message=@@MSG@@"
            sURL = sURL.Replace("@@NO@@", sPhone)
            sURL = sURL.Replace("@@MSG@@", Message)

            RunURL(sURL)

            Return
        Else
            Return
        End If
    End Sub
    Public Function RunURL(sURL As String) As Integer
        Dim rc As Integer
        Dim strResponse As String
        Dim httpRequest As WebClient = Nothing
        Dim urlToVisit As String

        Cursor.Current = Cursors.WaitCursor
        rc = 0
        Try
            urlToVisit = sURL
            httpRequest = New WebClient()
            httpRequest.Proxy = WebProxy.GetDefaultProxy()
            httpRequest.Proxy.Credentials = CredentialCache.DefaultCredentials
            ' The response body is read but not kept. Only whether the download throws decides the
            ' result: 0 on success, or -1 after the exception message is logged.
            strResponse = httpRequest.DownloadString(urlToVisit)
        Catch ex As Exception
            LogString(ex.Message)
            Cursor.Current = Cursors.Default
            Return -1
        Finally
            If httpRequest IsNot Nothing Then httpRequest.Dispose()
        End Try

        Cursor.Current = Cursors.Default
        Return rc
    End Function

    Public Function ConvertToUnicode(str As String) As String
        Dim ch As Byte()
        Dim s As String
        Dim t As String = ""
        Dim n As Integer

        ch = Encoding.Unicode.GetBytes(str)
        ' Encoding.Unicode yields little-endian byte pairs, so swapping each even-indexed byte
        ' with the next gives big-endian order; "A" starts as 41 00 and becomes 00 41.
        For n = 0 To ch.Length - 1
            If n Mod 2 = 0 Then
                Dim cht As Integer
                cht = ch(n)
                ch(n) = ch(n + 1)
                ch(n + 1) = CByte(cht)
            End If
        Next
        For n = 0 To ch.Length - 1
            s = Hex(ch(n))
            ' Hex drops leading zeros, so a single digit is padded to keep two characters per
            ' byte, and "A" comes out as 0041.
            If s.Length = 1 Then s = "0" & s
            t = t & s
        Next
        Return t
    End Function

End Class
