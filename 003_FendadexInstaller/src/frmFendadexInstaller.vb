' A Windows Forms installer in which the user picks a target folder and the install button builds
' a FENDADEX folder tree under it. It then copies the Images, Plugins and Main folders found
' beside the installer's own executable, places desktop and Start Menu shortcuts, and silently
' registers MetaLib.dll. After that it runs TeamViewerQS.exe and waits for it, then launches the
' installed program and ends. The chosen folder passes between handlers only as
' lblInstallationPath's text. A failure creating a folder ends the program, while a failure while
' copying or registering is reported and the later steps still run.
Imports System.IO

Public Class frmFendadexInstaller
    ''' <summary>
    ''' Builds a .lnk file at Shortcut_Path\Shortcut_Name.lnk through the late-bound WScript.Shell
    ''' COM object, and always returns True, so any failure arrives as an exception from the COM
    ''' calls rather than as a return value.
    ''' </summary>
    Public Function Create_Shortcut(ByVal Target_Path As String, _
  ByVal Shortcut_Path As String, _
  ByVal Shortcut_Name As String, _
  ByVal Working_Directory As String, _
  ByVal Arguments As String, _
  ByVal Window_Style As Integer, _
  ByVal Icon_Num As Integer)
        ' Declared without a type, so shell is Object and the member calls below are resolved at
        ' run time.
        Dim shell
        shell = CreateObject("WScript.Shell")
        Dim MyShortcut
        MyShortcut = shell.CreateShortcut(Shortcut_Path & "\" & Shortcut_Name & ".lnk")
        MyShortcut.TargetPath = Target_Path
        MyShortcut.WorkingDirectory = Working_Directory
        MyShortcut.Arguments = Arguments
        MyShortcut.WindowStyle = Window_Style
        ' "file,index" selects an icon inside the executable, e.g. "...\Ixneren.exe,0" for the
        ' first.
        MyShortcut.IconLocation = Target_Path & "," & Icon_Num
        MyShortcut.Save()
        Return True
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only an OK result replaces the label, so cancelling the dialog keeps any earlier choice.
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblInstallationPath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        End
    End Sub

    Private Sub cmdInstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInstall.Click
        ' This literal is the label's "nothing chosen" value, so any other text is taken as a
        ' folder path.
        If lblInstallationPath.Text = "<Select a path>" Then
            MsgBox("Select the path where Fendadex should be installed")
            Exit Sub
        End If

        Dim webAppPath As String = lblInstallationPath.Text
        ' A drive root such as "C:\" already ends with a backslash. Appending only when it is
        ' missing avoids "C:\\FENDADEX".
        If Not webAppPath.EndsWith("\") Then
            webAppPath = webAppPath & "\"
        End If

        lblStatus.Text = "Creating main application path..."
        lblStatus.Refresh()
        Dim path As String = webAppPath & "FENDADEX"
        ' Each folder is created only if missing, so installing over an existing tree goes on,
        ' while a creation error ends the process and leaves any folders already made.
        If My.Computer.FileSystem.DirectoryExists(path) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(path)
            Catch ex As Exception
                MsgBox("Error: " & ex.Message)
                End
            End Try
        End If
        lblStatus.Text = "Creating data update file path..."
        lblStatus.Refresh()
        path = webAppPath & "FENDADEX\DataUpdateFiles"
        If My.Computer.FileSystem.DirectoryExists(path) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(path)
            Catch ex As Exception
                MsgBox("Error: " & ex.Message)
                End
            End Try
        End If
        lblStatus.Text = "Creating data update temp path..."
        lblStatus.Refresh()
        path = webAppPath & "FENDADEX\DataUpdateTemp"
        If My.Computer.FileSystem.DirectoryExists(path) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(path)
            Catch ex As Exception
                MsgBox("Error: " & ex.Message)
                End
            End Try
        End If

        lblStatus.Text = "Creating images path..."
        lblStatus.Refresh()
        path = webAppPath & "FENDADEX\Images"
        If My.Computer.FileSystem.DirectoryExists(path) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(path)
            Catch ex As Exception
                MsgBox("Error: " & ex.Message)
                End
            End Try
        End If

        lblStatus.Text = "Creating paupdate path..."
        lblStatus.Refresh()
        path = webAppPath & "FENDADEX\PAUpdate"
        If My.Computer.FileSystem.DirectoryExists(path) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(path)
            Catch ex As Exception
                MsgBox("Error: " & ex.Message)
                End
            End Try
        End If

        lblStatus.Text = "Creating plugins path..."
        lblStatus.Refresh()
        path = webAppPath & "FENDADEX\Plugins"
        If My.Computer.FileSystem.DirectoryExists(path) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(path)
            Catch ex As Exception
                MsgBox("Error: " & ex.Message)
                End
            End Try
        End If

        ' StartupPath is the folder holding this installer, and the same backslash guard as the
        ' target lets "Images", "Plugins" and "Main" be appended directly.
        Dim sourcePath As String = Application.StartupPath
        If sourcePath.EndsWith("\") = False Then
            sourcePath = sourcePath & "\"
        End If

        Dim retVal As Integer
        ' One Try covers copying, shortcuts and registration, so the first exception skips the
        ' rest of them, yet the TeamViewer and launch steps below still run.
        Try
            'Copy the files
            lblStatus.Text = "Installing images..."
            lblStatus.Refresh()
            path = webAppPath & "FENDADEX\Images"
            Dim imagePath = sourcePath & "Images"
            ' With overwrite True, files of the same name are replaced, while files already in the
            ' target that the source lacks stay.
            My.Computer.FileSystem.CopyDirectory(imagePath, path, True)

            lblStatus.Text = "Installing Plugins..."
            lblStatus.Refresh()
            path = webAppPath & "FENDADEX\Plugins"
            Dim pluginPath = sourcePath & "Plugins"
            My.Computer.FileSystem.CopyDirectory(pluginPath, path, True)

            lblStatus.Text = "Installing main application..."
            lblStatus.Refresh()
            path = webAppPath & "FENDADEX"
            Dim mainPath = sourcePath & "Main"
            ' Main is copied into the FENDADEX root itself, next to the subfolders created above.
            My.Computer.FileSystem.CopyDirectory(mainPath, path, True)

            lblStatus.Text = "Creating desktop shortcut..."
            lblStatus.Refresh()
            ' Both shortcuts share target, name, working folder and icon, and differ only in the
            ' folder they are placed in.
            Create_Shortcut( _
                webAppPath & "FENDADEX\Ixneren.exe", _
                Environment.GetFolderPath(Environment.SpecialFolder.Desktop), _
                "PROFISON", _
                webAppPath & "FENDADEX", _
                "", _
                0, _
                0 _
                )

            Create_Shortcut( _
               webAppPath & "FENDADEX\Ixneren.exe", _
               Environment.GetFolderPath(Environment.SpecialFolder.StartMenu), _
               "PROFISON", _
               webAppPath & "FENDADEX", _
               "", _
               0, _
               0 _
               )

            lblStatus.Text = "Registering metalib..."
            lblStatus.Refresh()
            ' The DLL path is quoted so a target folder with spaces stays one argument, and /s
            ' suppresses regsvr32's own message boxes.
            path = "regsvr32 /s """ & webAppPath & "FENDADEX\MetaLib.dll"""
            ' With Wait True and no timeout, Shell blocks until regsvr32 exits, and retVal is not
            ' examined afterwards.
            retVal = Shell(path, AppWinStyle.Hide, True)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try

        MsgBox("Fendadex Installation complete. Installer will now start teamviewer. After this is complete, switch back to fendadex installer window to continue")


        path = """" & webAppPath & "FENDADEX\TeamViewerQS.exe"""
        ' This call blocks until TeamViewerQS exits, which is why the message above asks the user
        ' to switch back afterwards.
        retVal = Shell(path, AppWinStyle.NormalFocus, True)

        MsgBox("Installation complete!")

        ' Trimming the trailing backslash before Path.Combine gives "C:\FENDADEX\IxneRen.exe" for
        ' a target of "C:\", and Wait False lets End close the installer while the program keeps
        ' running.
        path = """" & IO.Path.Combine(webAppPath.TrimEnd("\"c), "FENDADEX", "IxneRen.exe") & """"
        retVal = Shell(path, AppWinStyle.NormalFocus, False)

        End
    End Sub
End Class
