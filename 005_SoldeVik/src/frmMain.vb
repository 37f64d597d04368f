Imports System.Net
Imports System.IO
Imports Ionic.Utils.Zip
Imports System.Data.OleDb

''' <summary>
''' Form for an updater that downloads plugin and application packages, unpacks them over the
''' installed files, applies row changes from a text patch file to the local Jet database, and then
''' starts the main program. Every path through the update button ends the process with End.
''' </summary>
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs a non-query statement and returns 0. On failure it closes any connection it opened
    ''' itself and throws, so a non-zero value is never returned. With a transaction, the statement
    ''' runs on that transaction's connection, which is left open for the caller. Without one, a new
    ''' connection is opened from sConStr for this single call.
    ''' </summary>
    Public Function FireSQL(ByVal sSQL As String, ByRef tr As OleDbTransaction, ByVal sConStr As String) As Integer
        'This function can be used to run SQL non-select queries
        'Errors are not handled in this function (passed on to caller)
        Dim cmd As OleDbCommand
        Dim con As OleDbConnection
        Dim nErr As Integer = 0

        Try
            cmd = New OleDbCommand(sSQL)
            If Not tr Is Nothing Then
                cmd.Connection = tr.Connection
                cmd.Transaction = tr
            Else
                con = New OleDbConnection(sConStr)
                con.Open()
                cmd.Connection = con
            End If

            cmd.ExecuteNonQuery()

            cmd.Dispose()
            ' Only the connection created here is closed; a transaction's connection belongs to
            ' the caller and must stay open until the caller commits or rolls back.
            If tr Is Nothing Then con.Close()
        Catch ex As Exception
            nErr = Err.Number
            ' con is still Nothing when a transaction was supplied, or when the exception came
            ' before the connection was created.
            If tr Is Nothing AndAlso Not con Is Nothing Then con.Close()
            ' The new exception carries the original message and inner exception, not the original
            ' exception object itself.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        Return nErr
    End Function

    ''' <summary>
    ''' Doubles each apostrophe and wraps the result in single quotes, so the text can sit inside
    ''' SQL as a literal. For example, O'Brien becomes 'O''Brien'. An empty input becomes '', which
    ''' both SQL builders below turn into NULL.
    ''' </summary>
    Function EncloseStrInQuotes(ByVal sStr As String) As String
        Dim sRet As String

        'HANDLE SINGLE QUOTES (apostrophe)
        'We replace all single quotes with double single quotes
        sRet = Replace(sStr, "'", "''")

        'Now put sRet in quotes
        sRet = "'" & sRet & "'"
        Return sRet
    End Function

    ''' <summary>
    ''' Grows a parenthesised column list and a matching value list one pair per call. The caller
    ''' starts both as "" and then joins them as "INSERT INTO t " &amp; fields &amp; " VALUES "
    ''' &amp; values. A value of '' or an empty string is stored as NULL.
    ''' </summary>
    Sub BuildSQLForInsert(ByRef sFieldList As String, ByRef sValList As String, ByRef strFldName As String, ByRef strValue As String)

        '======================================================================================================
        '       PURPOSE: Adds to SQL insert statement.
        '     ARGUMENTS:
        '     DATE/TIME: Wed 12/16/1998 (3:40pm) 
        '    CALLED BY: Misc. Modules & Functions
        '       CALLS:
        '======================================================================================================

        If strValue = "''" Or strValue = "" Then strValue = "NULL"

        'localize the field name in brackets if not already
        If Mid(strFldName, 1, 1) = "[" And Mid(strFldName, Len(strFldName), Len(strFldName)) = "]" Then
        ElseIf InStr(1, strFldName, " ") > 0 Then
            ' A name is wrapped only when it contains a space and is not already bracketed. For
            ' example, First Name becomes [First Name], while [Key] and Param1 stay unchanged.
            strFldName = "[" & strFldName & "]"
        End If

        If sFieldList = "" Then
            sFieldList = "(" & strFldName & ")"
        Else
            ' The trailing ")" is cut off and the new name re-closes the list. For example,
            ' "(ScannerFormulaName)" plus Param1 gives "(ScannerFormulaName,Param1)".
            sFieldList = Mid(sFieldList, 1, Len(sFieldList) - 1) & "," & strFldName & ")"
        End If

        If sValList = "" Then
            sValList = "(" & strValue & ")"
        Else
            ' The value list is extended the same way, so the two lists stay in the same order and
            ' have the same number of items.
            sValList = Mid(sValList, 1, Len(sValList) - 1) & "," & strValue & ")"
        End If

    End Sub

    ''' <summary>
    ''' Builds the SET clause of an UPDATE one assignment per call. The first call gives "SET Param1
    ''' = 'a'", and later calls append ", Param2 = 'b'". The caller adds the table name before the
    ''' clause and the WHERE part after it.
    ''' </summary>
    Sub BuildSQLForUpdate(ByRef sFieldList As String, ByRef strFldName As String, ByRef strValue As String)

        '=================================================================
        'ARGUMENTS:
        '=================================================================
        'DATE/TIME: Wed 12/16/1998 (12:44am)
        'CALLED BY: Misc. functions
        'CALLS:
        '=================================================================

        ' ***** BUILD SQL FOR UPDATE STATEMENT
        If strValue = "" Then strValue = "null"

        'localize the field name in brackets if not already
        If Mid(strFldName, 1, 1) = "[" And Mid(strFldName, Len(strFldName), Len(strFldName)) = "]" Then
        ElseIf InStr(1, strFldName, " ") > 0 Then
            strFldName = "[" & strFldName & "]"
        End If
        ' The value is checked again here because quoted empty text ('') from EncloseStrInQuotes
        ' must also become NULL, not only a bare empty string.
        If strValue = "''" Or strValue = "" Then strValue = "NULL"

        If sFieldList = "" Then
            sFieldList = "SET " & strFldName & " = " & strValue
        Else
            sFieldList = sFieldList & ", " & strFldName & " = " & strValue
        End If

    End Sub

    ''' <summary>
    ''' Applies PAUpdate\DBSUpdate.txt line by line. Each non-empty line is split on # into a table
    ''' tag, a key, an operation (I, U or D), and values. Each statement runs on its own connection
    ''' with no transaction, so when a bad line throws, earlier changes are kept and later lines are
    ''' skipped. The function returns False after any error. The patch file is deleted in both
    ''' cases.
    ''' </summary>
    Private Function MakeDBChanges(ByVal sAppPath As String) As Boolean
        Dim bRetVal As Boolean
        Dim sSQL As String
        Dim sLine As String
        Dim sFileName As String
        Dim sr As StreamReader
        Dim arrFields As Object
        Dim con As OleDbConnection
        Dim tblTemp As DataTable
        Dim sSQLToExecute, sValues As String

        bRetVal = True

        sFileName = sAppPath & "PAUpdate\DBSUpdate.txt"
        Try
            sr = New StreamReader(sFileName)
            Do
                sLine = sr.ReadLine
                ' ReadLine returns Nothing at end of file, and the loop leaves here before that
                ' Nothing can reach the tag checks below.
                If sLine Is Nothing Then Exit Do
                If sLine = "" Then GoTo NextLine

                sSQL = ""
                sValues = ""
                If con Is Nothing Then
                    con = New OleDbConnection
                    con.ConnectionString = gsConStr
                    con.Open()
                End If
                ' ScannerParams lines use field 1 as the formula name and fields 3 to 7 as Param1
                ' to Param5. A line with fewer than eight fields throws IndexOutOfRange, which the
                ' Catch below reports as a read failure.
                If sLine.IndexOf("ScannerParams#") <> -1 Then
                    arrFields = sLine.Split(CType("#", Char))
                    If arrFields(2) = "I" Then
                        tblTemp = GetDataTable("SELECT * FROM ScannerParams WHERE ScannerFormulaName = " & EncloseStrInQuotes(arrFields(1)), "T", gsConStr, Nothing, Nothing)
                        ' An insert is skipped when a row with that formula name already exists,
                        ' so applying the same patch file twice adds no duplicates.
                        If tblTemp.Rows.Count <= 0 Then
                            BuildSQLForInsert(sSQL, sValues, "ScannerFormulaName", EncloseStrInQuotes(arrFields(1)))
                            BuildSQLForInsert(sSQL, sValues, "Param1", EncloseStrInQuotes(arrFields(3)))
                            BuildSQLForInsert(sSQL, sValues, "Param2", EncloseStrInQuotes(arrFields(4)))
                            BuildSQLForInsert(sSQL, sValues, "Param3", EncloseStrInQuotes(arrFields(5)))
                            BuildSQLForInsert(sSQL, sValues, "Param4", EncloseStrInQuotes(arrFields(6)))
                            BuildSQLForInsert(sSQL, sValues, "Param5", EncloseStrInQuotes(arrFields(7)))

                            sSQLToExecute = "INSERT INTO ScannerParams " & sSQL & " VALUES " & sValues
                            Me.FireSQL(sSQLToExecute, CType(Nothing, OleDbTransaction), gsConStr)
                        End If
                    ElseIf arrFields(2) = "U" Then
                        BuildSQLForUpdate(sSQL, "Param1", EncloseStrInQuotes(arrFields(3)))
                        BuildSQLForUpdate(sSQL, "Param2", EncloseStrInQuotes(arrFields(4)))
                        BuildSQLForUpdate(sSQL, "Param3", EncloseStrInQuotes(arrFields(5)))
                        BuildSQLForUpdate(sSQL, "Param4", EncloseStrInQuotes(arrFields(6)))
                        BuildSQLForUpdate(sSQL, "Param5", EncloseStrInQuotes(arrFields(7)))

                        sSQLToExecute = "UPDATE ScannerParams " & sSQL & " WHERE ScannerFormulaName = " & EncloseStrInQuotes(arrFields(1))
                        Me.FireSQL(sSQLToExecute, CType(Nothing, OleDbTransaction), gsConStr)
                    End If
                ElseIf sLine.IndexOf("Scanner#") <> -1 Then
                    ' Scanner lines are laid out differently from ScannerParams lines: field 1 is
                    ' the scanner name and field 3 is the formula name that identifies the row.
                    arrFields = sLine.Split(CType("#", Char))
                    If arrFields(2) = "I" Then
                        tblTemp = GetDataTable("SELECT * FROM Scanner WHERE ScannerFormulaName = " & EncloseStrInQuotes(arrFields(3)), "T", gsConStr, Nothing, Nothing)
                        If tblTemp.Rows.Count <= 0 Then
                            BuildSQLForInsert(sSQL, sValues, "ScannerFormulaName", EncloseStrInQuotes(arrFields(3)))
                            BuildSQLForInsert(sSQL, sValues, "ScannerName", EncloseStrInQuotes(arrFields(1)))

                            sSQLToExecute = "INSERT INTO Scanner " & sSQL & " VALUES " & sValues
                            Me.FireSQL(sSQLToExecute, CType(Nothing, OleDbTransaction), gsConStr)
                        End If
                    ElseIf arrFields(2) = "U" Then
                        BuildSQLForUpdate(sSQL, "ScannerName", EncloseStrInQuotes(arrFields(1)))

                        sSQLToExecute = "UPDATE Scanner " & sSQL & " WHERE ScannerFormulaName = " & EncloseStrInQuotes(arrFields(3))
                        Me.FireSQL(sSQLToExecute, CType(Nothing, OleDbTransaction), gsConStr)
                    ElseIf arrFields(2) = "D" Then
                        sSQLToExecute = "DELETE FROM Scanner WHERE ScannerFormulaName = " & EncloseStrInQuotes(arrFields(3))
                        Me.FireSQL(sSQLToExecute, CType(Nothing, OleDbTransaction), gsConStr)
                    End If
                ElseIf sLine.IndexOf("KeyValue#") <> -1 Then
                    ' For KeyValue lines, field 1 is the key and field 3 the value. For example,
                    ' KeyValue#WhatsNewSeen#U#1 runs UPDATE KeyValue SET KeyValue = '1' WHERE Key
                    ' = 'WhatsNewSeen'.
                    arrFields = sLine.Split(CType("#", Char))
                    If arrFields(2) = "I" Then
                        tblTemp = GetDataTable("SELECT * FROM KeyValue WHERE [Key] = " & EncloseStrInQuotes(arrFields(1)), "T", gsConStr, Nothing, Nothing)
                        If tblTemp.Rows.Count <= 0 Then
                            BuildSQLForInsert(sSQL, sValues, "[Key]", EncloseStrInQuotes(arrFields(1)))
                            BuildSQLForInsert(sSQL, sValues, "[KeyValue]", EncloseStrInQuotes(arrFields(3)))

                            sSQLToExecute = "INSERT INTO KeyValue " & sSQL & " VALUES " & sValues
                            Me.FireSQL(sSQLToExecute, CType(Nothing, OleDbTransaction), gsConStr)
                        End If
                    ElseIf arrFields(2) = "U" Then
                        BuildSQLForUpdate(sSQL, "KeyValue", EncloseStrInQuotes(arrFields(3)))

                        sSQLToExecute = "UPDATE KeyValue " & sSQL & " WHERE Key = " & EncloseStrInQuotes(arrFields(1))
                        Me.FireSQL(sSQLToExecute, CType(Nothing, OleDbTransaction), gsConStr)
                    ElseIf arrFields(2) = "D" Then
                        sSQLToExecute = "DELETE FROM KeyValue WHERE Key = " & EncloseStrInQuotes(arrFields(1))
                        Me.FireSQL(sSQLToExecute, CType(Nothing, OleDbTransaction), gsConStr)
                    End If
                End If
NextLine:
            Loop Until sLine Is Nothing
            sr.Close()
        Catch ex As Exception
            ' This message appears for any failure inside the loop, including SQL errors and short
            ' lines, not only when the file cannot be opened.
            MsgBox("The file " & sFileName & " could not be read:" & ex.Message)
            If Not sr Is Nothing Then sr.Close()
            bRetVal = False
        End Try

        If Not con Is Nothing Then con.Close()
        ' The file is deleted whether or not it was applied, so a failed patch is not retried on
        ' the next run unless it is downloaded again.
        File.Delete(sFileName)
        MakeDBChanges = bRetVal
    End Function

    ''' <summary>
    ''' Moves one file from PAUpdate into Plugins. Any failure shows a message and ends the whole
    ''' process, so whenever this function returns, it returns True.
    ''' </summary>
    Private Function PeformFileUpdate(ByVal sAppPath As String, ByVal sFilename As String) As Boolean
        Dim sFrom As String
        Dim sTo As String
        Dim bResult As Boolean = True

        Try
            sFrom = sAppPath & "PAUpdate\" & sFilename
            sTo = sAppPath & "Plugins\" & sFilename

            ' The existing target is deleted first because File.Copy without the overwrite flag
            ' throws when the destination already exists.
            If File.Exists(sTo) = True Then
                File.Delete(sTo)
            End If

            File.Copy(sFrom, sTo)

            If (File.Exists(sTo) = False) Then
                MsgBox("Updation of file: " & sFilename & " failed. Contact software provider and provide them with this message.", )
                End
            End If

            ' The source is removed only after the copy has been confirmed, so a failed copy
            ' leaves the downloaded file in place.
            If File.Exists(sFrom) = True Then
                File.Delete(sFrom)
            End If
        Catch ex As Exception
            Dim sMsg As String
            sMsg = "Updation of file: " & sFilename & " failed. Contact software provider and provide them with this message." & vbCrLf & ex.Message
            If Not ex.InnerException Is Nothing Then
                sMsg = sMsg & vbCrLf
                sMsg = sMsg & ex.InnerException.Message
            End If
            MsgBox(sMsg)
            End
        End Try

        Return bResult
    End Function

    ''' <summary>
    ''' Same replace-then-copy sequence as PeformFileUpdate, but the target is the application
    ''' folder itself. The error text includes every nested exception message.
    ''' </summary>
    Private Function PeformEXEUpdate(ByVal sAppPath As String, ByVal sFilename As String) As Boolean
        Dim sFrom As String
        Dim sTo As String
        Dim bResult As Boolean = True

        Try
            sFrom = sAppPath & "PAUpdate\" & sFilename
            sTo = sAppPath & sFilename

            If File.Exists(sTo) = True Then
                File.Delete(sTo)
            End If

            File.Copy(sFrom, sTo)

            If (File.Exists(sTo) = False) Then
                MsgBox("Updation of file: " & sFilename & " failed. Contact software provider and provide them with this message.", )
                End
            End If

            If File.Exists(sFrom) = True Then
                File.Delete(sFrom)
            End If
        Catch ex As Exception
            Dim sMsg As String
            sMsg = "Updation of file: " & sFilename & " failed. Contact software provider and provide them with this message." & vbCrLf & CreateExMessage(ex)
            MsgBox(sMsg)
            End
        End Try

        Return bResult
    End Function

    ''' <summary>
    ''' Walks the InnerException chain recursively and puts each message on its own line. For
    ''' example, an outer "A" with inner "B" gives "A" &amp; vbCrLf &amp; "B" &amp; vbCrLf.
    ''' </summary>
    Private Function CreateExMessage(ByVal ex As Exception) As String
        Dim sMsg As String

        sMsg = ex.Message & vbCrLf
        If Not ex.InnerException Is Nothing Then
            sMsg = sMsg & CreateExMessage(ex.InnerException)
        End If

        Return sMsg
    End Function

    ''' <summary>
    ''' Downloads one file from the update server into PAUpdate under the startup folder and returns
    ''' a code. 0 means success, 1 means no error but the file is absent, 5 means the error number
    ''' was 5, and 2 covers any other error. The click handler treats 5 as "skip this package" and
    ''' any code other than 0 or 5 as fatal.
    ''' </summary>
    Private Function DownloadFile(ByVal sFilename As String, ByVal sLabelText As String) As Integer
        Dim sURL As String
        Dim sFromIP As String
        Dim wc As WebClient
        Dim nRet As Integer

        Label1.Text = "Downloading: " & sLabelText
        Label1.Refresh()

        nRet = 0
        Try
            sFromIP = "http://updates.example/paupdate/"
            sURL = Nothing

            wc = New WebClient

            ' The current tick count is appended as a query value so each request URL differs,
            ' keeping the server's answer from being served out of a cache.
            sURL = sFromIP & sFilename & "?t=" & DateTime.Now.Ticks.ToString
            wc.DownloadFile(sURL, Application.StartupPath & "\PAUpdate\" & sFilename)
            If File.Exists(Application.StartupPath & "\PAUpdate\" & sFilename) = False Then
                nRet = 1
            End If
        Catch ex As Exception
            If Err.Number = 5 Then
                nRet = 5
            Else
                nRet = 2
            End If
        End Try

        Return nRet
    End Function

    ''' <summary>
    ''' Writes one line per subdirectory of sDir with its direct file count in parentheses, for
    ''' example C:\App\Plugins(3). The text is passed as the format argument of WriteLine together
    ''' with "123". Errors are written into the same stream rather than thrown.
    ''' </summary>
    Private Sub DirectoriesInFolder(ByRef sw As StreamWriter, ByVal sDir As String)
        Dim sDirInfo As String
        Try
            For Each sDirInfo In My.Computer.FileSystem.GetDirectories(sDir)
                sDirInfo = sDirInfo & "(" & My.Computer.FileSystem.GetFiles(sDirInfo).Count.ToString & ")"
                sw.WriteLine(sDirInfo, "123")
            Next
        Catch ex As Exception
            sw.WriteLine(ex.Message, "123")
        End Try
    End Sub

    Private Sub FilesInFolder(ByRef sw As StreamWriter, ByVal sDir As String)
        Dim sFilename As String
        Dim fi As FileInfo
        Try
            For Each sFilename In My.Computer.FileSystem.GetFiles(sDir)
                fi = New FileInfo(sFilename)
                ' The size is bytes divided by 1024 as a Double, so 2048 bytes prints as 2 and
                ' 1536 as 1.5. The date uses day.month.year order.
                sw.WriteLine(sFilename & " " & (fi.Length / 1024).ToString & " | " & Format(fi.LastWriteTime, "dd.MM.yyyy"), "123")
                fi = Nothing
            Next
        Catch ex As Exception
            sw.WriteLine(ex.Message, "123")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole update in a fixed order: plugins.zip, then pa.zip, then the database patch
    ''' file. nOverallRet counts the steps that succeeded. After the patch is applied it is always
    ''' at least 1, so the "Software updated" branch is the one taken. Every path ends the process,
    ''' after starting the main program on success.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim sAppPath As String
        Dim nRet As Integer
        Dim nOverallRet As Integer = 0

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Get app path
        sAppPath = Application.StartupPath
        ' The later paths are built by plain concatenation, so a trailing backslash is needed. For
        ' example, C:\App becomes C:\App\.
        If sAppPath.Substring(sAppPath.Length - 1, 1) <> "\" Then
            sAppPath = sAppPath & "\"
        End If

        'Create connection string for new updates
        gsConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sAppPath & "pa.pad;Jet OLEDB:Database Password=<database-password>;"

        Try
            'File download

            nRet = DownloadFile("plugins.zip", "Plugins...")

            If nRet = 0 Then
                Dim sFn As ZipFile = ZipFile.Read(CType(sAppPath & "PAUpdate\plugins.zip", String))
                Dim e1 As ZipEntry
                For Each e1 In sFn
                    ' Any existing copy is deleted before extracting, so each entry in the archive
                    ' replaces the installed file of the same name.
                    If File.Exists(sAppPath & "Plugins\" & e1.FileName) = True Then
                        File.Delete(sAppPath & "Plugins\" & e1.FileName)
                    End If
                    e1.Extract(sAppPath & "Plugins")
                Next

                e1 = Nothing
                sFn = Nothing

                nOverallRet += 1

            ElseIf nRet <> 5 Then
                MsgBox("Could not download updates from the server!")
                End
            End If

            nRet = DownloadFile("pa.zip", "Application Components...")

            If nRet = 0 Then
                Dim sFn As ZipFile = ZipFile.Read(CType(sAppPath & "PAUpdate\pa.zip", String))
                Dim e1 As ZipEntry
                For Each e1 In sFn
                    If File.Exists(sAppPath & e1.FileName) = True Then
                        File.Delete(sAppPath & e1.FileName)
                    End If
                    e1.Extract(sAppPath)
                Next
                e1 = Nothing
                sFn = Nothing

                nOverallRet += 1

            ElseIf nRet <> 5 Then
                MsgBox("Could not download updates from the server!")
                End
            End If

        Catch ex As Exception
            MsgBox("Updation not succesful! Error: " & ex.Message)
            ' The wait cursor is reset by hand on each exit path because End terminates the
            ' process without returning to the form.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            End
        End Try

        nRet = DownloadFile("DBSUpdate.txt", "Patch Modules")

        ' The patch counts as applied only when it downloaded, exists, and MakeDBChanges returned
        ' True. If MakeDBChanges returns False, control falls through to the failure message at
        ' the end.
        If nRet = 0 Then
            If File.Exists(sAppPath & "PAUpdate\DBSUpdate.txt") Then
                If MakeDBChanges(sAppPath) = True Then
                    nOverallRet += 1
                    If nOverallRet <> 0 Then
                        Me.UpdateWhatsNewFlag()
                        MsgBox("Software updated! Press OK to start the program.")
                    Else
                        MsgBox("No new updates! Press OK to start the program.")
                    End If
                    ' The main executable is started from the startup folder, and then the updater
                    ' ends itself.
                    Shell(IO.Path.Combine(Application.StartupPath, "IxneRen.exe"), AppWinStyle.NormalFocus)
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    End
                End If
            End If
        ElseIf nRet = 5 Then
            If nOverallRet <> 0 Then
                Me.UpdateWhatsNewFlag()
                MsgBox("Software updated! Press OK to start the program.")
            Else
                MsgBox("No new updates! Press OK to start the program.")
            End If

            Shell(IO.Path.Combine(Application.StartupPath, "IxneRen.exe"), AppWinStyle.NormalFocus)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            End
        Else
            MsgBox("Could not download updates from the server!")
            End
        End If

        MsgBox("Software updation not succesful!")

        System.Windows.Forms.Cursor.Current = Cursors.Default

        End
    End Sub

    ''' <summary>
    ''' Stores "0" under the WhatsNewSeen key in the KeyValue table.
    ''' </summary>
    Private Sub UpdateWhatsNewFlag()
        Me.SetKeyValue("WhatsNewSeen", "0")
    End Sub

    ''' <summary>
    ''' Updates the key's row when one exists and inserts a new row otherwise. Each of the two
    ''' statements runs on its own connection, through GetDataTable and FireSQL.
    ''' </summary>
    Sub SetKeyValue(ByVal sKey As String, ByVal sValue As String)
        Dim sSQL As String
        Dim dt As DataTable

        dt = GetDataTable("SELECT KeyValue FROM KeyValue WHERE Key = " & Me.EncloseStrInQuotes(sKey), "KV", gsConStr)
        If dt.Rows.Count <> 0 Then
            sSQL = "UPDATE KeyValue SET KeyValue = " & Me.EncloseStrInQuotes(sValue) & " WHERE Key = " & Me.EncloseStrInQuotes(sKey)
            Me.FireSQL(sSQL, Nothing, gsConStr)
        Else
            sSQL = "INSERT INTO [KeyValue] ([Key], [KeyValue]) VALUES (" & Me.EncloseStrInQuotes(sKey) & "," & Me.EncloseStrInQuotes(sValue) & ")"
            Me.FireSQL(sSQL, Nothing, gsConStr)
        End If
    End Sub

    ''' <summary>
    ''' Returns "" for a database NULL, and otherwise the column converted to String.
    ''' </summary>
    Public Shared Function GetColumnValue(ByRef drow As DataRow, ByVal sCol As String) As String
        Dim sRetVal As String

        If drow(sCol) Is DBNull.Value Then sRetVal = "" Else sRetVal = CStr(drow(sCol))

        Return sRetVal
    End Function

    ''' <summary>
    ''' Reads only the first matching row. It returns sDefVal when no row exists, and also when the
    ''' query fails, in which case an error message box is shown first.
    ''' </summary>
    Function GetKeyValue(ByVal sKey As String, Optional ByVal sDefVal As String = "") As String
        Dim sValue As String
        Dim dt As DataTable
        Dim drow As DataRow

        Try
            dt = GetDataTable("SELECT KeyValue FROM KeyValue WHERE Key = " & Me.EncloseStrInQuotes(sKey), "KV", gsConStr)
            If dt.Rows.Count = 0 Then
                Return sDefVal
            End If

            drow = dt.Rows(0)
            sValue = GetColumnValue(drow, "KeyValue")
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            sValue = sDefVal
        End Try

        Return sValue
    End Function

    ''' <summary>
    ''' Runs a query into a detached copy of the result table. When con is Nothing a new connection
    ''' is created, and because con is ByRef the caller's variable receives it. The connection is
    ''' closed afterwards even when the caller supplied it. nErr is only ever set just before an
    ''' exception is thrown.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal sSQL As String, ByVal sTable As String, ByVal sConStr As String, Optional ByRef con As OleDbConnection = Nothing, Optional ByRef nErr As Integer = 0) As DataTable
        Dim dscustomer As New DataSet
        Dim dadcustomer As OleDbDataAdapter
        Dim newDT As DataTable

        nErr = 0
        Try
            If con Is Nothing Then
                con = New OleDbConnection(sConStr)
                con.Open()
            End If
            dadcustomer = New OleDbDataAdapter(sSQL, con)
            dadcustomer.Fill(dscustomer, sTable)
            ' Copy gives a table that is independent of the local DataSet, so the table survives
            ' after the adapter and DataSet go out of scope.
            newDT = dscustomer.Tables(sTable).Copy

            con.Close()
            dadcustomer.Dispose()

            GetDataTable = newDT
        Catch ex As Exception
            nErr = Err.Number
            If Not con Is Nothing Then con.Close()
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Ends the updater immediately without downloading or changing anything.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub

End Class
