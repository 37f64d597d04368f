' Rebuilds the QuickSearch table from a tree of Metastock data folders. DumpSecurities asks the
' user for a root folder, empties the table, and passes each top-level subfolder to
' FindSecuritiesInPath. FindSecuritiesInPath walks that folder's tree and inserts one row for each
' master record it reads. Both procedures share the module-level status form, so DumpSecurities
' must create it before any scan starts.
Imports System.Data.OleDb
Imports BELRATO

Module QuickSearch

    ''' <summary>
    ''' Status window created by DumpSecurities; FindSecuritiesInPath writes to its label without a
    ''' null check.
    ''' </summary>
    Dim frm As frmPrepareQSStatus
    Public Registration As METALIBLib.MLRegistration

    Public Sub DumpSecurities(sPath As String)
        ' Enumerate symbols in Metastock format and save to database
        Dim con As OleDbConnection = Nothing
        Dim nRet As Integer, sSQL As String
        Dim sExchange As String

        Try
            Registration = New METALIBLib.MLRegistration
        Catch ex As Exception
            MsgBox("This installation has invalid version of Metalib! Aborting data downloading operation.")
            Exit Sub
        End Try
        Registration.SetRegistrationInfo("EXAMPLE LICENSEE", "YOUR_REGISTRATION_KEY")

        Dim fldBrows As FolderBrowserDialog
        fldBrows = New FolderBrowserDialog

        fldBrows.SelectedPath = sPath
        If fldBrows.ShowDialog() = DialogResult.OK Then
            sPath = fldBrows.SelectedPath
            ' The folder the user chose is saved so the dialog opens there next time.
            General.SetKeyValue("DDLPath", sPath)
            General.SetKeyValue("DDLChkPath", sPath & "\Index")
        Else
            fldBrows.Dispose()
            Exit Sub
        End If
        fldBrows.Dispose()

        nRet = OleDBLibrary.OpenConnection(con, gsConStr)
        ' OpenConnection reports success with zero; any other value stops the run before anything
        ' is deleted.
        If nRet <> 0 Then
            MessageBox.Show("Error opening database.")
            Exit Sub
        End If

        LogString("Deleteing QuickSearch entries")
        ' The whole table is cleared before scanning, so if the scan stops partway the table holds
        ' only the rows inserted so far.
        sSQL = "DELETE FROM QuickSearch"
        OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr)

        Cursor.Current = Cursors.WaitCursor

        frm = New frmPrepareQSStatus
        frm.Show()
        Try
            Dim dirs() As String, d As String
            LogString("QS: getting dirs from " & sPath)
            dirs = IO.Directory.GetDirectories(sPath)

            For Each d In dirs
                If d.ToUpper.Contains("NSEOPTIONS") = True Then
                    Continue For
                End If
                ' The exchange name is the first-level folder name below the root. For example,
                ' root "C:\Data\" is trimmed to "C:\Data" (7 characters), so "C:\Data\NSE" gives
                ' Substring(8) = "NSE".
                sExchange = d.Substring(sPath.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar).Length + 1)
                LogString("QS: FindSecuritiesInPath " & sPath & "/" & d)
                FindSecuritiesInPath(con, d, sExchange)
            Next
            MessageBox.Show("Quicksearch database created.")
        Catch ex As Exception
            LogString("DumpSecurities: " & ex.Message)
            MessageBox.Show("Error searching for sub directories: " & ex.Message)
        End Try
        frm.Dispose()
        con.Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub FindSecuritiesInPath(con As OleDbConnection, sPath As String, sExchange As String)
        Dim dirs() As String, dd As String
        Dim sSQL As String
        Dim sName As String
        Dim ret As Integer

        Try
            LogString("QS: FindSecuritiesInPath getting directories")
            ' Recursion is depth-first, so subfolders are inserted before this folder's own
            ' records. The exchange from the top level is passed down unchanged.
            dirs = IO.Directory.GetDirectories(sPath)
            For Each dd In dirs
                If dd.ToUpper.EndsWith("PASAVE") = True Then
                    Continue For
                End If
                LogString("QS: FindSecuritiesInPath recursive " & sPath & "/" & dd)
                FindSecuritiesInPath(con, dd, sExchange)
            Next
        Catch ex As Exception
            ' A failure to list subfolders is only written to debug output, and this folder's own
            ' records are still read.
            Debug.WriteLine("Error: " & ex.Message)
        End Try

        Dim sFile As String = sPath
        Dim rdr As New METALIBLib.MLReader
        ' Only folders that hold Metastock master records are opened.
        If rdr.iMaRecordsAvailableIn(sFile) = True Then
            rdr.OpenDirectory(sFile)
            Try
            frm.lblStatus.Text = "Scanning " & sPath
            frm.lblStatus.Refresh()
            ' DoEvents lets the status label repaint during the long scan.
            Application.DoEvents()

            ' Each ReadMaster call moves to the next master record until none are left.
            While rdr.iMaRecordsLeft > 0
                rdr.ReadMaster()
                Try
                    Dim dmgr As New Easychart.Finance.DataProvider.MSDataManager(sPath)
                    Try
                        Dim DoRead As Boolean = True
                        'Create the insert query
                        sName = General.RemoveUnPrintableChars(rdr.sMaSecName)
                        sSQL = "INSERT INTO QuickSearch (Exchange, StockName, StockCode, FilePath) VALUES (?, ?, ?, ?)"
                        ' OleDb matches "?" placeholders by position, not by name, so the order of
                        ' the parameters below must match the column list.
                        Using cmd As New OleDbCommand(sSQL, con)
                            ' If(x, "") turns Nothing into an empty string so each column gets a
                            ' value.
                            cmd.Parameters.AddWithValue("@Exchange", If(sExchange, ""))
                            cmd.Parameters.AddWithValue("@StockName", If(sName, ""))
                            cmd.Parameters.AddWithValue("@StockCode", If(General.RemoveUnPrintableChars(rdr.sMaSecSymbol), ""))
                            cmd.Parameters.AddWithValue("@FilePath", If(sPath, ""))
                            ret = cmd.ExecuteNonQuery()
                        End Using

                    Catch ex As Exception
                        LogString("FindSecuritiesInPath: " & ex.Message)
                    End Try
                Catch ex As Exception
                    LogString("FindSecuritiesInPath: " & ex.Message)
                    Debug.WriteLine("Error: " & ex.Message)
                End Try
            End While
            Finally
            ' The directory is closed even if a status update or a read throws an exception.
            rdr.CloseDirectory()
            End Try
            rdr = Nothing

        End If
    End Sub

End Module
