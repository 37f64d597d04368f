' The installer's job as a user runs it: FendadexInstaller.exe in its own process (its End and message boxes stay
' there) on an X display of the test's own, clicked through with xdotool. It runs from a copy of out/installer without
' IxneRen.exe, so the job's last step, starting IxneRen, fails and ends the installer instead of starting the program.
Public Class InstallJobTests
    Private Const Timeout As Integer = 60000

    <Fact>
    Public Sub InstallCopiesThePayloadAndWritesTheShortcuts()
        Dim sTemp As String = Path.Combine(Path.GetTempPath(), "FendadexInstaller.Tests." & Guid.NewGuid().ToString("N"))
        Dim sInstaller As String = Path.Combine(sTemp, "installer"), sHome As String = Path.Combine(sTemp, "home")
        FileIO.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "out", "installer"), sInstaller)
        File.Delete(Path.Combine(sInstaller, "Main", "IxneRen.exe"))
        Directory.CreateDirectory(sHome)

        Dim sDisplay As String = Environment.GetEnvironmentVariable("DISPLAY"), display As Process = StartDisplay()
        Dim start As New ProcessStartInfo("mono", "FendadexInstaller.exe") With {.WorkingDirectory = sInstaller, .UseShellExecute = False}
        start.EnvironmentVariables("HOME") = sHome
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        start.EnvironmentVariables.Remove("XDG_CONFIG_HOME")
        start.EnvironmentVariables.Remove("XDG_DATA_HOME")
        Dim nMessages As Integer = 0
        Using installer As Process = Process.Start(start)
            Try
                ' Select, then "Personal" (the home folder, the node under the tree's first), OK, and Install.
                Click(WaitForWindow("Select", installer))
                Dim sDialog As String = WaitForWindow("Browse For Folder", installer)
                Threading.Thread.Sleep(500)
                XDoTool("mousemove --window " & sDialog & " 70 71 click 1")
                XDoTool("key Down")
                Click(WaitForWindow("OK", installer))
                WaitForWindow(sHome, installer)
                Click(WaitForWindow("Install", installer))
                ' Every message box (captioned with the program's name) is answered until the installer ends.
                Dim sBox As String = WaitForWindow("FendadexInstaller", installer)
                Do While sBox <> ""
                    nMessages += 1
                    Click(WaitForWindow("OK", installer))
                    Dim sLast As String = sBox
                    Do
                        sBox = WaitForWindow("FendadexInstaller", installer)
                    Loop While sBox = sLast
                Loop
            Finally
                If Not installer.HasExited Then installer.Kill()
                display.Kill()
                Environment.SetEnvironmentVariable("DISPLAY", sDisplay)
            End Try
        End Using

        ' "Installation complete, TeamViewer is next" and "Installation complete!": an error on the way adds a box.
        Assert.Equal(2, nMessages)
        Dim sFendadex As String = Path.Combine(sHome, "FENDADEX")
        For Each sFolder In {"DataUpdateFiles", "DataUpdateTemp", "Images", "PAUpdate", "Plugins"}
            Assert.True(Directory.Exists(Path.Combine(sFendadex, sFolder)), sFolder)
        Next
        For Each sPart In {"Images", "Plugins", "Main"}
            Dim sFrom As String = Path.Combine(sInstaller, sPart), sTo As String = If(sPart = "Main", sFendadex, Path.Combine(sFendadex, sPart))
            For Each sFile In Directory.GetFiles(sFrom, "*", SearchOption.AllDirectories)
                Assert.True(File.Exists(sTo & sFile.Substring(sFrom.Length)), sFile)
            Next
        Next
        ' The Desktop shortcut, and the Start Menu one, which Mono's empty Start Menu folder sends to the desktop's menu.
        For Each sShortcut In {Path.Combine(sHome, "Desktop", "PROFISON.lnk"), Path.Combine(sHome, ".local", "share", "applications", "PROFISON.lnk")}
            Dim sText As String = File.ReadAllText(sShortcut)
            Assert.Contains("TargetPath=" & sHome & "\FENDADEX\Ixneren.exe", sText)
            Assert.Contains("WorkingDirectory=" & sHome & "\FENDADEX" & vbLf, sText.Replace(vbCr, ""))
        Next
        Directory.Delete(sTemp, True)
    End Sub

    ''' <summary>The id of the visible window named sName, waiting for it; "" once the installer has ended.</summary>
    Private Shared Function WaitForWindow(ByVal sName As String, ByVal installer As Process) As String
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do
            Dim sFound As String = XDoTool("search --onlyvisible --name ""^" & sName & "$""").Trim()
            If sFound <> "" Then Return sFound.Split(ControlChars.Lf)(0)
            If installer.HasExited Then Return ""
            If watch.ElapsedMilliseconds > Timeout Then Throw New TimeoutException("No window " & sName)
            Threading.Thread.Sleep(200)
        Loop
    End Function

    ''' <summary>An X server of the test's own (inherited by the installer and xdotool), so no other test's windows come between.</summary>
    Private Shared Function StartDisplay() As Process
        Dim n As Integer = 200 + Process.GetCurrentProcess().Id Mod 5000
        Dim xvfb As Process = Process.Start(New ProcessStartInfo("Xvfb", ":" & n & " -screen 0 1024x768x24") With {.UseShellExecute = False})
        Do Until File.Exists("/tmp/.X11-unix/X" & n)
            Threading.Thread.Sleep(100)
        Loop
        Environment.SetEnvironmentVariable("DISPLAY", ":" & n)
        Return xvfb
    End Function

    Private Shared Sub Click(ByVal sWindow As String)
        XDoTool("mousemove --window " & sWindow & " 5 5 click 1")
    End Sub

    Private Shared Function XDoTool(ByVal sArguments As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo("xdotool", sArguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim sOutput As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return sOutput
        End Using
    End Function
End Class
