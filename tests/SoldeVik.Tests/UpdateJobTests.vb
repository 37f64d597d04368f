Imports System.Net
Imports System.Net.Sockets

' The update job as the program runs it: SoldeVik.exe under Mono in a copy of the application folder, its button
' pressed through xdotool on an X display of the test's own, the vendor's site stood in for by VendorServer through http_proxy.
Public Class UpdateJobTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own random root, so the app copy, site and received file of one test
    ''' never meet another's; Dispose deletes the whole root.
    ''' </summary>
    Private ReadOnly msRoot As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
    Private ReadOnly msApp As String = msRoot & "app/"
    ''' <summary>
    ''' The server is given root/site as its site, so files written here are served under its
    ''' paupdate path.
    ''' </summary>
    Private ReadOnly msSite As String = msRoot & "site/paupdate/"
    Private ReadOnly mnPort As Integer
    Private ReadOnly mServer As Process
    Private ReadOnly msDisplay As String
    Private ReadOnly mDisplay As Process

    Public Sub New()
        Directory.CreateDirectory(msApp & "Plugins")
        Directory.CreateDirectory(msApp & "PAUpdate")
        Directory.CreateDirectory(msSite)
        ' The copy holds SoldeVik.exe, VendorServer.exe and pa.pad, which RunUpdate, the server
        ' start and Rows all use from msApp.
        For Each sFile As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            File.Copy(sFile, msApp & Path.GetFileName(sFile))
        Next

        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        mnPort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        mServer = Process.Start(New ProcessStartInfo("mono", String.Format("VendorServer.exe {0} ""{1}site"" ""{1}received.txt""", mnPort, msRoot)) With {
            .WorkingDirectory = msApp, .UseShellExecute = False, .RedirectStandardOutput = True})
        ' Blocks until the server writes its first line, taken as the sign that it is listening
        ' before any test runs.
        mServer.StandardOutput.ReadLine()
        ' The display number follows the port, keeping it within 6000 to 8999: port 45123 gives
        ' 45123 Mod 3000 = 123, so ":6123". Two ports that differ by a multiple of 3000 share a
        ' display.
        msDisplay = ":" & (6000 + mnPort Mod 3000)
        mDisplay = Process.Start(New ProcessStartInfo("Xvfb", msDisplay & " -screen 0 1024x768x24") With {.UseShellExecute = False})
        ' Xvfb's socket file for the display appears once it accepts clients; this loop waits for
        ' it with no time limit.
        Do Until File.Exists("/tmp/.X11-unix/X" & msDisplay.Substring(1))
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server is stopped and waited for before the root holding its files is deleted.
        mServer.Kill()
        mServer.WaitForExit()
        mDisplay.Kill()
        Directory.Delete(msRoot, True)
    End Sub

    <Fact>
    Public Sub UpdateReplacesPluginsAndFilesPatchesPaPadAndStartsIxneRen()
        File.WriteAllText(msApp & "Plugins/Formula.dll", "old")
        Using zip As New Ionic.Zip.ZipFile
            zip.AddEntry("Formula.dll", "new")
            zip.Save(msSite & "plugins.zip")
        End Using
        Using zip As New Ionic.Zip.ZipFile
            zip.AddEntry("WhatsNew.txt", "new")
            zip.Save(msSite & "pa.zip")
        End Using
        File.WriteAllLines(msSite & "DBSUpdate.txt", {"Scanner#Price Shocker#I#PSS", "KeyValue#WhatsNewSeen#I#1"})

        ' The last step starts IxneRen.exe, which this folder does not hold: Shell's FileNotFoundException shows it was reached.
        Assert.Contains("FileNotFoundException", RunUpdate())
        Assert.Equal("new", File.ReadAllText(msApp & "Plugins/Formula.dll"))
        Assert.Equal("new", File.ReadAllText(msApp & "WhatsNew.txt"))
        Assert.Equal("PSS|Price Shocker", Rows("SELECT ScannerFormulaName, ScannerName FROM Scanner"))
        Assert.Equal("WhatsNewSeen|0", Rows("SELECT * FROM KeyValue"))
    End Sub

    <Fact>
    Public Sub FailedDownloadsAreNoUpdateAndStillStartIxneRen()
        ' No site files are written here, so every download fails and KeyValue keeps no row.
        Assert.Contains("FileNotFoundException", RunUpdate())
        Assert.Equal("", Rows("SELECT * FROM KeyValue"))
    End Sub

    ' Presses the update button, then OK on the message box that ends the job; returns what the program wrote (Mono writes
    ' an exception that a click lets through there).
    Private Function RunUpdate() As String
        Dim info As New ProcessStartInfo("mono", "SoldeVik.exe") With {.WorkingDirectory = msApp, .UseShellExecute = False, .RedirectStandardOutput = True}
        ' http_proxy sends the program's web requests to VendorServer, MONO_IOMAP lets Mono match
        ' Windows-style paths, and DISPLAY puts its windows on this test's Xvfb.
        info.EnvironmentVariables("http_proxy") = "http://127.0.0.1:" & mnPort
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        info.EnvironmentVariables("DISPLAY") = msDisplay
        Using program As Process = Process.Start(info)
            ' Output is read asynchronously from the start, so a full pipe cannot stall the
            ' program while the test waits on it.
            Dim output = program.StandardOutput.ReadToEndAsync()
            Try
                ' search --sync waits until a window with that title exists and prints its id;
                ' space presses the focused button there, and Return then closes the message box
                ' titled exactly SoldeVik.
                Xdotool("key --window " & Xdotool("search --sync --name ""^Connect to Internet""") & " space")
                Xdotool("key --window " & Xdotool("search --sync --name ""^SoldeVik$""") & " Return")
                Assert.True(program.WaitForExit(60000), "SoldeVik did not end")
            Finally
                ' Kills the program if it is still running after a timeout or a failed xdotool
                ' call.
                If Not program.HasExited Then program.Kill()
            End Try
            Return output.Result
        End Using
    End Function

    Private Function Xdotool(ByVal sArguments As String) As String
        Dim info As New ProcessStartInfo("xdotool", sArguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        info.EnvironmentVariables("DISPLAY") = msDisplay
        Using xdo As Process = Process.Start(info)
            Dim sOut = xdo.StandardOutput.ReadToEndAsync()
            If Not xdo.WaitForExit(60000) Then xdo.Kill()
            Assert.Equal(0, xdo.ExitCode)
            ' A search can print several window ids, one per line; only the first is used.
            Return sOut.Result.Split(ControlChars.Lf)(0).Trim()
        End Using
    End Function

    Private Function Rows(ByVal sSQL As String) As String
        Dim sRows As New List(Of String)
        ' Fields of a row are joined with "|" and rows with ";", so an empty table gives an empty
        ' string.
        For Each row As DataRow In frmMain.GetDataTable(sSQL, "T", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & msApp & "pa.pad;").Rows
            sRows.Add(String.Join("|", row.ItemArray))
        Next
        Return String.Join(";", sRows)
    End Function
End Class
