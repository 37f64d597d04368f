Imports System.IO
Imports BELRATO.DataLibrary
Imports BELRATO.OleDBLibrary

Module Main

    Public Registration As METALIBLib.MLRegistration
    Public gsAppPath As String = ""
    Public gsINIFile As String = ""
    ''' <summary>
    ''' Data folder ending in a separator that holds datareport.txt; while empty, report writing and
    ''' reading are skipped.
    ''' </summary>
    Public gsFendadexDataPath As String = ""

    Public gsConStr As String

    Structure FileData
        Dim lDate As Long
        Dim sMasterSymbol As String
        Dim sSymbol As String
        Dim sName As String
        Dim dOp As Single
        Dim dH As Single
        Dim dL As Single
        Dim dC As Single
        Dim dV As Single
        Dim dOI As Single
    End Structure

    ''' <summary>
    ''' Each character is replaced by the one whose code is one higher, e.g. "abc" becomes "bcd";
    ''' maskValue does not affect the result.
    ''' </summary>
    Public Function XorString(ByVal targetString As String, ByVal maskValue As String) As String
        Dim tmp As Integer = 0
        Dim newString As String = ""

        For Each c As Char In targetString.ToCharArray
            newString = newString & Chr(Asc(c) + 1)
        Next

        Return newString

    End Function

    ''' <summary>
    ''' Startup order matters: Metalib registration, working folders, connection string,
    ''' subscription check, then the main form and finally the report and notice.
    ''' </summary>
    <STAThread()> _
    Sub Main()

        Try
            Registration = New METALIBLib.MLRegistration
        Catch ex As Exception
            MsgBox("This installation has invalid version of Metalib! Aborting data downloading operation.")
            End
        End Try

        'register the application to run from Metalib
        Registration.SetRegistrationInfo("YOUR_REGISTRATION_NAME", "YOUR_REGISTRATION_KEY")

        gsAppPath = Application.StartupPath

        ' Guarantees one trailing backslash so the folder and file names appended below form valid
        ' paths.
        If Right$(gsAppPath, 1) <> "\" Then gsAppPath = gsAppPath & "\"

        If My.Computer.FileSystem.DirectoryExists(gsAppPath & "DataUpdateFiles") = False Then

            My.Computer.FileSystem.CreateDirectory(gsAppPath & "DataUpdateFiles")
            ' Re-checking after CreateDirectory catches a failed creation; without either folder
            ' the run stops before any form opens.
            If My.Computer.FileSystem.DirectoryExists(gsAppPath & "DataUpdateFiles") = False Then
                MsgBox("Unable to create temporary directory (DataUpdateFiles). Terminating data updation...")
                Exit Sub
            End If

        End If

        If My.Computer.FileSystem.DirectoryExists(gsAppPath & "DataUpdateTemp") = False Then

            My.Computer.FileSystem.CreateDirectory(gsAppPath & "DataUpdateTemp")
            If My.Computer.FileSystem.DirectoryExists(gsAppPath & "DataUpdateTemp") = False Then
                MsgBox("Unable to create temporary directory (DataUpdateTemp). Terminating data updation...")
                Exit Sub
            End If

        End If

        ' Removing a leftover notice means the dialog at the end appears only if notice.rtf is
        ' created again before that check.
        If My.Computer.FileSystem.FileExists(gsAppPath & "DataUpdateTemp\Notice.rtf") Then
            My.Computer.FileSystem.DeleteFile(gsAppPath & "DataUpdateTemp\Notice.rtf")
        End If

        ' GetKeyValue reads through gsConStr, so it must be set before the subscription URL is
        ' built from stored keys.
        gsConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gsAppPath & "pa.pad;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"

        Try
            'Validate the subscription for this serial number on the server.

            Dim uri As System.Uri
            ' The query carries the serial number, the stored "PK" value (default "kc") and the
            ' "UN" value (default "un").
            Dim url As String = "http://subscriptions.example/validatepasubscription.asp?sn="
            '' serial number
            url = url & BELRATO.SecurityLibrary.GenerateSerialNumber()
            '' product key
            url = url & "&kc=" & GetKeyValue("PK", "kc")
            '' user name
            url = url & "&pu=" & GetKeyValue("UN", "un")
            url = url & "&context=1"

            uri = New System.Uri(url)
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(uri)

            request.Proxy = System.Net.WebProxy.GetDefaultProxy()

            ' Proxy login comes from the stored settings when EnableProxyAuthentication is "1";
            ' otherwise the current Windows credentials are used.
            If GetKeyValue("EnableProxyAuthentication") = "1" Then
                request.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername"), GetKeyValue("ProxyPassword"))
            Else
                request.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            Dim resp As System.Net.WebResponse = request.GetResponse()

            Dim asrr As StreamReader = New StreamReader(resp.GetResponseStream, System.Text.Encoding.ASCII)
            Dim s As String = asrr.ReadToEnd
            asrr.Close()
            ' Only the exact reply "OK" lets startup continue; any other text, including "OK" with
            ' a trailing newline, ends the program.
            If s <> "OK" Then
                MessageBox.Show("Your subscription has expired.", "Contoso Analytics", MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                End
            End If

        Catch ex As Exception
        End Try

        Dim bQuit As Boolean = False

        Dim formMain As New frmMain
        formMain.Show()

        ' bQuit starts False; the report and notice steps below run only when it is still False
        ' afterwards.
        formMain.ProcessCmdLine(bQuit)
        If Not bQuit Then
            ' When a notice will follow, Notepad opens minimized without focus so the notice
            ' dialog is not hidden behind it.
            Dim iMode As AppWinStyle = AppWinStyle.NormalFocus
            If My.Computer.FileSystem.FileExists(gsAppPath & "DataUpdateTemp\notice.rtf") Then
                iMode = AppWinStyle.MinimizedNoFocus
            End If

            If My.Computer.FileSystem.FileExists(gsFendadexDataPath & "datareport.txt") Then
                ' Shell with Wait=False lets the notice dialog open while Notepad is still
                ' running.
                Shell("notepad " & gsFendadexDataPath & "datareport.txt", iMode, False)
            End If

            If My.Computer.FileSystem.FileExists(gsAppPath & "DataUpdateTemp\notice.rtf") Then
                Dim formNotice As New frmNotice
                formNotice.ShowDialog()
                formNotice.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Appends one line per call in the form "dd.MM.yyyy HH:mm message"; if the file cannot be
    ''' written, the error is shown and the program ends.
    ''' </summary>
    Public Sub WriteToReport(ByVal sStr As String)

        If gsFendadexDataPath = "" Then Exit Sub

        Try
            Dim fss As StreamWriter = New StreamWriter(gsFendadexDataPath & "datareport.txt", True)
            fss.WriteLine(Format(Now, "dd.MM.yyyy HH:mm") & " " & sStr)
            fss.Close()
            fss = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
            End
        End Try

    End Sub

    ''' <summary>
    ''' Reads one setting from the KeyValue table; no matching row or any error, such as a missing
    ''' database, returns sDefVal, e.g. GetKeyValue("PK", "kc") gives "kc" when PK is absent.
    ''' </summary>
    Public Function GetKeyValue(ByVal sKey As String, Optional ByVal sDefVal As String = "") As String

        Dim dt As DataTable
        Dim sSQL As String

        Try
            sSQL = "SELECT KeyValue FROM KeyValue WHERE Key = " & EncloseStrInQuotes(sKey)
            dt = GetDataTable(sSQL, "KV", gsConStr)
            ' With several rows for the same key, only the first row's value is returned.
            If dt.Rows.Count = 0 Then
                Return sDefVal
            Else
                Return GetColumnValue(dt.Rows(0), "KeyValue")
            End If
        Catch ex As Exception
            Return sDefVal
        End Try

    End Function

    ''' <summary>
    ''' Saves sFilename from the market-data server into DataUpdateFiles and returns 0 on success, 1
    ''' on failure and 5 for error number 5; errors are logged to the report, not raised.
    ''' </summary>
    Public Function DownloadFile(ByVal sFilename As String) As Integer

        Dim strURL As String = Nothing
        Dim x As Net.WebClient
        Dim sUrl As String

        DownloadFile = 0
        Try

            If GetKeyValue("Server") = "ALVILIO" Then
                sUrl = "http://mirror.example/marketdata/"
            Else
                sUrl = "http://subscriptions.example/marketdata/"
            End If
            sUrl = "http://subscriptions.example/marketdata/"
            If sUrl = "" Then
                WriteToReport("Data download location not specified")
                Return 1
            End If

            strURL = Nothing
            x = New Net.WebClient

            x.Proxy = System.Net.WebProxy.GetDefaultProxy()

            If GetKeyValue("EnableProxyAuthentication") = "1" Then
                x.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername"), GetKeyValue("ProxyPassword"))
            Else
                x.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            ' Appending the current tick count gives each request a distinct URL, so a cached copy
            ' is not returned.
            strURL = sUrl & sFilename & "?t=" & Now.Ticks.ToString

            x.DownloadFile(strURL, gsAppPath & "DataUpdateFiles\" & sFilename)
            ' A download that returns without error but leaves no file is still reported as
            ' failure 1.
            If Not System.IO.File.Exists(gsAppPath & "DataUpdateFiles\" & sFilename) Then DownloadFile = 1

        Catch ex As Exception
            WriteToReport("******* Error while downloading file - Start *******")
            WriteToReport(ex.Message)
            If Not ex.InnerException Is Nothing Then
                WriteToReport(ex.InnerException.Message)
            End If
            WriteToReport("******* Error while downloading file - End *******")

            ' In a Catch block the VB Err object reflects the caught exception, so its number
            ' picks the return code.
            If Err.Number = 5 Then ' Invalid procedure call or argument = 5
                DownloadFile = 5
            Else
                DownloadFile = 1
            End If
        End Try

    End Function

    ''' <summary>
    ''' Cuts the string at its first null character, e.g. "AB" &amp; vbNullChar &amp; "CD" gives
    ''' "AB"; other control characters are kept.
    ''' </summary>
    Public Function RemoveUnPrintableChars(ByVal sStr As String) As String

        Dim iPos As Integer
        iPos = sStr.IndexOf(vbNullChar)
        If iPos = -1 Then
            Return sStr
        Else
            Return sStr.Substring(0, iPos)
        End If

    End Function

End Module
