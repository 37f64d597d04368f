Imports METALIBLib
Imports BELRATO
Imports System.IO
Imports System.Threading

''' <summary>
''' Form that carries out one data update run. ProcessCmdLine reads the command line and downloads
''' the daily archives. It unpacks them into DataUpdateTemp and passes each text file through the
''' shared METALIBLib reader and writer into the price folders under gsFendadexDataPath. Progress
''' goes to the report, to lstErrors and to the status labels.
''' </summary>
Public Class frmMain

    Private nImage As Integer = 0

    ''' <summary>
    ''' Values 0, 1 and 2 are also compared by integer value against enmActExchange values in
    ''' GetStockFilename. The order of members in both enums therefore decides which folder that
    ''' method searches, so do not reorder either enum without checking it.
    ''' </summary>
    Public Enum enmExchange
        eeCAPITALMKT
        eeCOMMIDITIES
        eeAll
    End Enum

    ''' <summary>
    ''' Near, Mid and Far select the NearMonth, MidMonth and FarMonth subfolders of NSEFutures.
    ''' eflNone is passed for every exchange that has no futures slot.
    ''' </summary>
    Public Enum enmFutureLocation
        eflNear
        eflMid
        eflFar
        eflNone
    End Enum

    ''' <summary>
    ''' Concrete exchange of one data file or correction block; each value routes data to a folder
    ''' of matching name under gsFendadexDataPath, with futures and options going to NSEFutures and
    ''' NSEOptions. Its integer order is relied on by GetStockFilename.
    ''' </summary>
    Public Enum enmActExchange
        eaeBSE
        eaeNSE
        eaeNSEFutures
        eaeNSEOptions
        eaeIndex
        eaeMCX
        eaeNCDEX
        eaeDFM
        eaeNSEForex
    End Enum

    ''' <summary>
    ''' Highest group file index read by ProcessGroupFile; its loop is inclusive, so group0.txt
    ''' through group80.txt, 81 files in all, are looked for.
    ''' </summary>
    Public Const MAX_GRP As Integer = 80

    ''' <summary>
    ''' Inclusive date range from the F and T arguments. Every per-day loop walks it one day at a
    ''' time, so a from date later than the to date makes each loop run zero times.
    ''' </summary>
    Dim mdtFromDate As DateTime
    Dim mdtToDate As DateTime
    ''' <summary>
    ''' Filled by Val on the text after E, so a non-numeric value gives 0, which is eeCAPITALMKT.
    ''' </summary>
    Dim mExchange As enmExchange
    ''' <summary>
    ''' Polled after Application.DoEvents between steps and between days. Once True, the remaining
    ''' steps are skipped, but a file that is already being read is finished first, since the row
    ''' readers do not check it.
    ''' </summary>
    Dim mbStop As Boolean = False
    ''' <summary>
    ''' Keyed by commodity symbol, holds one ComCount per symbol for GetDirNumber. It is cleared
    ''' before each day of MCX, NCDEX and NSE Forex data, so contract folder numbering restarts at
    ''' 01 every day.
    ''' </summary>
    Dim mcolTickers As New Collection
    Dim t As Thread

    ''' <summary>
    ''' Created at the start of ProcessCmdLine and set to Nothing again before most of its exits.
    ''' Every METALIBLib helper below uses these two shared instances, so they only work during that
    ''' method. Each open must be closed before the same object is used on another folder or
    ''' security.
    ''' </summary>
    Dim writer As METALIBLib.MLWriter
    Dim reader As METALIBLib.MLReader

    ''' <summary>
    ''' Looks up one row of the KeyValue table by exact key and returns its KeyValue column. If
    ''' there is no row, or if the query throws after showing the error in a message box, it returns
    ''' sDefVal, so callers cannot tell a missing key from a failed query.
    ''' </summary>
    Public Function GetKeyValue( _
                        ByVal sKey As String, _
                        Optional ByVal sDefVal As String = "") As String
        Dim dt As DataTable
        Try
            dt = OleDBLibrary.GetDataTable( _
                    "SELECT KeyValue FROM KeyValue WHERE Key = " & DataLibrary.EncloseStrInQuotes(sKey), _
                    "KV", _
                    gsConStr)
            If dt.Rows.Count = 0 Then
                Return (sDefVal)
            End If
            ' When several rows share the key, only the first row returned is used.
            Return (DataLibrary.GetColumnValue(dt.Rows(0), "KeyValue"))
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            Return (sDefVal)
        End Try
    End Function

    ''' <summary>
    ''' Writes one line per immediate subfolder of sDir, formed as the path followed by its file
    ''' count in parentheses, for example Data\BSE(12). Each line is passed through Main.XorString
    ''' with key "123" before it is written.
    ''' </summary>
    Private Sub DirectoriesInFolder(ByRef sw As StreamWriter, ByVal sDir As String)
        Try
            For Each dir As String In My.Computer.FileSystem.GetDirectories(sDir)
                dir = dir & "(" & My.Computer.FileSystem.GetFiles(dir).Count.ToString() & ")"
                sw.WriteLine(Main.XorString(dir, "123"))
            Next
        Catch ex As Exception
            sw.WriteLine(Main.XorString(ex.Message, "123"))
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line per file in sDir: full path, size in KB, a bar, and the last write date as
    ''' dd.MM.yyyy, each line passed through XorString. The size is a floating division, so 1536
    ''' bytes prints as 1.5 and 2048 as 2.
    ''' </summary>
    Private Sub FilesInFolder(ByRef sw As StreamWriter, ByVal sDir As String)
        Try
            Dim fi As System.IO.FileInfo
            For Each files As String In My.Computer.FileSystem.GetFiles(sDir)
                fi = New FileInfo(files)
                sw.WriteLine(Main.XorString(files & " " & (fi.Length / 1024).ToString() & " | " & Format(fi.LastWriteTime, "dd.MM.yyyy"), "123"))
                fi = Nothing
            Next
        Catch ex As Exception
            sw.WriteLine(Main.XorString(ex.Message, "123"))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the file description and file version read from the executable's version resource,
    ''' separated by a carriage return. If sEXE does not exist, GetVersionInfo throws and the
    ''' exception reaches the caller.
    ''' </summary>
    Public Function GetFendadexVersion(ByVal sEXE As String) As String
        Dim sRes As String = ""
        Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(sEXE)
        sRes = "File: " & fvi.FileDescription & vbCr & "Version number: " & fvi.FileVersion
        Return (sRes)
    End Function

    ''' <summary>
    ''' Maps Environment.OSVersion to a display name, first by platform and then by major and minor
    ''' version. For NT the switch runs on Major minus 3, so Major 5 with Minor 1 gives index 2 and
    ''' WinXP, and Major 6 gives Vista/Win2008Server.
    ''' </summary>
    Public Function GetOSVersion() As String
        Dim sRes As String = ""
        Select Case System.Environment.OSVersion.Platform
            Case PlatformID.Win32S
                sRes = "Win 3.1"
            Case PlatformID.Win32Windows
                Select Case System.Environment.OSVersion.Version.Minor
                    Case 0
                        sRes = "Win95"
                    Case 10
                        sRes = "Win98"
                    Case 90
                        sRes = "WinME"
                    Case Else
                        sRes = "Unknown"
                End Select
            Case PlatformID.Win32NT
                ' An NT Major of 7 or more lands in Case Else as Unknown. A Major of 5 with a
                ' Minor other than 0, 1 or 2 matches no inner case and returns the empty string.
                Select Case System.Environment.OSVersion.Version.Major - 3
                    Case 0
                        sRes = "NT 3.51"
                    Case 1
                        sRes = "NT 4.0"
                    Case 2
                        Select Case System.Environment.OSVersion.Version.Minor
                            Case 0
                                sRes = "Win2000"
                            Case 1
                                sRes = "WinXP"
                            Case 2
                                sRes = "Win2003"
                        End Select
                    Case 3
                        sRes = "Vista/Win2008Server"
                    Case Else
                        sRes = "Unknown"
                End Select
            Case PlatformID.WinCE
                sRes = "Win CE"
        End Select
        Return (sRes)
    End Function

    ''' <summary>
    ''' Drives the whole run. Each argument is read by its first letter: F and T give the date
    ''' range, E the exchange, P the INI file that names the data path, and X switches to stock
    ''' group mode. Without X, exactly four counted arguments are needed; the daily UPD archives are
    ''' then downloaded, unzipped and applied in a fixed order of pre corrections, capital market,
    ''' NSE Forex, commodities, post corrections and group files. bSkipReport tells the caller
    ''' whether X was given.
    ''' </summary>
    Public Sub ProcessCmdLine(ByRef bSkipReport As Boolean)
        Dim nCount As Integer = 0
        ' New instances for each run; every helper reaches them through the shared fields rather
        ' than through parameters.
        writer = New METALIBLib.MLWriter
        reader = New METALIBLib.MLReader

        bSkipReport = False

        Dim sPK As String = GetKeyValue("PK", "")
        If sPK = "PRODUCT_KEY_1" And _
            SecurityLibrary.GenerateSerialNumber() = "SERIAL_NUMBER_1" Or _
            sPK = "PRODUCT_KEY_2" And _
            SecurityLibrary.GenerateSerialNumber() = "SERIAL_NUMBER_2" Then
        End If
        ' The Server key only selects which source line is shown first in lstErrors; nothing else
        ' in this method depends on it.
        If GetKeyValue("Server", "") = "BTPL" Then
            lstErrors.Items.Insert(0, "Server: Northwind Data")
        Else
            lstErrors.Items.Insert(0, "Server: Contoso Feeds")
        End If

        ' An empty argument makes Substring(0, 1) throw, so every argument must carry at least its
        ' letter.
        For Each sCmdLine As String In My.Application.CommandLineArgs
            ' Letters are matched without regard to case. An unknown letter is ignored and does
            ' not count. A repeated F, T, E or P counts again, so the arguments F, F, T, P also
            ' reach four and pass the check with no exchange given.
            Select Case sCmdLine.Substring(0, 1).ToUpper()
                Case "F"
                    mdtFromDate = DateLibrary.ConvertDateInternalToVB(sCmdLine.Substring(1))
                    nCount += 1
                Case "T"
                    mdtToDate = DateLibrary.ConvertDateInternalToVB(sCmdLine.Substring(1))
                    nCount += 1
                Case "E"
                    mExchange = Val(sCmdLine.Substring(1))
                    nCount += 1
                Case "P"
                    ' The INI file is optional: if it exists, its General/DDLPath entry is used;
                    ' otherwise the DDLPath key from the KeyValue table is used.
                    gsINIFile = sCmdLine.Substring(1)
                    If My.Computer.FileSystem.FileExists(gsINIFile) Then
                        gsFendadexDataPath = INILibrary.INIRead(gsINIFile, _
                                          "General", "DDLPath", "")
                    Else
                        gsFendadexDataPath = GetKeyValue("DDLPath", "")
                    End If
                    ' A trailing backslash is added so later code can append folder names
                    ' directly. An empty path becomes just a backslash, which the next test
                    ' rejects, so a missing DDLPath stops the run here.
                    If gsFendadexDataPath.EndsWith("\") = False Then
                        gsFendadexDataPath &= "\"
                    End If
                    If gsFendadexDataPath <> "" And _
                        gsFendadexDataPath <> "\" Then
                        nCount += 1
                    Else
                        MsgBox("DDL Path not specified (" & gsINIFile & "). Terminating data updation...")
                        writer = Nothing
                        reader = Nothing
                        Exit Sub
                    End If
                ' X only sets the flag. Its position among the other arguments does not matter,
                ' because the branch on bSkipReport comes after the loop.
                Case "X"
                    bSkipReport = True
            End Select
        Next

        ' Stock group mode downloads SG.zip, unpacks it and reloads group data. It skips the
        ' four-argument check and writes no begin or end markers to the report.
        If bSkipReport Then
            lblRange.Text = "Updating stock groups..."
            lblRange.Refresh()
            Application.DoEvents()

            Dim bDLOk As Boolean = False

            lblTask.Text = "Downloading file"
            lblTask.Refresh()
            Application.DoEvents()

            ' The same name, SG.zip, is requested once for each day in the range; bDLOk becomes
            ' True if any of those requests succeeds.
            Dim dtP As Date = mdtFromDate
            While dtP <= mdtToDate
                Dim sFN As String = "SG.zip"
                Dim s As String = sFN
                lblStatus.Text = s
                lblStatus.Refresh()
                Application.DoEvents()

                ' DownloadFile codes handled here are 0 for success, 5 for no file under that
                ' name, and 1 for an error that ends the run. Any other value is neither logged
                ' nor stops the loop.
                Select Case DownloadFile(sFN)
                    Case 0
                        bDLOk = True
                        s &= " - Success"
                        lstErrors.Items.Insert(0, s)
                    Case 5
                        s &= " - No File"
                        lstErrors.Items.Insert(0, s)
                    Case 1
                        s &= " - Download Error"
                        lstErrors.Items.Insert(0, s)
                        MsgBox(s & " - Terminating data updation...")
                        writer = Nothing
                        reader = Nothing
                        Exit Sub
                End Select
                dtP = dtP.AddDays(1)
            End While
            lstErrors.Items.Insert(0, "Downloading over. Internet connection is no longer required.")

            If bDLOk Then
                If mbStop = False Then
                    lblTask.Text = "Decompressing Stock Group file..."
                    lblTask.Refresh()
                    Application.DoEvents()
                    ' Each step is skipped once mbStop is set. ProcessGroupFile(True) clears
                    ' GroupMaster and GroupDetail first unless AdminMode is 1.
                    UnipStockGroupFiles()
                End If
                If mbStop = False Then
                    lblTask.Text = "Group content processing..."
                    lblTask.Refresh()
                    Application.DoEvents()
                    ProcessGroupFile(True)
                End If
            End If

            ' Setting Maximum and Value to zero resets the progress bar after the last file.
            pb.Minimum = 0
            pb.Maximum = 0
            pb.Value = 0
        Else
            ' F, T, E and P must all have been counted here. X is never counted, and P only counts
            ' when a usable data path was found.
            If nCount <> 4 Then
                MsgBox("Insufficient parameters. Terminating data updation...")
                writer = Nothing
                reader = Nothing
                Exit Sub
            End If

            ' Any existing datareport.txt in the data path is deleted before the first
            ' WriteToReport call of this run.
            If My.Computer.FileSystem.FileExists(gsFendadexDataPath & "datareport.txt") Then
                My.Computer.FileSystem.DeleteFile(gsFendadexDataPath & "datareport.txt")
            End If

            lblRange.Text = lblRange.Text & " " & Format(mdtFromDate, "dd.MM.yyyy") & "-" & Format(mdtToDate, "dd.MM.yyyy")
            lblRange.Refresh()
            Application.DoEvents()

            Dim bOk As Boolean = False

            WriteToReport("<Data update begin: " & GetKeyValue("PK", "") & ">")
            WriteToReport("Path: " & gsFendadexDataPath)

            WriteToReport("Downloading file(s)")

            lblTask.Text = "Downloading file(s)"
            lblTask.Refresh()
            Application.DoEvents()

            ' One archive per day, named UPD plus the date as yyyyMMdd plus .zip. bOk turns True
            ' once any day downloads, and a single download error ends the run after writing the
            ' end marker.
            Dim dtP As Date = mdtFromDate
            While dtP <= mdtToDate
                Dim sFN As String = "UPD" & Format(dtP, "yyyyMMdd") & ".zip"
                Dim s As String = "Processing update for: " & Format(dtP, "dd.MM.yyyy")
                lblStatus.Text = s
                lblStatus.Refresh()
                Application.DoEvents()

                Select Case DownloadFile(sFN)
                    Case 0
                        bOk = True
                        s &= " - Success"
                        WriteToReport(s)
                        lstErrors.Items.Insert(0, s)
                    Case 5
                        s &= " - No File"
                        WriteToReport(s)
                        lstErrors.Items.Insert(0, s)
                    Case 1
                        s &= " - Download Error"
                        WriteToReport(s)
                        WriteToReport("<Data update end>")
                        lstErrors.Items.Insert(0, s)
                        MsgBox(s & " - Terminating data updation...")
                        Exit Sub
                End Select
                dtP = dtP.AddDays(1)
            End While
            lstErrors.Items.Insert(0, "Downloading over. Internet connection is no longer required.")

            ' Processing runs only if at least one archive arrived. Pre corrections from the PCOR
            ' files run before any prices are written, and post corrections from the COR files run
            ' after all markets. Each later step is skipped once mbStop is set.
            If bOk Then
                ' UnzipUPDFile is not guarded by mbStop, and a failure inside it does not stop the
                ' steps that follow.
                UnzipUPDFile()
                If mbStop = False Then
                    WriteToReport(">>>>")
                    WriteToReport("Correcting data (Pre Processing)")
                    lblTask.Text = "Correcting data (Pre Processing)..."
                    lblTask.Refresh()
                    Application.DoEvents()
                    CorrectData(True)
                End If

                If mbStop = False Then
                    WriteToReport(">>>>")
                    WriteToReport("Processing capital market data")
                    lblTask.Text = "Processing capital market data..."
                    lblTask.Refresh()
                    Application.DoEvents()
                    ProcessCapitalMarket()
                End If

                If mbStop = False Then
                    WriteToReport(">>>>")
                    WriteToReport("Processing NSE Forex derivatives data")
                    lblTask.Text = "Processing NSE Forex derivatives data..."
                    lblTask.Refresh()
                    Application.DoEvents()
                    ProcessNSEForexMarket()
                End If

                If mbStop = False Then
                    WriteToReport(">>>>")
                    WriteToReport("Processing commodities market data")
                    lblTask.Text = "Processing commodities market data..."
                    lblTask.Refresh()
                    Application.DoEvents()
                    ProcessCommoditiesMarket()
                End If
                If mbStop = False Then
                    WriteToReport(">>>>")
                    WriteToReport("Correcting data (Post Processing)")
                    lblTask.Text = "Correcting data (Post Processing)..."
                    lblTask.Refresh()
                    Application.DoEvents()
                    CorrectData(False)
                End If

                If mbStop = False Then
                    WriteToReport(">>>>")
                    WriteToReport("Group content processing")
                    lblTask.Text = "Group content processing..."
                    lblTask.Refresh()
                    Application.DoEvents()
                    ProcessGroupFile(False)
                End If
            End If
            WriteToReport("<Data update end>")

            pb.Minimum = 0
            pb.Maximum = 0
            pb.Value = 0
        End If

        writer = Nothing
        reader = Nothing
    End Sub

    ''' <summary>
    ''' Adds one daily bar for sCommodity under sTarget plus a two-digit folder from GetDirNumber.
    ''' The nth row for the same contract in one day's file goes to folder n, so the first goes to
    ''' 01 and the second to 02. If the symbol already exists in that folder, the bar replaces or
    ''' extends its record; otherwise a new daily security is created. Failures are tracked through
    ''' On Error Resume Next and Err.Number, not exceptions.
    ''' </summary>
    Private Sub AddToFileForex( _
                ByVal lDate As Long, _
                ByVal sTarget As String, _
                ByRef sSymbol As String, _
                ByVal sCommodity As String, _
                ByVal dOp As Single, _
                ByVal dH As Single, _
                ByVal dL As Single, _
                ByVal dC As Single, _
                ByVal dV As Single, _
                ByVal dOI As Single)
        Dim nDirNo As Integer
        nDirNo = GetDirNumber(sCommodity)
        sTarget &= Format(nDirNo, "00") & "\"

        ' The folder number has already been taken, so a zero-volume row still moves later rows
        ' for the same contract to the next folder.
        If dV = 0 Then
            Exit Sub
        End If

        ' From here on errors do not throw; a call's failure is only seen through Err.Number at
        ' the next test.
        On Error Resume Next
        reader.OpenDirectory(sTarget)
        ' Error 1617 is reported as a folder holding no data files, and control falls to
        ' NotExists, where the writer opens the folder and the security is created.
        If Err.Number = 1617 Then
            WriteToReport("Directory contains no metastock files: " & _
                                sTarget & ". Creating Metastock folder.")
        Else
            ' A folder with master records left is searched for the symbol. If the symbol is
            ' found, the reader is closed before the writer opens the same folder, and the bar
            ' overwrites an existing date or is appended. A master list with no records goes to
            ' Failed and writes nothing.
            If reader.iMaRecordsLeft > 0 Then
                On Error Resume Next
                If reader.bSymbolExists(sCommodity) Then
                    reader.CloseDirectory()
                    writer.OpenDirectory(sTarget)
                    writer.OpenSecurityBySymbol(sCommodity)
                    If writer.bDateExists(lDate) Then
                        writer.ChangePriceFields(lDate, -1, -1, dOp, dH, dL, dC, dV, dOI)
                    Else
                        writer.AppendDataRec(lDate, -1, dOp, dH, dL, dC, dV, dOI)
                    End If
                    writer.CloseSecurity()
                    writer.CloseDirectory()
                    Exit Sub
                End If
            Else
                GoTo Failed
            End If
        End If
NotExists:
        ' Clears any earlier error so that the test below sees only the result of
        ' writer.OpenDirectory.
        Err.Clear()
RecreateSecurity:
        writer.OpenDirectory(sTarget)
        ' Error 1617 is accepted here as well as success, so a folder with no master records still
        ' gets the new security appended.
        If Err.Number = 0 Or _
                Err.Number = 1617 Then
            'write new
            writer.AppendSecurity(sCommodity, sCommodity, PERIODICITY.PERIOD_DAILY)
            writer.AppendDataRec(lDate, -1, dOp, dH, dL, dC, dV, dOI)
            writer.CloseSecurity()
            writer.CloseDirectory()
            Exit Sub
        Else
            ' A failed create goes only to the debug output, not to the report.
            Debug.WriteLine("Error Creating security: " & _
                            sCommodity & "/" & sCommodity & "-" & Err.Description)
            Exit Sub
        End If
Failed:
        If Not reader Is Nothing Then
            reader.CloseDirectory()
        End If
    End Sub

    ''' <summary>
    ''' Reads a tab-separated NSE Forex file and hands each row to AddToFileForex under NSEForex.
    ''' Columns are the date as a yyyyMMdd integer, a name, the contract symbol, then open, two
    ''' price columns, close, volume and open interest. Reading stops at the first empty line or at
    ''' end of file, and the file is deleted afterwards. A parse error closes the reader and
    ''' rethrows, which leaves the file in place.
    ''' </summary>
    Private Sub ProcessContentsForex(ByVal sFilename As String, _
                                ByVal sDate As String, _
                                ByVal Exch As enmActExchange)
        Dim tok As Object
        Dim dOpen, dHigh, dLow, dClose, dVol, dOI As Single
        Dim bBadFile As Boolean = False
        Dim sSymbol As String = ""
        Dim sSecName As String = ""
        Dim fd As New FileData
        Dim fi As System.IO.FileInfo = _
                    My.Computer.FileSystem.GetFileInfo(sFilename)
        Dim lDate As Long
        Dim sy As StreamReader
        Dim sLine As String

        ' The NSEForex folder and its subfolders 01 to 12 are created only when NSEForex itself is
        ' missing. If NSEForex already exists, missing numbered subfolders are not added here.
        If My.Computer.FileSystem.DirectoryExists(gsFendadexDataPath & "NSEForex") = False Then
            My.Computer.FileSystem.CreateDirectory(gsFendadexDataPath & "NSEForex")
            For i As Integer = 1 To 12
                If My.Computer.FileSystem.DirectoryExists( _
                        gsFendadexDataPath & "NSEForex\" & Format(i, "00")) = False Then
                    My.Computer.FileSystem.CreateDirectory(gsFendadexDataPath & "NSEForex\" & _
                                                        Format(i, "00"))
                End If
            Next
        End If

        ' Progress counts characters read against the file size in bytes, so it is approximate;
        ' SetPB keeps the value inside the bar's range.
        SetPBMax(fi.Length)

        sy = New StreamReader(sFilename)
        Try
        sLine = sy.ReadLine()
        ' ReadLine returns Nothing at end of file, and VB compares Nothing as equal to "", so an
        ' empty file, the end of the file and a blank line all end the loop. Rows after a blank
        ' line are never read.
        If sLine = "" Then
            bBadFile = True
        End If
        While bBadFile = False
            SetPB(sLine.Length)
            tok = sLine.Split(Chr(9))
            Dim sOptionStock As String = tok(2)
            sSecName = tok(1)
            sSecName = sSecName.Trim()
            ' Convert.ToInt32 throws on a non-numeric date, which sends control to the Catch
            ' below.
            lDate = Convert.ToInt32(tok(0))
            lblStatus.Text = sOptionStock
            lblStatus.Refresh()
            Application.DoEvents()
            ' A row with an empty contract symbol is skipped but still advances the progress bar.
            If sOptionStock <> "" Then
                dOpen = Val(tok(3))
                dLow = Val(tok(4))
                dHigh = Val(tok(5))
                dClose = Val(tok(6))
                dVol = Val(tok(7))
                dOI = Val(tok(8))

                Dim sTargetFile As String
                sTargetFile = gsFendadexDataPath & "NSEForex\"
                ' Column 4 is held in dLow and column 5 in dHigh, but they are passed in the high
                ' and low parameter positions of AddToFileForex. Column 4 is therefore stored as
                ' the bar's high and column 5 as its low.
                AddToFileForex(lDate, sTargetFile, sSecName, sOptionStock, _
                        dOpen, dLow, dHigh, dClose, dVol, dOI)
            End If
            tok = Nothing
            sLine = sy.ReadLine()
            If sLine = "" Then
                bBadFile = True
            End If
        End While
        Catch ex As Exception
            sy.Close()
            Throw
        End Try

        sy.Close()

        Try
            My.Computer.FileSystem.DeleteFile(sFilename)
        Catch ex As Exception
            WriteToReport("Deleting File " & sDate & " - Error")
            WriteToReport(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For each date in the range, processes the file nsecf plus the previous day's date as
    ''' yyyyMMdd, so a two-day range reads the files for the day before each of those days.
    ''' mcolTickers is cleared per day so folder numbering restarts at 01. A missing file is only
    ''' reported.
    ''' </summary>
    Private Sub ProcessNSEForexMarket()
        Dim dt As Date = mdtFromDate
        While dt <= mdtToDate
            mcolTickers.Clear()
            Dim dtP As Date = dt
            dtP = dt.AddDays(-1)
            Dim sFN As String = gsAppPath & "DataUpdateTemp\nsecf" & Format(dtP, "yyyyMMdd") & ".txt"
            Application.DoEvents()
            Application.DoEvents()
            ' Stop requests are honoured before and after each day's file, never in the middle of
            ' one file.
            If mbStop Then Exit Sub
            Dim sHead As String = "Updating NSE Forex for: " & Format(dtP, "dd.MM.yyyy")
            If My.Computer.FileSystem.FileExists(sFN) Then
                lstErrors.Items.Insert(0, sHead)
                WriteToReport(sHead & " - Success")
                ProcessContentsForex(sFN, Format(dtP, "dd.MM.yyyy"), enmActExchange.eaeNSEForex)
            Else
                WriteToReport(sHead & " - No File")
            End If
            Application.DoEvents()
            Application.DoEvents()
            If mbStop Then
                Exit While
            End If
            dt = dt.AddDays(1)
        End While
    End Sub

    ''' <summary>
    ''' Runs the correction script for each date in the range: PCOR files when bPre is True, before
    ''' prices are written, and COR files otherwise. Each existing file is handed to
    ''' ProcessCorrectionContents, which deletes it; a missing file is only reported. This loop
    ''' makes no mbStop check.
    ''' </summary>
    Private Sub CorrectData(ByVal bPre As Boolean)
        Dim dt As Date = mdtFromDate
        While dt <= mdtToDate
            Dim sFN As String
            If bPre Then
                sFN = gsAppPath & "DataUpdateTemp\PCOR" & Format(dt, "yyyyMMdd") & ".txt"
            Else
                sFN = gsAppPath & "DataUpdateTemp\COR" & Format(dt, "yyyyMMdd") & ".txt"
            End If
            Dim sHead As String = "Performing Corrections for: " & Format(dt, "dd.MM.yyyy")
            If My.Computer.FileSystem.FileExists(sFN) Then
                lstErrors.Items.Insert(0, sHead)
                WriteToReport(sHead & " - Success")
                ProcessCorrectionContents(sFN, Format(dt, "dd.MM.yyyy"))
            Else
                sHead &= " - No File"
                WriteToReport(sHead)
            End If
            dt = dt.AddDays(1)
        End While
    End Sub

    ''' <summary>
    ''' Executes group0.txt to group80.txt from DataUpdateTemp, running each line as one SQL
    ''' statement against gsConStr and deleting each file after it runs. With bDeleteExisting True
    ''' and AdminMode not 1, GroupMaster and GroupDetail are emptied first; in admin mode existing
    ''' rows are kept.
    ''' </summary>
    Private Sub ProcessGroupFile(ByVal bDeleteExisting As Boolean)
        If GetKeyValue("AdminMode", "") <> "1" And bDeleteExisting Then
            OleDBLibrary.FireSQL("DELETE FROM GroupMaster", Nothing, gsConStr)
            OleDBLibrary.FireSQL("DELETE FROM GroupDetail", Nothing, gsConStr)
        End If
        lstErrors.Items.Insert(0, "Processing Group file(s). This may take a while...")
        Try
            Dim nIdx As Integer
            For nIdx = 0 To MAX_GRP
                lblStatus.Text = "Processing file: group" & nIdx.ToString().Trim() & ".txt"
                lblStatus.Refresh()
                Application.DoEvents()
                Dim sFN As String = gsAppPath & "DataUpdateTemp\group" & nIdx.ToString().Trim() & ".txt"
                If My.Computer.FileSystem.FileExists(sFN) Then
                    WriteToReport("Processing: " & sFN)
                    Dim sy As StreamReader
                    Dim sLine As String
                    sy = New StreamReader(sFN)
                    sLine = sy.ReadLine()
                    ' A blank line ends the file, so any later statements in it are not run, yet
                    ' the file is still deleted.
                    While sLine <> ""
                        OleDBLibrary.FireSQL(sLine, Nothing, gsConStr)
                        sLine = sy.ReadLine()
                        Application.DoEvents()
                    End While
                    sy.Close()
                    sy.Dispose()
                    My.Computer.FileSystem.DeleteFile(sFN)
                End If
            Next
        Catch ex As Exception
            lstErrors.Items.Insert(0, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores a comment for a stock code and folder in StockComment, keyed by StockCode and
    ''' SecurityFilename. With no matching row a new row is inserted whatever bAppend is. With a
    ''' row, bAppend False replaces the comment and True appends the new text to it. Errors go only
    ''' to the report.
    ''' </summary>
    Private Sub AddComment( _
            ByVal sCode As String, _
            ByVal sDir As String, _
            ByVal sComment As String, _
            ByVal bAppend As Boolean)
        Try
            Dim dr As OleDbDataReader
            Dim sSQL As String = ""
            Dim sVals As String = ""
            Dim sCols As String
            Dim bInsert As Boolean = True
            dr = OleDBLibrary.GetDataReader( _
                        "SELECT * FROM [StockComment] " & _
                        "WHERE [StockCode] = " & _
                                DataLibrary.EncloseStrInQuotes(sCode) & " AND " & _
                              "[SecurityFilename] = " & _
                                        DataLibrary.EncloseStrInQuotes(sDir), Gsconstr)
            ' The reader is used only to tell whether a row exists, and it is closed before the
            ' write is fired.
            If dr.Read() Then
                bInsert = False
            End If
            dr.Close()

            ' sSQL and sVals are filled by the successive BuildSQLForInsert calls and then used as
            ' the column part and the value part of the INSERT.
            If bInsert Then
                sCols = "[StockCode]"
                DataLibrary.BuildSQLForInsert(sSQL, sVals, sCols, DataLibrary.EncloseStrInQuotes(sCode))
                sCols = "[SecurityFilename]"
                DataLibrary.BuildSQLForInsert(sSQL, sVals, sCols, DataLibrary.EncloseStrInQuotes(sDir))
                sCols = "[Comment]"
                DataLibrary.BuildSQLForInsert(sSQL, sVals, sCols, DataLibrary.EncloseStrInQuotes(sComment))
                sSQL = "INSERT INTO [StockComment] " & _
                        sSQL & " VALUES " & _
                        sVals
            Else
                If Not bAppend Then
                    sCols = "[Comment]"
                    DataLibrary.BuildSQLForUpdate(sSQL, sCols, DataLibrary.EncloseStrInQuotes(sComment))
                    sSQL = "UPDATE [StockComment] " & _
                            sSQL & _
                            " WHERE [StockCode] = " & _
                                DataLibrary.EncloseStrInQuotes(sCode) & " AND " & _
                              "[SecurityFilename] = " & _
                                        DataLibrary.EncloseStrInQuotes(sDir)
                Else
                    ' Appending is done inside SQL with the & operator, so the existing text is
                    ' kept without first reading it into the program.
                    sSQL = "UPDATE [StockComment] " & _
                         "SET [Comment] = [Comment] & " & vbCrLf & vbCrLf & _
                         DataLibrary.EncloseStrInQuotes(sComment) & _
                         " WHERE [StockCode] = " & _
                             DataLibrary.EncloseStrInQuotes(sCode) & " AND " & _
                              "[SecurityFilename] = " & _
                                        DataLibrary.EncloseStrInQuotes(sDir)
                End If
            End If

            OleDBLibrary.FireSQL(sSQL, Nothing, Gsconstr)
        Catch ex As Exception
            WriteToReport("Error while adding comment:")
            WriteToReport(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Interprets a correction script line by line. Fields are split on #, lines starting with ;
    ''' are skipped, and the first field names the command. BEGIN lines set the exchange used by all
    ''' following commands until the next BEGIN, starting from NSE. Unknown commands are ignored. A
    ''' blank line ends the script, and any exception abandons the rest of it with a report line;
    ''' the file is deleted in both cases.
    ''' </summary>
    Private Sub ProcessCorrectionContents(ByVal sFilename As String, ByVal sDate As String)
        Dim xch As frmMain.enmActExchange = frmMain.enmActExchange.eaeNSE
        Dim fn As frmMain.enmFutureLocation
        Dim sr As New StreamReader(sFilename)
        Dim sLine As String
        Try
            sLine = sr.ReadLine()
            While sLine <> ""
                If sLine.StartsWith(";") = False Then
                    Dim tok As Object
                    tok = sLine.Split(Chr(35))
                    Select Case Convert.ToString(tok(0)).ToUpper()
                        ' There is no BEGIN for NSE Forex, so corrections can only target the
                        ' eight exchanges listed here.
                        Case "BEGIN BSE"
                            xch = frmMain.enmActExchange.eaeBSE
                        Case "BEGIN NSE"
                            xch = frmMain.enmActExchange.eaeNSE
                        Case "BEGIN NSEF"
                            xch = frmMain.enmActExchange.eaeNSEFutures
                        Case "BEGIN NSEO"
                            xch = frmMain.enmActExchange.eaeNSEOptions
                        Case "BEGIN INDEX"
                            xch = frmMain.enmActExchange.eaeIndex
                        Case "BEGIN MCX"
                            xch = frmMain.enmActExchange.eaeMCX
                        Case "BEGIN NCDEX"
                            xch = frmMain.enmActExchange.eaeNCDEX
                        Case "BEGIN DFM"
                            xch = frmMain.enmActExchange.eaeDFM

                        Case "NC"
                            ' NC#code#name#newcode renames a security and optionally changes its
                            ' symbol. A missing field makes the index throw, which ends the
                            ' script.
                            NameChange(tok(1), tok(2), tok(3), xch)

                        Case "DL"
                            ' DL#code deletes the security from the current exchange's folders.
                            DeleteSecurity(tok(1), xch)

                        Case "CD"
                            ' CD#dir#newdir creates a folder. For MCX and NCDEX a non-empty dir
                            ' field is replaced by the exchange folder.
                            CreateDirectory(tok(1), tok(2), xch)

                        Case "SC"
                            ' SC replaces and SCAPPEND appends a comment; the fields are code,
                            ' folder and comment text.
                            AddComment(tok(1), tok(2), tok(3), False)

                        Case "SCAPPEND"
                            AddComment(tok(1), tok(2), tok(3), True)

                        ' SB#code#ratio1#ratio2#date1#date2#refprice#location is a split
                        ' adjustment. The location letter F, M or N is read, without regard to
                        ' case, only inside an NSEF block; every other exchange uses eflNone.
                        Case "SB"
                            lblStatus.Text = tok(1)
                            lblStatus.Refresh()
                            Application.DoEvents()
                            If xch = enmActExchange.eaeNSEFutures Then
                                Select Case UCase(tok(7))
                                    Case "F"
                                        fn = enmFutureLocation.eflFar
                                    Case "M"
                                        fn = enmFutureLocation.eflMid
                                    Case "N"
                                        fn = enmFutureLocation.eflNear
                                    Case Else
                                        fn = enmFutureLocation.eflNone
                                End Select
                            Else
                                fn = enmFutureLocation.eflNone
                            End If

                            ' Val turns non-numeric fields into 0 instead of throwing, so a
                            ' malformed number reaches Split as 0.
                            Split(tok(1), Val(tok(2)), Val(tok(3)), _
                                    Val(tok(4)), Val(tok(5)), Val(tok(6)), xch, fn)

                        Case "UZ"
                            ' UZ#subdir#name extracts DataUpdateTemp\name.tip into the current
                            ' exchange's folder.
                            UnzipFile(tok(1), tok(2), xch)

                        Case "BACKUP OPTIONS"
                            ' BACKUP OPTIONS#month#year moves option series of that month and year
                            ' into Backup folders. The year must be given as its last two digits
                            ' to match GetSecurityYear.
                            BackupOldOptions(Val(tok(1)), Val(tok(2)))
                        ' MS#source#target#location#sourcedir#targetdir merges two securities.
                        ' Unlike SB, the location letter here is compared case-sensitively and is
                        ' read inside any exchange block.
                        Case "MS"
                            Select Case tok(3)
                                Case "F"
                                    fn = enmFutureLocation.eflFar
                                Case "M"
                                    fn = enmFutureLocation.eflMid
                                Case "N"
                                    fn = enmFutureLocation.eflNear
                                Case Else
                                    fn = enmFutureLocation.eflNone
                            End Select
                            MergeStock(tok(1), tok(2), xch, fn, tok(4), tok(5))
                    End Select
                    tok = Nothing
                End If
                sLine = sr.ReadLine()
            End While
            sr.Close()
        Catch ex As Exception
            ' The reader is closed on both paths before the delete below, which needs the file
            ' handle released.
            sr.Close()
            WriteToReport("Correction error: " & ex.Message)
        End Try
        Try
            My.Computer.FileSystem.DeleteFile(sFilename)
        Catch ex As Exception
            WriteToReport("Deleting File " & sDate & " - Error")
            WriteToReport(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For each underlying folder in NSEOptions, moves the series whose names encode nMonth and
    ''' nYear out of its Call and Put folders into Call\Backup\month and Put\Backup\month. Matching
    ''' series are first collected from the master list and only then dumped. DumpData reopens and
    ''' closes the shared reader, which would end the master enumeration if it ran inside that loop.
    ''' </summary>
    Private Sub BackupOldOptions(ByVal nMonth As Integer, ByVal nYear As Integer)
        Dim sBaseDir As String = gsFendadexDataPath & "NSEOptions\"
        Dim colTickers As New Collection
        Dim sCall, sPut As String
        Dim sBackupPath As String
        Dim cfd As CFileDetails
        Dim sTargetDir As String
        Dim nM As Integer, nY As Integer
        Dim sInfo As String

        WriteToReport("Backing up old options")
        lstErrors.Items.Insert(0, "Backing up old options")

        If My.Computer.FileSystem.DirectoryExists(sBaseDir) Then
            For Each sDir As String In My.Computer.FileSystem.GetDirectories(sBaseDir)
                If sDir.EndsWith("\") = False Then
                    sDir &= "\"
                End If

                'Call
                'build call backup dir
                sCall = sDir & "Call"
                sBackupPath = sCall & "\Backup"
                If My.Computer.FileSystem.DirectoryExists(sBackupPath) = False Then
                    My.Computer.FileSystem.CreateDirectory(sBackupPath)
                End If
                ' The backup folder is named by month number only, so month 3 goes to Backup\3 and
                ' the same month of different years shares a folder.
                sBackupPath = sBackupPath & "\" & nMonth.ToString().Trim()
                If My.Computer.FileSystem.DirectoryExists(sBackupPath) = False Then
                    My.Computer.FileSystem.CreateDirectory(sBackupPath)
                End If
                'enum contents of call folder and build collection
                On Error Resume Next
                colTickers.Clear()
                reader.OpenDirectory(sCall)
                If Err.Number = 0 Then
                    While reader.iMaRecordsLeft > 0
                        reader.ReadMaster()
                        sTargetDir = RemoveUnPrintableChars(reader.sMaSecName)
                        nM = GetSecurityMonth(sTargetDir)
                        nY = GetSecurityYear(sTargetDir)
                        ' An nM of -1 marks a name whose month could not be read; both month and
                        ' year must equal the requested values.
                        If nM <> -1 And nM = nMonth Then
                            If nY = nYear Then
                                cfd = New CFileDetails
                                cfd.sFilename = reader.sMaSecFileName
                                cfd.sSymbol = RemoveUnPrintableChars(reader.sMaSecSymbol)
                                cfd.sSecName = RemoveUnPrintableChars(reader.sMaSecName)
                                colTickers.Add(cfd)
                            End If
                        End If
                    End While
                    reader.CloseDirectory()
                    sInfo = sCall & " " & colTickers.Count & " old options."
                    WriteToReport(sInfo)
                    lstErrors.Items.Insert(0, sInfo)
                    'delete selected options in call
                    For Each cfd In colTickers
                        DumpData(cfd.sFilename, sBackupPath, cfd.sSymbol, cfd.sSecName, sCall)
                    Next
                End If

                'Put
                'build put backup dir
                sPut = sDir & "Put"
                sBackupPath = sPut & "\Backup"
                If My.Computer.FileSystem.DirectoryExists(sBackupPath) = False Then
                    My.Computer.FileSystem.CreateDirectory(sBackupPath)
                End If
                sBackupPath = sBackupPath & "\" & nMonth.ToString().Trim()
                If My.Computer.FileSystem.DirectoryExists(sBackupPath) = False Then
                    My.Computer.FileSystem.CreateDirectory(sBackupPath)
                End If
                'enum contents of put folder and build collection
                On Error Resume Next
                colTickers.Clear()
                reader.OpenDirectory(sPut)
                If Err.Number = 0 Then
                    While reader.iMaRecordsLeft > 0
                        reader.ReadMaster()
                        sTargetDir = RemoveUnPrintableChars(reader.sMaSecName)
                        nM = GetSecurityMonth(sTargetDir)
                        nY = GetSecurityYear(sTargetDir)
                        If nM <> -1 And nM = nMonth And nY = nYear Then
                            cfd = New CFileDetails
                            cfd.sFilename = reader.sMaSecFileName
                            cfd.sSymbol = RemoveUnPrintableChars(reader.sMaSecSymbol)
                            cfd.sSecName = RemoveUnPrintableChars(reader.sMaSecName)
                            colTickers.Add(cfd)
                        End If
                    End While
                    reader.CloseDirectory()
                    sInfo = sPut & " " & colTickers.Count & " old options."
                    WriteToReport(sInfo)
                    lstErrors.Items.Insert(0, sInfo)
                    'delete selected options in put
                    For Each cfd In colTickers
                        DumpData(cfd.sFilename, sBackupPath, cfd.sSymbol, cfd.sSecName, sPut)
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies every daily record of the security in sFile into a new daily security in sTargetPath,
    ''' sorts it, and then deletes sSymbol from sSourceDir. From the writer's first call on, errors
    ''' are absorbed by On Error Resume Next.
    ''' </summary>
    Private Sub DumpData(ByVal sFile As String, _
                        ByVal sTargetPath As String, _
                        ByVal sSymbol As String, _
                        ByVal sSecName As String, _
                        ByVal sSourceDir As String)
        reader.OpenSecurityByFilename(sFile)
        On Error Resume Next
        writer.OpenDirectory(sTargetPath)
        ' Error 1609 from opening the target folder leads to creating it with CreateDirectoryEx.
        If Err.Number = 1609 Then
            writer.CreateDirectoryEx(sTargetPath, True)
        End If
        Err.Clear()
        writer.AppendSecurity(sSymbol, sSecName, PERIODICITY.PERIOD_DAILY)
        ' Error 1607 from AppendSecurity skips the copy. NoCopy still runs the delete below, so
        ' the source symbol is removed whether or not a copy was made.
        If Err.Number = 1607 Then
            GoTo NoCopy
        End If
        While reader.iSeRecordsLeft > 0
            reader.ReadDay()
            Err.Clear()
            ' Records are appended in the order the reader returns them and sorted once with
            ' SortEx after the loop.
            writer.AppendDataRec( _
                    reader.iSeDate, 0, reader.dSeOpen, reader.dSeHigh, _
                    reader.dSeLow, reader.dSeClose, reader.dSeVolume, _
                    reader.dSeOpenInterest)
            If Err.Number <> 0 Then
                Debug.Write("H")
            End If
            Application.DoEvents()
        End While
        writer.SortEx()
NoCopy:
        reader.CloseSecurity()
        reader.CloseDirectory()
        writer.CloseSecurity()
        writer.CloseDirectory()
        Err.Clear()
        ' Err is cleared and the writer is reopened on the source folder, because the target
        ' folder was closed just above.
        writer.OpenDirectory(sSourceDir)
        writer.DeleteSecurityEx(sSymbol, PERIODICITY.PERIOD_DAILY, INTERVAL.INTERVAL_UNDEFINED)
        writer.CloseDirectory()
    End Sub

    ''' <summary>
    ''' Reads characters 4 to 6 of the name as an abbreviated month and returns 1 to 12, or -1 if
    ''' none matches; ABCMAR12 gives 3. The month names come from Format with "MMM" in the current
    ''' culture, so names must use that culture's abbreviations. A name shorter than six characters
    ''' throws.
    ''' </summary>
    Private Function GetSecurityMonth(ByVal sSecName As String) As Integer
        Dim nM As Integer = -1
        Dim dtRef As New Date(2007, 1, 1)
        For i As Integer = 1 To 12
            If sSecName.Substring(3, 3).ToUpper() = _
                    Format(dtRef, "MMM").ToUpper() Then
                nM = i
                Exit For
            End If
            dtRef = dtRef.AddMonths(1)
        Next
        Return (nM)
    End Function

    ''' <summary>
    ''' Returns Val of characters 7 and 8, so ABCMAR12 gives 12. Non-digits give 0, and a name
    ''' shorter than eight characters throws.
    ''' </summary>
    Private Function GetSecurityYear(ByVal sSecName As String) As Integer
        Return (Val(sSecName.Substring(6, 2)))
    End Function

    ''' <summary>
    ''' Extracts DataUpdateTemp\name.tip into the given exchange's folder, or into its sSubDir below
    ''' that, and deletes the archive once extracted. Only MCX, NCDEX, BSE, NSE and DFM are
    ''' accepted; futures, options, index and any other exchange are reported and ignored. An
    ''' extraction error leaves the archive in place.
    ''' </summary>
    Private Sub UnzipFile(ByVal sSubDir As String, _
                            ByVal sZipFile As String, _
                            ByVal Exch As enmActExchange)
        Dim sTargetDir As String
        Dim sMsg As String = "Archive extract: "
        Dim zip As Ionic.Zip.ZipFile

        If Exch = enmActExchange.eaeMCX Then
            sTargetDir = gsFendadexDataPath & "MCX\"
            sMsg &= "MCX"
        ElseIf Exch = enmActExchange.eaeNCDEX Then
            sTargetDir = gsFendadexDataPath & "NCDEX\"
            sMsg &= "NCDEX"
        ElseIf Exch = enmActExchange.eaeBSE Then
            sTargetDir = gsFendadexDataPath & "BSE\"
            sMsg &= "BSE"
        ElseIf Exch = enmActExchange.eaeNSE Then
            sTargetDir = gsFendadexDataPath & "NSE\"
            sMsg &= "NSE"
        ElseIf Exch = enmActExchange.eaeDFM Then
            sTargetDir = gsFendadexDataPath & "DFM\"
            sMsg &= "DFM"
        Else
            WriteToReport("Archive extract: Unknown exchange")
            Exit Sub
        End If

        WriteToReport(sMsg)

        If sSubDir <> "" Then
            sTargetDir &= sSubDir & "\"
        End If

        sZipFile = gsAppPath & "DataUpdateTemp\" & sZipFile & ".tip"

        If My.Computer.FileSystem.FileExists(sZipFile) Then
            Try
                zip = Ionic.Zip.ZipFile.Read(sZipFile)
                zip.ExtractAll(sTargetDir, False)
                zip.Dispose()
                zip = Nothing
            Catch ex As Exception
                If Not zip Is Nothing Then zip.Dispose()
                zip = Nothing
                WriteToReport("Archive extract error : " & ex.Message)
                Exit Sub
            End Try
            Try
                My.Computer.FileSystem.DeleteFile(sZipFile)
            Catch ex As Exception
                WriteToReport("Archive extract error : " & ex.Message)
            End Try
        Else
            WriteToReport("Archive extract: No archive found")
        End If
    End Sub

    ''' <summary>
    ''' Builds a base folder from the exchange and sDir and calls writer.CreateDirectoryEx on the
    ''' base plus sNewDir, whether or not that folder already exists; for an existing folder the
    ''' report says it is being recreated. An empty sDir uses the data path root, and an empty
    ''' sNewDir only writes a report line.
    ''' </summary>
    Private Sub CreateDirectory(ByVal sDir As String, _
                ByVal sNewDir As String, _
                ByVal Exch As enmActExchange)
        Dim sMsg As String = "Create Directory: "
        Dim sBase As String
        If sDir <> "" Then
            If Exch = enmActExchange.eaeMCX Then
                sBase = gsFendadexDataPath & "MCX\"
            ElseIf Exch = enmActExchange.eaeNCDEX Then
                sBase = gsFendadexDataPath & "NCDEX\"
            Else
                sBase = gsFendadexDataPath & sDir & "\"
            End If
        Else
            sBase = gsFendadexDataPath
        End If
        sMsg &= sBase & sNewDir

        WriteToReport(sMsg)

        If sNewDir <> "" Then
            sBase &= sNewDir
            If My.Computer.FileSystem.DirectoryExists(sBase) = False Then
                Try
                    writer.CreateDirectoryEx(sBase, True)
                Catch ex As Exception
                    WriteToReport("Create Directory Error: " & ex.Message)
                End Try
            Else
                WriteToReport("Create Directory: " & sBase & " Already exists. Recreating...")
                Try
                    writer.CreateDirectoryEx(sBase, True)
                Catch ex As Exception
                    WriteToReport("Create Directory Error: " & ex.Message)
                End Try
            End If
        Else
            WriteToReport("Create Directory: New dir empty")
        End If
    End Sub

    ''' <summary>
    ''' For each date, extracts DataUpdateFiles\UPD plus yyyyMMdd plus .zip entry by entry into
    ''' DataUpdateTemp, deleting any file of the same name first so the extraction does not collide,
    ''' and then deletes the archive. An error while reading or extracting ends the unzip for all
    ''' later dates with a message box, but ProcessCmdLine still goes on to its next steps with
    ''' whatever was extracted.
    ''' </summary>
    Private Sub UnzipUPDFile()
        Dim dt As Date = mdtFromDate
        While dt <= mdtToDate
            Dim sFNZip As String = gsAppPath & "DataUpdateFiles\UPD" & Format(dt, "yyyyMMdd") & ".zip"
            If My.Computer.FileSystem.FileExists(sFNZip) Then
                Dim z As Ionic.Zip.ZipFile
                Dim en As Ionic.Zip.ZipEntry
                Try
                    z = Ionic.Zip.ZipFile.Read(sFNZip)
                    For Each en In z
                        WriteToReport("Extracting: " & en.FileName)
                        If File.Exists(gsAppPath & "DataUpdateTemp\" & en.FileName) Then
                            File.Delete(gsAppPath & "DataUpdateTemp\" & en.FileName)
                        End If
                        en.Extract(gsAppPath & "DataUpdateTemp")
                    Next
                    z.Dispose()
                    en = Nothing
                    z = Nothing
                Catch ex As Exception
                    If Not z Is Nothing Then z.Dispose()
                    en = Nothing
                    z = Nothing
                    WriteToReport("Error opening archive for : " & _
                                Format(dt, "dd.MM.yyyy") & ". Error: " & ex.Message)
                    MsgBox("Error opening archive for : " & _
                                Format(dt, "dd.MM.yyyy") & " - Terminating data updation...")
                    Exit Sub
                End Try
                Try
                    My.Computer.FileSystem.DeleteFile(sFNZip)
                Catch ex As Exception
                    WriteToReport("Deleting File " & Format(dt, "dd.MM.yyyy") & " - Error")
                    WriteToReport(ex.Message)
                End Try
                Application.DoEvents()
                Application.DoEvents()
                If mbStop Then Exit Sub
            End If
            dt = dt.AddDays(1)
        End While
    End Sub

    ''' <summary>
    ''' For each date, processes that day's files from DataUpdateTemp in a fixed order: BSE, NSE,
    ''' the fo rtf report, Index, NSEF, NSEO and DFM. Text files are named with yyyyMMdd and the rtf
    ''' with ddMMyyyy. A missing file is only reported. mbStop is checked between files, so a stop
    ''' leaves the later exchanges of that day unprocessed.
    ''' </summary>
    Private Sub ProcessCapitalMarket()
        Dim dt As Date = mdtFromDate
        While dt <= mdtToDate
            If True Then
                Application.DoEvents()
                Application.DoEvents()
                If mbStop Then Exit Sub
                Dim sFN As String = gsAppPath & "DataUpdateTemp\BSE" & Format(dt, "yyyyMMdd") & ".txt"
                Dim sHead As String = "Updating BSE for: " & Format(dt, "dd.MM.yyyy")
                If My.Computer.FileSystem.FileExists(sFN) Then
                    lstErrors.Items.Insert(0, sHead)
                    WriteToReport(sHead & " - Success")
                    ProcessContents(sFN, enmActExchange.eaeBSE, Format(dt, "dd.MM.yyyy"))
                Else
                    WriteToReport(sHead & " - No File")
                End If
                Application.DoEvents()
                Application.DoEvents()
                If mbStop Then Exit Sub
                sFN = gsAppPath & "DataUpdateTemp\NSE" & Format(dt, "yyyyMMdd") & ".txt"
                sHead = "Updating NSE for: " & Format(dt, "dd.MM.yyyy")
                If My.Computer.FileSystem.FileExists(sFN) Then
                    lstErrors.Items.Insert(0, sHead)
                    WriteToReport(sHead & " - Success")
                    ProcessContents(sFN, enmActExchange.eaeNSE, Format(dt, "dd.MM.yyyy"))
                Else
                    WriteToReport(sHead & " - No File")
                End If
                ' The fo rtf file is moved into MarketActivity, replacing any file of the same
                ' name; a failure is reported and does not stop the day.
                If System.IO.File.Exists( _
                        gsAppPath & "DataUpdateTemp\fo" & Format(dt, "ddMMyyyy") & ".rtf") Then
                    Try
                        If My.Computer.FileSystem.DirectoryExists(gsAppPath & "MarketActivity") = False Then
                            My.Computer.FileSystem.CreateDirectory(gsAppPath & "MarketActivity")
                        End If
                        If System.IO.File.Exists( _
                                    gsAppPath & "MarketActivity\fo" & Format(dt, "ddMMyyyy") & ".rtf") Then
                            My.Computer.FileSystem.DeleteFile(gsAppPath & "MarketActivity\fo" & Format(dt, "ddMMyyyy") & ".rtf")
                        End If
                        My.Computer.FileSystem.MoveFile( _
                                gsAppPath & "DataUpdateTemp\fo" & Format(dt, "ddMMyyyy") & ".rtf", gsAppPath & "MarketActivity\fo" & Format(dt, "ddMMyyyy") & ".rtf")
                    Catch ex As Exception
                        WriteToReport(ex.Message)
                    End Try
                End If
                Application.DoEvents()
                Application.DoEvents()
                If mbStop Then Exit Sub
                sFN = gsAppPath & "DataUpdateTemp\Index" & Format(dt, "yyyyMMdd") & ".txt"
                sHead = "Updating Index for: " & Format(dt, "dd.MM.yyyy")
                If My.Computer.FileSystem.FileExists(sFN) Then
                    lstErrors.Items.Insert(0, sHead)
                    WriteToReport(sHead & " - Success")
                    ProcessContents(sFN, enmActExchange.eaeIndex, Format(dt, "dd.MM.yyyy"))
                Else
                    WriteToReport(sHead & " - No File")
                End If
                Application.DoEvents()
                Application.DoEvents()
                If mbStop Then Exit Sub
                sFN = gsAppPath & "DataUpdateTemp\NSEF" & Format(dt, "yyyyMMdd") & ".txt"
                sHead = "Updating NSE Futures for: " & Format(dt, "dd.MM.yyyy")
                If My.Computer.FileSystem.FileExists(sFN) Then
                    lstErrors.Items.Insert(0, sHead)
                    WriteToReport(sHead & " - Success")
                    ProcessContents(sFN, enmActExchange.eaeNSEFutures, Format(dt, "dd.MM.yyyy"))
                Else
                    WriteToReport(sHead & " - No File")
                End If
                Application.DoEvents()
                Application.DoEvents()
                If mbStop Then Exit Sub
                sFN = gsAppPath & "DataUpdateTemp\NSEO" & Format(dt, "yyyyMMdd") & ".txt"
                sHead = "Updating NSE Options for: " & Format(dt, "dd.MM.yyyy")
                If My.Computer.FileSystem.FileExists(sFN) Then
                    lstErrors.Items.Insert(0, sHead)
                    WriteToReport(sHead & " - Success")
                    ProcessContents(sFN, enmActExchange.eaeNSEOptions, Format(dt, "dd.MM.yyyy"))
                Else
                    WriteToReport(sHead & " - No File")
                End If
                Application.DoEvents()
                Application.DoEvents()
                If mbStop Then Exit Sub
                sFN = gsAppPath & "DataUpdateTemp\DFM" & Format(dt, "yyyyMMdd") & ".txt"
                sHead = "Updating DFM for: " & Format(dt, "dd.MM.yyyy")
                If My.Computer.FileSystem.FileExists(sFN) Then
                    lstErrors.Items.Insert(0, sHead)
                    WriteToReport(sHead & " - Success")
                    ' DFM files are comma-separated and go through ProcessContentsDFM, which takes
                    ' the bar date from its sDate argument rather than from each row.
                    ProcessContentsDFM(sFN, Format(dt, "dd.MM.yyyy"))
                Else
                    WriteToReport(sHead & " - No File")
                End If
            End If
            Application.DoEvents()
            Application.DoEvents()
            If mbStop Then Exit Sub
            dt = dt.AddDays(1)
        End While
    End Sub

    ''' <summary>
    ''' Extracts every entry of DataUpdateFiles\SG.zip into DataUpdateTemp, replacing files of the
    ''' same name. Unlike UnzipUPDFile, the archive is kept afterwards, and a missing archive is
    ''' skipped without any message.
    ''' </summary>
    Private Sub UnipStockGroupFiles()
        Dim sFNZip As String = gsAppPath & "DataUpdateFiles\SG.zip"
        If My.Computer.FileSystem.FileExists(sFNZip) Then
            Dim z As Ionic.Zip.ZipFile
            Dim en As Ionic.Zip.ZipEntry
            Try
                z = Ionic.Zip.ZipFile.Read(sFNZip)
                For Each en In z
                    If File.Exists(gsAppPath & "DataUpdateTemp\" & en.FileName) Then
                        File.Delete(gsAppPath & "DataUpdateTemp\" & en.FileName)
                    End If
                    en.Extract(gsAppPath & "DataUpdateTemp")
                Next
                z.Dispose()
                en = Nothing
                z = Nothing
            Catch ex As Exception
                en = Nothing
                z = Nothing
                MsgBox("Error opening archive SG.ZIP - Terminating data updation...")
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Makes two passes over the date range, first MCX and then NCDEX, each reading the file named
    ''' for the day before each date as mcx or ncdex plus yyyyMMdd. During the MCX pass, the ca rtf
    ''' report for the date itself, not the day before, is moved into CommodityAssist. mcolTickers
    ''' is cleared per day so contract numbering starts again at 01.
    ''' </summary>
    Private Sub ProcessCommoditiesMarket()
        Dim dt As Date = mdtFromDate
        While dt <= mdtToDate
            mcolTickers.Clear()
            Dim dtP As Date = dt
            dtP = dt.AddDays(-1)
            Dim sFN As String = gsAppPath & "DataUpdateTemp\mcx" & Format(dtP, "yyyyMMdd") & ".txt"
            Application.DoEvents()
            Application.DoEvents()
            If mbStop Then Exit Sub
            Dim sHead As String = "Updating MCX for: " & Format(dtP, "dd.MM.yyyy")
            If My.Computer.FileSystem.FileExists(sFN) Then
                lstErrors.Items.Insert(0, sHead)
                WriteToReport(sHead & " - Success")
                ProcessContentsCommodities(sFN, Format(dtP, "dd.MM.yyyy"), enmActExchange.eaeMCX)
            Else
                WriteToReport(sHead & " - No File")
            End If
            Application.DoEvents()
            Application.DoEvents()
            If mbStop Then Exit Sub
            If System.IO.File.Exists( _
                    gsAppPath & "DataUpdateTemp\ca" & Format(dt, "ddMMyyyy") & ".rtf") Then
                Try
                    If My.Computer.FileSystem.DirectoryExists(gsAppPath & "CommodityAssist") = False Then
                        My.Computer.FileSystem.CreateDirectory(gsAppPath & "CommodityAssist")
                    End If
                    If System.IO.File.Exists( _
                                gsAppPath & "CommodityAssist\ca" & Format(dt, "ddMMyyyy") & ".rtf") Then
                        My.Computer.FileSystem.DeleteFile(gsAppPath & "CommodityAssist\ca" & Format(dt, "ddMMyyyy") & ".rtf")
                    End If
                    My.Computer.FileSystem.MoveFile( _
                            gsAppPath & "DataUpdateTemp\ca" & Format(dt, "ddMMyyyy") & ".rtf", _
                            gsAppPath & "CommodityAssist\ca" & Format(dt, "ddMMyyyy") & ".rtf")
                Catch ex As Exception
                    WriteToReport(ex.Message)
                End Try
            End If
            dt = dt.AddDays(1)
        End While

        dt = mdtFromDate
        While dt <= mdtToDate
            mcolTickers.Clear()
            Dim dtP As Date = dt
            dtP = dt.AddDays(-1)
            Dim sFN As String = gsAppPath & "DataUpdateTemp\ncdex" & Format(dtP, "yyyyMMdd") & ".txt"
            Application.DoEvents()
            Application.DoEvents()
            If mbStop Then Exit Sub
            Dim sHead As String = "Updating NCDEX for: " & Format(dtP, "dd.MM.yyyy")
            If My.Computer.FileSystem.FileExists(sFN) Then
                lstErrors.Items.Insert(0, sHead)
                WriteToReport(sHead & " - Success")
                ProcessContentsCommodities(sFN, Format(dtP, "dd.MM.yyyy"), enmActExchange.eaeNCDEX)
            Else
                WriteToReport(sHead & " - No File")
            End If
            Application.DoEvents()
            Application.DoEvents()
            If mbStop Then Exit Sub
            dt = dt.AddDays(1)
        End While
    End Sub

    ''' <summary>
    ''' Reads a tab-separated MCX or NCDEX file, with the same column layout as the Forex file, and
    ''' passes each row to AddToFile under the MCX or NCDEX folder. Reading stops at the first blank
    ''' line and the file is then deleted; an exception closes the reader and rethrows, which leaves
    ''' the file. For any other exchange, the first row with a symbol is reported and jumps to
    ''' Failed, which closes the reader and deletes the file.
    ''' </summary>
    Private Sub ProcessContentsCommodities(ByVal sFilename As String, _
                                ByVal sDate As String, _
                                ByVal Exch As enmActExchange)
        Dim tok As Object
        Dim dOpen, dHigh, dLow, dClose, dVol, dOI As Single
        Dim bBadFile As Boolean = False
        Dim sSymbol As String = ""
        Dim sSecName As String = ""
        Dim fd As New FileData
        Dim fi As System.IO.FileInfo = _
                    My.Computer.FileSystem.GetFileInfo(sFilename)
        Dim lDate As Long
        Dim sy As StreamReader
        Dim sLine As String

        SetPBMax(fi.Length)

        sy = New StreamReader(sFilename)
        Try
        sLine = sy.ReadLine()
        If sLine = "" Then
            bBadFile = True
        End If
        While bBadFile = False
            SetPB(sLine.Length)
            tok = sLine.Split(Chr(9))
            Dim sOptionStock As String = tok(2)
            sSecName = tok(1)
            sSecName = sSecName.Trim()
            lDate = Convert.ToInt32(tok(0))
            If lDate = 20091221 And sSecName = "CRUDEOIL" Then
                Debug.Print("A")
            End If
            lblStatus.Text = sOptionStock
            lblStatus.Refresh()
            Application.DoEvents()
            If sOptionStock <> "" Then
                dOpen = Val(tok(3))
                dLow = Val(tok(4))
                dHigh = Val(tok(5))
                dClose = Val(tok(6))
                dVol = Val(tok(7))
                dOI = Val(tok(8))

                Dim sTargetFile As String
                If Exch = enmActExchange.eaeMCX Then
                    sTargetFile = gsFendadexDataPath & "MCX\"
                ElseIf Exch = enmActExchange.eaeNCDEX Then
                    sTargetFile = gsFendadexDataPath & "NCDEX\"
                Else
                    WriteToReport("ProcessContentsCommodities: Invalid Exchange")
                    GoTo Failed
                End If
                ' As in the Forex reader, the low and high variables are passed in the high and
                ' low parameter positions, so column 4 becomes the bar's high and column 5 its
                ' low. The column 2 symbol is used by AddToFile as both symbol and name of the
                ' security.
                AddToFile(lDate, sTargetFile, sSecName, sOptionStock, _
                                dOpen, dLow, dHigh, dClose, dVol, dOI)
            End If
            tok = Nothing
            sLine = sy.ReadLine()
            If sLine = "" Then
                bBadFile = True
            End If
        End While
        Catch ex As Exception
            sy.Close()
            Throw
        End Try
Failed:
        sy.Close()

        Try
            My.Computer.FileSystem.DeleteFile(sFilename)
        Catch ex As Exception
            WriteToReport("Deleting File " & sDate & " - Error")
            WriteToReport(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a running count per symbol from mcolTickers: 1 the first time a symbol is seen since
    ''' the last Clear, then 2, 3 and so on. A key that is not present makes the Collection indexer
    ''' throw, and the Catch then adds a new ComCount with count 1, which is the usual first-time
    ''' path.
    ''' </summary>
    Private Function GetDirNumber(ByVal sCom As String) As Integer
        Dim cc As ComCount
        Try
            cc = mcolTickers(sCom)
            If Not cc Is Nothing Then
                cc.nCount += 1
                Return (cc.nCount)
            Else
                cc = New ComCount
                cc.sCommodity = sCom
                cc.nCount = 1
                mcolTickers.Add(cc, sCom)
                Return (1)
            End If
        Catch ex As Exception
            cc = New ComCount
            cc.sCommodity = sCom
            cc.nCount = 1
            mcolTickers.Add(cc, sCom)
            Return (1)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as AddToFileForex, writing one daily bar into sTarget plus the two-digit number
    ''' from GetDirNumber. This version sorts the security after each update or creation, and it
    ''' closes the reader when the symbol is not found, before creating the security.
    ''' </summary>
    Private Sub AddToFile(ByVal lDate As Long, _
                        ByVal sTarget As String, _
                        ByRef sSymbol As String, _
                        ByVal sCommodity As String, _
                        ByVal dOp As Single, _
                        ByVal dH As Single, _
                        ByVal dL As Single, _
                        ByVal dC As Single, _
                        ByVal dV As Single, _
                        ByVal dOI As Single)
        Dim nDirNo As Integer
        nDirNo = GetDirNumber(sCommodity)
        sTarget &= Format(nDirNo, "00") & "\"

        ' The folder number is taken before this check, so a zero-volume row still moves later
        ' rows for the same commodity to the next folder.
        If dV = 0 Then
            Exit Sub
        End If

        On Error Resume Next
        reader.OpenDirectory(sTarget)
        If Err.Number = 1617 Then
            WriteToReport("Directory contains no metastock files: " & _
                                sTarget & ". Creating Metastock folder.")
        Else
            If reader.iMaRecordsLeft > 0 Then
                On Error Resume Next
                If reader.bSymbolExists(sCommodity) Then
                    reader.CloseDirectory()
                    writer.OpenDirectory(sTarget)
                    writer.OpenSecurityBySymbol(sCommodity)
                    If writer.bDateExists(lDate) Then
                        writer.ChangePriceFields(lDate, -1, -1, dOp, dH, dL, dC, dV, dOI)
                    Else
                        writer.AppendDataRec(lDate, -1, dOp, dH, dL, dC, dV, dOI)
                    End If
                    writer.SortEx()
                    writer.CloseSecurity()
                    writer.CloseDirectory()
                    Exit Sub
                End If
                ' Closing the reader here releases the folder before NotExists opens it with the
                ' writer.
                reader.CloseDirectory()
            Else
                GoTo Failed
            End If
        End If
NotExists:
        Err.Clear()
RecreateSecurity:
        writer.OpenDirectory(sTarget)
        If Err.Number = 0 Or _
                Err.Number = 1617 Then
            'write new
            writer.AppendSecurity(sCommodity, sCommodity, PERIODICITY.PERIOD_DAILY)
            writer.AppendDataRec(lDate, -1, dOp, dH, dL, dC, dV, dOI)
            writer.Sort()
            writer.CloseSecurity()
            writer.CloseDirectory()
            Exit Sub
        Else
            Debug.WriteLine("Error Creating security: " & _
                            sCommodity & "/" & sCommodity & "-" & Err.Description)
            Exit Sub
        End If
Failed:
        If Not reader Is Nothing Then
            reader.CloseDirectory()
        End If
    End Sub

    ''' <summary>
    ''' Writes one daily bar for a BSE, NSE, Index, NSEF, NSEO or DFM security. It picks the folder
    ''' from the exchange and updates the security in place if its symbol is listed there. Otherwise
    ''' futures, options and index securities are created directly, while the others are first
    ''' searched for across the exchange tree with MLSecurityFinder and created only as a fallback.
    ''' New non-option securities are also added to QuickSearch. Returns True only when a non-index
    ''' row with zero volume was skipped.
    ''' </summary>
    Private Function UpdateStockData( _
                     ByVal sStockCode As String, _
                     ByVal sStockName As String, _
                     ByVal Exch As enmActExchange, _
                     ByVal lDate As Long, _
                     ByVal nTime As Integer, _
                     ByVal dOpen As Single, _
                     ByVal dHigh As Single, _
                     ByVal dLow As Single, _
                     ByVal dClose As Single, _
                     ByVal dVolume As Single, _
                     ByVal dOI As Single, _
                     ByVal FutureLocation As enmFutureLocation, _
                     ByVal sOptionsDir As String) As Boolean
        Dim newsecf As METALIBLib.MLSecurityFinder
        Dim sTargetDir As String = ""
        Dim sTargetSubDir As String = ""
        Dim bNewLocation As Boolean = False
        Dim sGroupName As String = ""
        Dim bSkipFlg As Boolean = False

        ' Index rows are kept even with zero volume; every other exchange drops such rows.
        If Exch <> enmActExchange.eaeIndex Then
            If dVolume = 0 Then
                bSkipFlg = True
                Return (bSkipFlg)
            End If
        End If

        If Exch = enmActExchange.eaeBSE Then
            sGroupName = "BSE"
            sTargetDir = gsFendadexDataPath & "BSE"
            ' BSE and NSE securities live in a subfolder named by the upper-cased first letter of
            ' the name. A name starting with a digit goes to A, so a name starting with 3 goes to
            ' A and one starting with r goes to R. An empty name makes Substring throw.
            If Not IsNumeric(sStockName.Substring(0, 1)) Then
                sTargetSubDir = sTargetDir & "\" & sStockName.Substring(0, 1).ToUpper()
            Else
                sTargetSubDir = sTargetDir & "\A"
            End If
        ElseIf Exch = enmActExchange.eaeNSE Then
            sGroupName = "NSE"
            sTargetDir = gsFendadexDataPath & "NSE"
            If Not IsNumeric(sStockName.Substring(0, 1)) Then
                sTargetSubDir = sTargetDir & "\" & sStockName.Substring(0, 1).ToUpper()
            Else
                sTargetSubDir = sTargetDir & "\A"
            End If
        ElseIf Exch = enmActExchange.eaeIndex Then
            sGroupName = "Index"
            sTargetDir = gsFendadexDataPath & "Index"
            sTargetSubDir = sTargetDir
        ElseIf Exch = enmActExchange.eaeNSEFutures Then
            sGroupName = "NSEFutures"
            If FutureLocation = enmFutureLocation.eflNear Then
                sTargetDir = gsFendadexDataPath & "NSEFutures\NearMonth"
            ElseIf FutureLocation = enmFutureLocation.eflMid Then
                sTargetDir = gsFendadexDataPath & "NSEFutures\MidMonth"
            ElseIf FutureLocation = enmFutureLocation.eflFar Then
                sTargetDir = gsFendadexDataPath & "NSEFutures\FarMonth"
            End If
            sTargetSubDir = sTargetDir
        ElseIf Exch = enmActExchange.eaeNSEOptions Then
            ' Options go to NSEOptions\sOptionsDir\Put when the ninth character of the name is P,
            ' and to Call otherwise. Creating either folder marks the location as new, so the
            ' master lookup below is skipped.
            sTargetDir = gsFendadexDataPath & "NSEOptions\" & sOptionsDir
            If My.Computer.FileSystem.DirectoryExists(sTargetDir) = False Then
                WriteToReport("Creating directory: " & sTargetDir)
                My.Computer.FileSystem.CreateDirectory(sTargetDir)
                bNewLocation = True
            End If
            If sTargetDir.EndsWith("\") = False Then
                sTargetDir &= "\"
            End If
            If sStockName.Substring(8, 1).ToUpper() = "P" Then
                sTargetDir &= "Put"
            Else
                sTargetDir &= "Call"
            End If
            If My.Computer.FileSystem.DirectoryExists(sTargetDir) = False Then
                WriteToReport("Creating directory: " & sTargetDir)
                My.Computer.FileSystem.CreateDirectory(sTargetDir)
                bNewLocation = True
            End If
            sTargetSubDir = sTargetDir
        ElseIf Exch = enmActExchange.eaeDFM Then
            sTargetDir = gsFendadexDataPath & "DFM"
            sTargetSubDir = sTargetDir
        End If

        ' Fast path: look the symbol up in the master list of the exact target folder. Error 1617
        ' jumps straight to AddNewSec.
        If bNewLocation = False Then
            On Error Resume Next
            reader.OpenDirectory(sTargetSubDir)
            If Err.Number = 1617 Then
                WriteToReport("Directory contains no metastock files")
                reader.CloseDirectory()
                GoTo AddNewSec
            End If
            If reader.iMaRecordsLeft > 0 Then
                On Error Resume Next
                ' For an existing symbol, the reader is closed before the writer opens the folder.
                ' A date that is already present is overwritten; a new date is appended and the
                ' security re-sorted.
                If reader.bSymbolExists(sStockCode) Then
                    reader.CloseDirectory()
                    writer.OpenDirectory(sTargetSubDir)
                    writer.OpenSecurityBySymbol(sStockCode)
                    If writer.bDateExists(lDate) Then
                        writer.ChangePriceFields(lDate, -1, -1, dOpen, dHigh, dLow, dClose, dVolume, dOI)
                    Else
                        writer.AppendDataRec(lDate, -1, dOpen, dHigh, dLow, dClose, dVolume, dOI)
                        writer.SortEx()
                    End If
                    writer.CloseSecurity()
                    writer.CloseDirectory()
                    Return (bSkipFlg)
                End If
            End If
            reader.CloseDirectory()
        End If

        ' Futures, options and index have one fixed folder each, so a symbol not found there is
        ' created at once without searching subfolders.
        If Exch = enmActExchange.eaeNSEFutures Or _
            Exch = enmActExchange.eaeNSEOptions Or _
            Exch = enmActExchange.eaeIndex Then
            WriteToReport("Creating security: " & sStockCode & "/" & _
                    sStockName)
            writer.OpenDirectory(sTargetSubDir)
            If Err.Number = 0 Then
                If Exch <> enmActExchange.eaeNSEOptions Then
                    InsertInQSDB(sGroupName, _
                                 sStockName, _
                                 sStockCode, _
                                 sTargetSubDir)
                End If
                writer.AppendSecurity(sStockCode, sStockName, PERIODICITY.PERIOD_DAILY)
                writer.AppendDataRec(lDate, -1, dOpen, dHigh, dLow, dClose, dVolume, dOI)
                writer.SortEx()
                writer.CloseSecurity()
                writer.CloseDirectory()
                Return (bSkipFlg)
            Else
                WriteToReport("Error Creating security: " & _
                                sStockCode & "/" & sStockName & "-" & _
                                Err.Description & "-" & Err.Number.ToString())
                writer.CloseDirectory()
                Return (bSkipFlg)
            End If
        End If

        ' For BSE, NSE and DFM the symbol may sit in another letter subfolder, so MLSecurityFinder
        ' scans sTargetDir and its subfolders, and the bar is written in whichever folder holds
        ' it. From here an error jumps to RecreateSecurity.
        On Error GoTo RecreateSecurity
        newsecf = New METALIBLib.MLSecurityFinderClass
        WriteToReport("Finding Security: " & sStockCode)

        newsecf.bDisplaySearchDialog = False
        newsecf.bScanSubDirectories = True
        newsecf.FindSecurity(sStockCode, sTargetDir)
        sTargetSubDir = IO.Path.GetDirectoryName(newsecf.SecFileName)
        writer.OpenDirectory(sTargetSubDir)

        writer.OpenSecurityByFilename(newsecf.SecFileName)
        If writer.bDateExists(lDate) Then
            writer.ChangePriceFields(lDate, -1, -1, dOpen, dHigh, dLow, dClose, dVolume, dOI)
        Else
            writer.AppendDataRec(lDate, -1, dOpen, dHigh, dLow, dClose, dVolume, dOI)
        End If
        writer.WriteFirstLastDate(0, 0)
        writer.SortEx()
        writer.CloseSecurity()
        writer.CloseDirectory()
        newsecf.DestroySearchDialog()
        Return (bSkipFlg)
RecreateSecurity:
        ' Error 1603 from the search leads on to AddNewSec, which creates the security; any other
        ' error returns without writing the bar.
        If Err.Number = 1603 Then
            newsecf.DestroySearchDialog()
        Else
            Return (bSkipFlg)
        End If
AddNewSec:
        ' AddNewSec creates the security in sTargetSubDir, the subfolder chosen above, after
        ' closing anything the writer still holds. Unlike the other creation path, it does not
        ' sort.
        On Error Resume Next
        WriteToReport("Creating security (AddNewSec): " & sStockCode & "/" & _
                        sStockName)
        If Not writer Is Nothing Then
            writer.CloseSecurity()
            writer.CloseDirectory()
        End If
        writer.OpenDirectory(sTargetSubDir)
        If Exch <> enmActExchange.eaeNSEOptions Then
            InsertInQSDB(sGroupName, _
                            sStockName, _
                            sStockCode, _
                            sTargetSubDir)
        End If
        writer.AppendSecurity(sStockCode, sStockName, PERIODICITY.PERIOD_DAILY)
        writer.AppendDataRec(lDate, -1, dOpen, dHigh, dLow, dClose, dVolume, dOI)
        writer.CloseSecurity()
        writer.CloseDirectory()
        Return (bSkipFlg)
    End Function

    ''' <summary>
    ''' Sets the progress bar range to 0 through nMax and resets its value; a zero or negative size
    ''' gives an empty range.
    ''' </summary>
    Private Sub SetPBMax(ByVal nMax As Integer)
        If nMax > 0 Then
            pb.Maximum = nMax
        Else
            pb.Maximum = 0
        End If
        pb.Value = 0
    End Sub

    ''' <summary>
    ''' Advances the bar by n only when the result stays within Minimum and Maximum. With Maximum
    ''' 1000 and Value 990, a step of 20 is skipped, so the bar stops short instead of throwing.
    ''' </summary>
    Private Sub SetPB(ByVal n As Integer)
        If (pb.Value + n >= pb.Minimum And pb.Value + n <= pb.Maximum) Then
            pb.Value += n
            pb.Refresh()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Returns the file name FindSecurity gives for sStockCode within a folder chosen from exch, or
    ''' an empty string if no folder applies. The tests compare integer values, so an enmActExchange
    ''' passed in selects BSE for 0, NSE for 1, the NSEFutures slot given by FutureLocation for 2,
    ''' and Index for 4; other values return empty. sSubDir is appended with no separator, so it
    ''' must start with a backslash to name a subfolder.
    ''' </summary>
    Private Function GetStockFilename( _
                        ByVal sStockCode As String, _
                        ByVal exch As frmMain.enmExchange, _
                        ByVal FutureLocation As frmMain.enmFutureLocation, _
                        ByVal sSubDir As String) As String
        Dim sRes As String = ""
        Dim src As String = sRes
        If exch = enmExchange.eeCAPITALMKT Then
            sRes = gsFendadexDataPath & "BSE" & sSubDir
        ElseIf exch = enmExchange.eeCOMMIDITIES Then
            sRes = gsFendadexDataPath & "NSE" & sSubDir
        ElseIf exch = enmExchange.eeAll Then
            If FutureLocation = enmFutureLocation.eflNear Then
                sRes = gsFendadexDataPath & "NSEFutures\NearMonth"
            ElseIf FutureLocation = enmFutureLocation.eflMid Then
                sRes = gsFendadexDataPath & "NSEFutures\MidMonth"
            ElseIf FutureLocation = enmFutureLocation.eflFar Then
                sRes = gsFendadexDataPath & "NSEFutures\FarMonth"
            End If
        ElseIf exch = enmActExchange.eaeIndex Then
            sRes = gsFendadexDataPath & "Index"
        End If
        If sRes <> "" Then
            src = FindSecurity(sStockCode, sRes)
        End If
        Return (src)
    End Function

    ''' <summary>
    ''' Merges the history of sSourceSymbol into sTargetSymbol; nothing happens if either security
    ''' is not found. A temporary security TEMP000 is built in the target's folder, first from the
    ''' source records and then from the target records, and each date is taken from the first file
    ''' that has it, so the source wins on overlapping dates. The target is then deleted and TEMP000
    ''' is renamed to the target symbol with the target's original name.
    ''' </summary>
    Private Sub MergeStock( _
                        ByVal sSourceSymbol As String, _
                        ByVal sTargetSymbol As String, _
                        ByVal Exch As enmActExchange, _
                        ByVal FutureLocation As enmFutureLocation, _
                        ByVal sSourceDir As String, _
                        ByVal sTargetDir As String)
        Dim sMsg As String = "Merging: " & sSourceSymbol & " with " & _
                                sTargetSymbol
        If FutureLocation <> enmFutureLocation.eflNone Then
            Select Case FutureLocation
                Case enmFutureLocation.eflNear
                    sMsg &= " (Near)"
                Case enmFutureLocation.eflMid
                    sMsg &= " (Mid)"
                Case enmFutureLocation.eflFar
                    sMsg &= " (Far)"
            End Select
        End If

        lstErrors.Items.Insert(0, sMsg)
        WriteToReport(sMsg)

        Dim sSFN As String = GetStockFilename(sSourceSymbol, Exch, FutureLocation, sSourceDir)
        Dim sTFN As String = GetStockFilename(sTargetSymbol, Exch, FutureLocation, sTargetDir)
        If sSFN = "" Or sTFN = "" Then
            Exit Sub
        End If

        Dim fi As System.IO.FileInfo = New FileInfo(sTFN)

        writer.OpenDirectory(fi.DirectoryName)
        ' Any existing TEMP000 is removed first so that AppendSecurity creates a fresh one.
        If writer.bSymbolExists("TEMP000") Then
            writer.DeleteSecurity("TEMP000")
        End If

        reader.OpenSecurityByFilename(sSFN)
        On Error Resume Next
        ' The temporary security takes the source's periodicity.
        writer.AppendSecurity("TEMP000", "Intermediate", reader.MaPeriodicity)
        If Err.Number <> 0 Then
        End If
        Err.Clear()

        While reader.iSeRecordsLeft > 0
            reader.ReadDay()
            lblStatus.Text = sMsg & " - " & reader.iSeDate.ToString()
            lblStatus.Refresh()
            Application.DoEvents()
            Err.Clear()

            If Not (writer.bDateExists(reader.iSeDate)) Then
                writer.AppendDataRec( _
                        reader.iSeDate, 0, reader.dSeOpen, reader.dSeHigh, _
                        reader.dSeLow, reader.dSeClose, reader.dSeVolume, _
                        reader.dSeOpenInterest)
            End If
            Application.DoEvents()
        End While
        reader.CloseSecurity()
        reader.CloseDirectory()

        reader.OpenSecurityByFilename(sTFN)
        ' The target's name is saved before the target is deleted, so the renamed TEMP000 keeps
        ' that name.
        Dim sTFNOrgName As String = RemoveUnPrintableChars(reader.sMaSecName)
        While reader.iSeRecordsLeft > 0
            reader.ReadDay()
            lblStatus.Text = sMsg & " - " & reader.iSeDate.ToString()
            lblStatus.Refresh()
            Application.DoEvents()
            Err.Clear()

            If Not (writer.bDateExists(reader.iSeDate)) Then
                writer.AppendDataRec( _
                        reader.iSeDate, 0, reader.dSeOpen, reader.dSeHigh, _
                        reader.dSeLow, reader.dSeClose, reader.dSeVolume, _
                        reader.dSeOpenInterest)
            End If
            Application.DoEvents()
        End While
        reader.CloseSecurity()
        reader.CloseDirectory()

        writer.CloseSecurity()
        writer.CloseDirectory()

        ' The folder is closed and reopened between the delete and the rename, so the rename works
        ' on the master list as it stands after the delete.
        writer.OpenDirectory(fi.DirectoryName)
        If writer.bSymbolExists(sTargetSymbol) Then
            writer.DeleteSecurity(sTargetSymbol)
        End If
        writer.CloseDirectory()

        writer.OpenDirectory(fi.DirectoryName)
        If writer.bSymbolExists("TEMP000") Then
            writer.ChangeSecurityRecord("TEMP000", sTFNOrgName, sTargetSymbol)
        End If
        writer.CloseDirectory()
    End Sub

    ''' <summary>
    ''' Reads a tab-separated BSE, NSE, Index, NSEF or NSEO file and sends each row to
    ''' UpdateStockData. Rows hold the date, symbol, name and prices. NSEO rows carry an extra
    ''' column: the option folder is in column 1, the option symbol in 2, the name in 3, and prices
    ''' start at 4. Reading stops at the first blank line and the file is then deleted.
    ''' </summary>
    Private Sub ProcessContents(ByVal sFilename As String, _
                                ByVal Exch As enmActExchange, _
                                ByVal sDate As String)
        Dim tok() As String
        Dim dOpen, dHigh, dLow, dClose, dVol, dOI As Single
        Dim bBadFile As Boolean = False
        Dim sSymbol As String = ""
        Dim sSymbolPr As String = ""
        Dim sSecName As String = ""
        Dim fd As New FileData
        Dim fi As System.IO.FileInfo = _
                    My.Computer.FileSystem.GetFileInfo(sFilename)
        Dim lDate As Long
        Dim sy As StreamReader
        Dim sLine As String
        Dim fl As frmMain.enmFutureLocation
        Dim nCount As Integer = 0
        Dim sPrevFut As String = ""

        ' fl is set here only for BSE, NSE and NSEO, and per row for NSEF. Index keeps the enum's
        ' default, eflNear, which UpdateStockData does not use for Index.
        If Exch = enmActExchange.eaeBSE Or _
            Exch = enmActExchange.eaeNSE Or _
            Exch = enmActExchange.eaeNSEOptions Then
            fl = frmMain.enmFutureLocation.eflNone
        End If

        SetPBMax(fi.Length)

        sy = New StreamReader(sFilename)
        sLine = sy.ReadLine()

        If Exch = enmActExchange.eaeNSEOptions Then
            If sLine = "RESETOPTIONS" Then
                lstErrors.Items.Insert(0, "Initialising Options folder")
                WriteToReport("Initialising Options folder")
                ' A first line of RESETOPTIONS in an options file recreates the NSEOptions folder
                ' before any row of that file is written.
                writer.CreateDirectoryEx(gsFendadexDataPath & "NSEOptions", True)
                sLine = sy.ReadLine()
            End If
        End If

        If sLine = "" Then
            bBadFile = True
        End If
        While bBadFile = False
            SetPB(sLine.Length)
            Try
                tok = Nothing
            Catch ex As Exception

            End Try
            tok = sLine.Split(Chr(9))
            If Exch = enmActExchange.eaeNSEOptions Then
                sSecName = tok(3)
                sSymbolPr = tok(2)
            Else
                sSecName = tok(2)
                sSymbolPr = ""
            End If
            sSymbol = tok(1)
            sSymbol = sSymbol.Trim()
            lDate = Convert.ToInt32(tok(0))
            lblStatus.Text = sSecName
            lblStatus.Refresh()
            Application.DoEvents()
            If sSymbol.StartsWith("524754") Or sSymbol.StartsWith("533399") Then
                Debug.Print("a")
            End If
            If sSecName <> "" Then
                If Exch = enmActExchange.eaeNSEOptions Then
                    dOpen = Val(tok(4))
                    dLow = Val(tok(5))
                    dHigh = Val(tok(6))
                    dClose = Val(tok(7))
                    dVol = Val(tok(8))
                    dOI = Val(tok(9))
                Else
                    If Exch = enmActExchange.eaeNSEFutures Then
                        dOpen = Val(tok(3))
                        dLow = Val(tok(4))
                        dHigh = Val(tok(5))
                        dClose = Val(tok(6))
                        dVol = Val(tok(7))
                        dOI = Val(tok(8))
                    Else
                        ' Cash and index files carry no open interest column, so dOI is stored as
                        ' 0. As in the other readers, column 4 lands in the high and column 5 in
                        ' the low parameter of UpdateStockData.
                        If Exch = enmActExchange.eaeBSE Or Exch = enmActExchange.eaeNSE Or _
                           Exch = enmActExchange.eaeIndex Then
                            dOpen = Val(tok(3))
                            dLow = Val(tok(4))
                            dHigh = Val(tok(5))
                            dClose = Val(tok(6))
                            dVol = Val(tok(7))
                            dOI = 0
                        End If
                    End If
                End If

                ' The futures slot comes from the row's position in a run of equal symbols: the
                ' first row goes to NearMonth, the second to MidMonth and the third to FarMonth. A
                ' fourth row in the run keeps the Far slot, since fl is not changed after the
                ' count reaches 3.
                If Exch = enmActExchange.eaeNSEFutures Then
                    If sSymbol <> sPrevFut Then
                        nCount = 1
                        sPrevFut = sSymbol
                    Else
                        nCount += 1
                    End If
                    If nCount = 1 Then
                        fl = frmMain.enmFutureLocation.eflNear
                    ElseIf nCount = 2 Then
                        fl = frmMain.enmFutureLocation.eflMid
                    ElseIf nCount = 3 Then
                        fl = frmMain.enmFutureLocation.eflFar
                    End If
                End If


                Try
                    If sSymbol = "532800" Then
                        Debug.Print("A")
                    End If

                    ' Any exception from UpdateStockData is reported and the next row is read; the
                    ' return value is not used.
                    If Exch = enmActExchange.eaeNSEOptions Then
                        UpdateStockData(sSymbolPr, sSecName, Exch, _
                                        lDate, 0, dOpen, dLow, dHigh, dClose, dVol, dOI, fl, sSymbol)
                    Else
                        UpdateStockData(sSymbol, sSecName, Exch, _
                                        lDate, 0, dOpen, dLow, dHigh, dClose, dVol, dOI, fl, "")
                    End If
                Catch ex As Exception
                    WriteToReport("Exxception in UpdateStockData " & ex.Message)
                End Try
            End If
            tok = Nothing
            sLine = sy.ReadLine()
            If sLine = "" Then
                bBadFile = True
            End If
        End While
        sy.Close()

        Try
            My.Computer.FileSystem.DeleteFile(sFilename)
        Catch ex As Exception
            WriteToReport("Deleting File " & sDate & " - Error")
            WriteToReport(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a comma-separated DFM file of symbol, name, close, open, two price columns and volume.
    ''' The bar date is not in the rows; it comes from sDate converted to a yyyyMMdd number and is
    ''' the same for every row. Names are cut to 15 characters before use.
    ''' </summary>
    Private Sub ProcessContentsDFM(ByVal sFilename As String, ByVal sDate As String)
        Dim tok() As String
        Dim dOpen, dHigh, dLow, dClose, dVol, dOI As Single
        Dim bBadFile As Boolean = False
        Dim sSymbol As String = ""
        Dim sSecName As String = ""
        Dim fd As New FileData
        Dim dt As DateTime = DateLibrary.ConvertDateInternalToVB(sDate)
        Dim lDate As Long = Val(Format(dt, "yyyyMMdd"))
        Dim fi As System.IO.FileInfo = _
                    My.Computer.FileSystem.GetFileInfo(sFilename)
        Dim sy As StreamReader
        Dim sLine As String
        Dim nCount As Integer = 0
        Dim sPrevFut As String = ""

        SetPBMax(fi.Length)

        sy = New StreamReader(sFilename)
        Try
        sLine = sy.ReadLine()

        If sLine = "" Then
            bBadFile = True
        End If
        While bBadFile = False
            SetPB(sLine.Length)

            tok = sLine.Split(Chr(44))
            sSymbol = tok(0).Trim()
            sSecName = tok(1).Trim()

            If sSecName.Length > 15 Then
                sSecName = sSecName.Substring(0, 15)
            End If

            lblStatus.Text = sSecName
            lblStatus.Refresh()
            Application.DoEvents()

            If sSecName <> "" Then
                dOpen = Val(tok(3))
                dLow = Val(tok(4))
                dHigh = Val(tok(5))
                dClose = Val(tok(2))
                dVol = Val(tok(6))
                dOI = 0
            End If

            UpdateStockData(sSymbol, sSecName, enmActExchange.eaeDFM, _
                            lDate, 0, dOpen, dLow, dHigh, dClose, dVol, dOI, enmFutureLocation.eflNone, "")
            tok = Nothing

            sLine = sy.ReadLine()
            If sLine = "" Then
                bBadFile = True
            End If
        End While
        Catch ex As Exception
            sy.Close()
            Throw
        End Try
        sy.Close()

        Try
            My.Computer.FileSystem.DeleteFile(sFilename)
        Catch ex As Exception
            WriteToReport("Deleting File " & sDate & " - Error")
            WriteToReport(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the security file name for sStockCode in sTargetPath, or an empty string. It first
    ''' walks the master list of that folder and matches symbols without regard to case. If that
    ''' fails and Err.Number then reads 1617, MLSecurityFinder searches the folder and its
    ''' subfolders, and its result is accepted only when its symbol equals sStockCode exactly,
    ''' including case.
    ''' </summary>
    Private Function FindSecurity(ByVal sStockCode As String, ByVal sTargetPath As String) As String
        Dim newsecf As New METALIBLib.MLSecurityFinder
        Dim sTargetSubDir As String = ""
        Try
            reader.OpenDirectory(sTargetPath)
            While reader.iMaRecordsLeft > 0
                reader.ReadMaster()
                If RemoveUnPrintableChars(reader.sMaSecSymbol).ToUpper() = _
                            sStockCode.ToUpper() Then
                    sTargetSubDir = reader.sMaSecFileName
                    Exit While
                End If
            End While
            ' The reader is closed on the success path; callers reopen it by file name afterwards.
            reader.CloseDirectory()
            newsecf = Nothing
            Return (sTargetSubDir)
        Catch ex As Exception
            WriteToReport(ex.Message)
            If Err.Number = 1617 Then
                sTargetSubDir = ""
                newsecf.bDisplaySearchDialog = False
                newsecf.bScanSubDirectories = True
                Try
                    newsecf.FindSecurity(sStockCode, sTargetPath)
                    If RemoveUnPrintableChars(newsecf.SecSymbol) <> _
                                sStockCode Then
                        newsecf.DestroySearchDialog()
                        newsecf = Nothing
                    Else
                        sTargetSubDir = newsecf.SecFileName
                        newsecf.DestroySearchDialog()
                        newsecf = Nothing
                    End If
                Catch ex1 As Exception
                    WriteToReport(ex1.Message)
                End Try
            End If
            Return (sTargetSubDir)
        End Try
    End Function

    ''' <summary>
    ''' Renames a security, and changes its symbol when sNewStockCode is given, both in the data
    ''' files and in QuickSearch. An empty new code becomes -1, which UpdateQSDB reads as name only
    ''' and which is also passed as is to ChangeSecurityRecord. MCX and NCDEX search folders 01 to
    ''' 10, BSE, NSE and Index search their exchange folder once, and NSEF searches NearMonth,
    ''' MidMonth and FarMonth. Other exchanges leave the folder empty and nothing is changed. The
    ''' result is True in every case.
    ''' </summary>
    Private Function NameChange( _
                    ByVal sStockCode As String, _
                    ByVal sStockName As String, _
                    ByVal sNewStockCode As String, _
                    ByVal Exch As enmActExchange) As Boolean
        Dim i As Integer
        Dim bRes As Boolean
        Dim sTargetDir As String = ""
        Dim sMsg As String = ""
        Dim sFN As String
        If sNewStockCode = "" Then
            sNewStockCode = "-1"
            sMsg = "Processing name change for: " & sStockCode
        Else
            sMsg = "Processing name & symbol change for: " & sStockCode
        End If
        bRes = True
        WriteToReport(sMsg)
        If Exch = enmActExchange.eaeMCX Or _
            Exch = enmActExchange.eaeNCDEX Then
            ' Every numbered folder that holds the symbol is changed, not just the first one
            ' found.
            For i = 1 To 10
                If Exch = enmActExchange.eaeMCX Then
                    sTargetDir = gsFendadexDataPath & "MCX\" & Format(i, "00")
                Else
                    sTargetDir = gsFendadexDataPath & "NCDEX\" & Format(i, "00")
                End If
                If sTargetDir <> "" Then
                    sFN = FindSecurity(sStockCode, sTargetDir)
                    If sFN <> "" Then
                        reader.OpenSecurityByFilename(sFN)
                        sMsg = "Changed from (" & RemoveUnPrintableChars(reader.sMaSecName) & "/" & _
                                        RemoveUnPrintableChars(reader.sMaSecSymbol) & _
                                ") to (" & sStockName & "/" & sNewStockCode & ")"
                        reader.CloseSecurity()

                        writer.OpenSecurityByFilename(sFN)
                        writer.ChangeSecurityRecord(sStockCode, sStockName, sNewStockCode)
                        writer.CloseSecurity()
                        writer.CloseDirectory()

                        UpdateQSDB(sStockCode, sStockName, sNewStockCode, False, sTargetDir)

                        WriteToReport(sMsg)
                    Else
                        WriteToReport("NameChange: " & sStockCode & ". No such security.")
                    End If
                End If
            Next
        Else
            If Exch = enmActExchange.eaeBSE Then
                sTargetDir = gsFendadexDataPath & "BSE"
            ElseIf Exch = enmActExchange.eaeNSE Then
                sTargetDir = gsFendadexDataPath & "NSE"
            ElseIf Exch = enmActExchange.eaeIndex Then
                sTargetDir = gsFendadexDataPath & "Index"
            End If
            For i = 1 To 3
                If Exch = enmActExchange.eaeNSEFutures Then
                    If i = 1 Then
                        sTargetDir = gsFendadexDataPath & "NSEFutures\NearMonth"
                    ElseIf i = 2 Then
                        sTargetDir = gsFendadexDataPath & "NSEFutures\MidMonth"
                    ElseIf i = 3 Then
                        sTargetDir = gsFendadexDataPath & "NSEFutures\FarMonth"
                    End If
                End If

                If sTargetDir <> "" Then
                    sFN = FindSecurity(sStockCode, sTargetDir)
                    If sFN <> "" Then
                        reader.OpenSecurityByFilename(sFN)
                        sMsg = "Changed from (" & RemoveUnPrintableChars(reader.sMaSecName) & "/" & _
                                        RemoveUnPrintableChars(reader.sMaSecSymbol) & _
                                ") to (" & sStockName & "/" & sNewStockCode & ")"
                        reader.CloseSecurity()

                        writer.OpenSecurityByFilename(sFN)
                        writer.ChangeSecurityRecord(sStockCode, sStockName, sNewStockCode)
                        writer.CloseSecurity()
                        writer.CloseDirectory()

                        UpdateQSDB(sStockCode, sStockName, sNewStockCode, False, sTargetDir)

                        WriteToReport(sMsg)
                    Else
                        WriteToReport("NameChange: " & sStockCode & ". No such security.")
                    End If
                End If
                ' Only NSEF needs all three passes; for the other exchanges the loop ends after
                ' its first pass.
                If Exch <> enmActExchange.eaeNSEFutures Then
                    Exit For
                End If
            Next
        End If

        Return (bRes)
    End Function

    ''' <summary>
    ''' Keeps QuickSearch in step with the data files. With bDelete it removes the row for
    ''' sStockCode and sTargetPath; otherwise it updates the name, and also the code unless
    ''' sNewStockCode is the -1 marker. Rows are matched on both StockCode and FilePath, so only
    ''' rows stored with exactly sTargetPath change. Errors are reported together with the SQL that
    ''' failed.
    ''' </summary>
    Private Sub UpdateQSDB( _
                ByVal sStockCode As String, _
                ByVal sStockName As String, _
                ByVal sNewStockCode As String, _
                ByVal bDelete As Boolean, _
                ByVal sTargetPath As String)
        Dim sSQL As String = ""
        Try
            If bDelete Then
                sSQL = "DELETE FROM QuickSearch WHERE StockCode = " & _
                            DataLibrary.EncloseStrInQuotes(sStockCode)
                sSQL &= " AND FilePath = " & DataLibrary.EncloseStrInQuotes(sTargetPath)
                OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr)
            Else
                If sNewStockCode <> "-1" Then
                    sSQL = "UPDATE QuickSearch SET StockName = " & _
                                DataLibrary.EncloseStrInQuotes(sStockName) & _
                                ", StockCode = " & _
                               DataLibrary.EncloseStrInQuotes(sNewStockCode) & _
                               " WHERE StockCode = " & _
                                 DataLibrary.EncloseStrInQuotes(sStockCode)
                Else
                    sSQL = "UPDATE QuickSearch SET StockName = " & _
                                DataLibrary.EncloseStrInQuotes(sStockName) & _
                                " WHERE StockCode = " & _
                                DataLibrary.EncloseStrInQuotes(sStockCode)
                End If
                sSQL &= " AND FilePath = " & DataLibrary.EncloseStrInQuotes(sTargetPath)
                OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr)
            End If

        Catch ex As Exception
            WriteToReport(ex.Message & "/" & sSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a QuickSearch row holding the exchange group name, stock name, code and the folder the
    ''' security was written to. It does not check for an existing row first.
    ''' </summary>
    Private Sub InsertInQSDB(ByVal sExch As String, _
                             ByVal sStockName As String, _
                             ByVal sStockCode As String, _
                             ByVal sFilePath As String)
        Dim sSQL As String = ""
        Dim sVals As String = ""
        Dim sCols As String = ""
        Try
            sCols = "Exchange"
            DataLibrary.BuildSQLForInsert(sSQL, sVals, sCols, DataLibrary.EncloseStrInQuotes(sExch))
            sCols = "StockName"
            DataLibrary.BuildSQLForInsert(sSQL, sVals, sCols, DataLibrary.EncloseStrInQuotes(sStockName))
            sCols = "StockCode"
            DataLibrary.BuildSQLForInsert(sSQL, sVals, sCols, DataLibrary.EncloseStrInQuotes(sStockCode))
            sCols = "FilePath"
            DataLibrary.BuildSQLForInsert(sSQL, sVals, sCols, DataLibrary.EncloseStrInQuotes(sFilePath))
            sSQL = "INSERT INTO QuickSearch " & sSQL & " VALUES " & sVals
            OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr)
        Catch ex As Exception
            WriteToReport(ex.Message & "/" & sSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes sStockCode from the folder where FindSecurity locates it and removes its QuickSearch
    ''' row for the searched folder. BSE, NSE and Index make one pass, and NSEF makes three over the
    ''' month folders. Other exchanges, including MCX and NCDEX, match no folder and delete nothing.
    ''' Returns True in every case.
    ''' </summary>
    Private Function DeleteSecurity( _
                    ByVal sStockCode As String, _
                    ByVal Exch As enmActExchange) As Boolean
        Dim i As Integer
        Dim bRes As Boolean
        Dim sTargetDir As String = ""
        Dim sFN As String
        Dim fi As FileInfo
        bRes = True
        WriteToReport("Deleting security: " & sStockCode)
        If Exch = enmActExchange.eaeBSE Then
            sTargetDir = gsFendadexDataPath & "BSE"
        ElseIf Exch = enmActExchange.eaeNSE Then
            sTargetDir = gsFendadexDataPath & "NSE"
        ElseIf Exch = enmActExchange.eaeIndex Then
            sTargetDir = gsFendadexDataPath & "Index"
        End If
        For i = 1 To 3
            If Exch = enmActExchange.eaeNSEFutures Then
                If i = 1 Then
                    sTargetDir = gsFendadexDataPath & "NSEFutures\NearMonth"
                ElseIf i = 2 Then
                    sTargetDir = gsFendadexDataPath & "NSEFutures\MidMonth"
                ElseIf i = 3 Then
                    sTargetDir = gsFendadexDataPath & "NSEFutures\FarMonth"
                End If
            End If

            If sTargetDir <> "" Then
                sFN = FindSecurity(sStockCode, sTargetDir)
                If sFN <> "" Then
                    fi = My.Computer.FileSystem.GetFileInfo(sFN)
                    ' The writer opens the directory that actually holds the file, which may be a
                    ' subfolder below sTargetDir.
                    writer.OpenDirectory(fi.DirectoryName)
                    writer.DeleteSecurity(sStockCode)
                    writer.CloseDirectory()

                    fi = Nothing

                    UpdateQSDB(sStockCode, "", "", True, sTargetDir)
                Else
                    WriteToReport("Deleting security: " & sStockCode & ". No such security.")
                End If
            End If
            If Exch <> enmActExchange.eaeNSEFutures Then
                Exit For
            End If
        Next
        Return (bRes)
    End Function

    ''' <summary>
    ''' Applies a split adjustment to one security, but only if its close on lDate2 still equals
    ''' dRefPrice; otherwise it reports the security as already adjusted. The comparison rounds the
    ''' absolute difference with Convert.ToInt16, so a close of 100.4 against 100 matches and 100.6
    ''' does not. BSE, NSE and Index use their exchange folder and NSEF the folder for FLoc; any
    ''' other exchange does nothing.
    ''' </summary>
    Private Function Split(ByVal sStockCode As String, _
                            ByVal dRatio1 As Single, _
                            ByVal dRatio2 As Single, _
                            ByVal lDate1 As Long, _
                            ByVal lDate2 As Long, _
                            ByVal dRefPrice As Single, _
                            ByVal Exch As enmActExchange, _
                            ByVal FLoc As enmFutureLocation) As Boolean
        Dim sTargetDir As String = ""
        Dim sMsg As String = ""
        Dim bMatchPrice As Boolean
        Dim bRes As Boolean

        bRes = True

        sMsg = "Adjusting: " & sStockCode

        If Exch = enmActExchange.eaeBSE Then
            sTargetDir = gsFendadexDataPath & "BSE"
        ElseIf Exch = enmActExchange.eaeNSE Then
            sTargetDir = gsFendadexDataPath & "NSE"
        End If
        If Exch = enmActExchange.eaeIndex Then
            sTargetDir = gsFendadexDataPath & "Index"
        End If

        bMatchPrice = False
        If Exch = enmActExchange.eaeNSEFutures Then
            If FLoc = enmFutureLocation.eflNear Then
                sTargetDir = gsFendadexDataPath & "NSEFutures\NearMonth"
            ElseIf FLoc = enmFutureLocation.eflMid Then
                sTargetDir = gsFendadexDataPath & "NSEFutures\MidMonth"
            ElseIf FLoc = enmFutureLocation.eflFar Then
                sTargetDir = gsFendadexDataPath & "NSEFutures\FarMonth"
            End If
        End If

        sMsg &= " (" & sTargetDir & ") "
        If sTargetDir <> "" Then
            Dim sNewSplitFile As String = FindSecurity(sStockCode, sTargetDir)

            If sNewSplitFile <> "" Then
                reader.OpenSecurityByFilename(sNewSplitFile)
                On Error Resume Next
                ' SeekToDate is tried first. On error 1604 or 1659, the records are scanned from
                ' the start for lDate2. Otherwise only the record read right after the seek is
                ' compared, and the loop ends after that one record.
                reader.SeekToDate(lDate2.ToString())
                If Err.Number = 1604 Or _
                    Err.Number = 1659 Then
                    reader.SeekToBegin()
                    While reader.iSeRecordsLeft > 0
                        reader.ReadDay()
                        If reader.iSeDate = lDate2 Then
                            If Convert.ToInt16(Math.Abs(reader.dSeClose - dRefPrice)) = 0 Then
                                bMatchPrice = True
                            End If
                            Exit While
                        End If
                    End While
                Else
                    While reader.iSeRecordsLeft > 0
                        reader.ReadDay()
                        If Convert.ToInt16(Math.Abs(reader.dSeClose - dRefPrice)) = 0 Then
                            bMatchPrice = True
                        End If
                        Exit While
                    End While
                End If
                reader.CloseSecurity()
                reader.CloseDirectory()
                ' On Error GoTo 0 restores exceptions, so a failing SplitEx reaches
                ' ProcessCorrectionContents, whose Catch abandons the rest of the script.
                On Error GoTo 0
                If bMatchPrice Then
                    writer.OpenSecurityByFilename(sNewSplitFile)
                    writer.SplitEx(dRatio1, dRatio2, lDate1, lDate2, True, False)
                    writer.CloseSecurity()
                    writer.CloseDirectory()
                    WriteToReport(sMsg & " - Done.")
                Else
                    WriteToReport(sMsg & " - Already adjusted.")
                End If
            Else
                WriteToReport(sMsg & " - No such security.")
            End If
        End If

        Return (bRes)
    End Function

End Class
