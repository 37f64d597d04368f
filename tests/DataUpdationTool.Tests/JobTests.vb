' The updater's jobs, run from just behind its subscription check: what Sub Main sets is set, frmMain is made and shown,
' and ProcessCmdLine reads the command line given; the stand-in server serves the day's files through http_proxy.
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Root of each test's temporary tree; Dispose deletes it whole.
    ''' </summary>
    Private ReadOnly msRoot As String
    ''' <summary>
    ''' Application folder holding the database, the ini file and the update folders; it becomes the
    ''' current directory.
    ''' </summary>
    Private ReadOnly msApp As String
    Private ReadOnly msData As String
    ''' <summary>
    ''' The data path as written into the ini, ending in a backslash; the expected QuickSearch
    ''' FilePath values are built from it.
    ''' </summary>
    Private ReadOnly msDDLPath As String
    ''' <summary>
    ''' Folder the vendor server serves; Serve writes its zips under its marketdata folder.
    ''' </summary>
    Private ReadOnly msSite As String
    Private ReadOnly msConStr As String
    Private ReadOnly mServer As Process

    Public Sub New()
        ' The root ends in a forward slash, so every other folder is a plain concatenation.
        Dim sRoot As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        msRoot = sRoot
        msApp = sRoot & "app/"
        msData = sRoot & "data/"
        msSite = sRoot & "site/"
        ' The same folder as msData, written with a backslash as the updater keeps it in stored
        ' paths.
        msDDLPath = sRoot & "data\"
        ' DataUpdateFiles and DataUpdateTemp exist before a run; the tests check that
        ' DataUpdateTemp is empty afterwards.
        Directory.CreateDirectory(msApp & "DataUpdateFiles")
        Directory.CreateDirectory(msApp & "DataUpdateTemp")
        Directory.CreateDirectory(msData)
        Directory.CreateDirectory(msSite & "marketdata")
        ' The database and the native library are copied from the test output folder so each test
        ' writes to its own copy.
        For Each sFile As String In {"pa.pad", "libkernel32.so"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sFile), msApp & sFile)
        Next
        ' The ini passed with the P argument points the updater's data path at msDDLPath.
        File.WriteAllLines(msApp & "fendadex.ini", {"[General]", "DDLPath=" & msDDLPath})

        ' Started before any test body, so a test only has to drop zips into the site folder; what
        ' the server receives is logged to received.txt under the root.
        mServer = StartVendorServer(msSite, sRoot & "received.txt", 0)

        ' What Sub Main sets before its check; the relative paths need the application folder as current directory.
        Environment.CurrentDirectory = msApp
        msConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & msApp & "pa.pad;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
        ' The module fields are written directly, in place of what Sub Main would set.
        SetGlobal("gsAppPath", msApp)
        SetGlobal("gsConStr", msConStr)
        SetGlobal("gsFendadexDataPath", "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server is stopped before the tree is deleted, and the current directory is moved out
        ' of the root so the folders are not in use when removed.
        mServer.Kill()
        mServer.Dispose()
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(msRoot, True)
    End Sub

    Private Shared Sub SetGlobal(sName As String, sValue As String)
        ' Finds the public shared field of the DataUpdationTool.Main module by name through
        ' reflection and sets it; a misspelled name makes GetField return Nothing and the call
        ' throw.
        GetType(frmMain).Assembly.GetType("DataUpdationTool.Main").GetField(sName).SetValue(Nothing, sValue)
    End Sub

    ' Runs frmMain.ProcessCmdLine on the command line; a message box would stop the run, so it is closed and its caption and text returned.
    Private Function Run(ParamArray args() As String) As List(Of String)
        ' My.Application is not public, so reflection fetches it in order to replace its internal
        ' command line with args.
        Dim app As Object = GetType(frmMain).Assembly.GetType("DataUpdationTool.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        app.GetType().GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(app, Array.AsReadOnly(args))
        Dim shown As New List(Of String)
        ' A Windows Forms timer ticks only while messages are pumped, as they are while a modal
        ' dialog is open, so every 300 ms during a dialog it records and closes any form other
        ' than frmMain; an empty list means no dialog appeared.
        Dim guard As New Windows.Forms.Timer With {.Interval = 300}
        AddHandler guard.Tick, Sub()
                                   For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                       If Not TypeOf f Is frmMain Then
                                           ' Message-box forms are read through their private
                                           ' msgbox_text field; a form without one is recorded by
                                           ' caption only.
                                           Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                           shown.Add(f.Text & ": " & If(text Is Nothing, "", text.GetValue(f)))
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        guard.Start()
        Dim frm As New frmMain
        frm.Show()
        Dim bQuit As Boolean
        ' ProcessCmdLine runs the whole job before returning; the bQuit value it sets is not
        ' checked.
        frm.ProcessCmdLine(bQuit)
        guard.Dispose()
        frm.Close()
        Return shown
    End Function

    Private Sub Serve(sZip As String, ParamArray entries() As Object)
        Using z As New ZipFile
            ' entries alternates name and content, so the loop steps by two: String content has
            ' each | turned into a tab, letting rows be written readably here while the files are
            ' tab-separated, and Byte() content is stored as given.
            For i As Integer = 0 To entries.Length - 1 Step 2
                If TypeOf entries(i + 1) Is String Then
                    z.AddEntry(CStr(entries(i)), CStr(entries(i + 1)).Replace("|", vbTab))
                Else
                    z.AddEntry(CStr(entries(i)), CType(entries(i + 1), Byte()))
                End If
            Next
            z.Save(msSite & "marketdata/" & sZip)
        End Using
    End Sub

    Private Shared Function Lines(ParamArray sLines() As String) As String
        ' Every line, the last included, ends with CRLF.
        Return String.Join(vbCrLf, sLines) & vbCrLf
    End Function

    ' A folder's securities as symbol/name, and a security's name and records, read through METALIBLib.
    Private Function Securities(sDir As String) As String
        Dim r As New MLReader
        Dim rows As New List(Of String)
        Try
            ' A COMException while opening the folder is reported as an empty string.
            r.OpenDirectory(msData & sDir)
        Catch ex As Runtime.InteropServices.COMException
            Return ""
        End Try
        ' Reads master records until none are left, giving space-separated symbol/name pairs.
        While r.iMaRecordsLeft > 0
            r.ReadMaster()
            rows.Add(r.sMaSecSymbol & "/" & r.sMaSecName)
        End While
        r.CloseDirectory()
        Return String.Join(" ", rows)
    End Function

    Private Function Prices(sDir As String, sSymbol As String) As String
        Dim r As New MLReader
        r.OpenDirectory(msData & sDir)
        r.OpenSecurityBySymbol(sSymbol)
        ' The first element is the security's name, then one entry per bar: date, open, high, low,
        ' close, volume and open interest, all joined by |.
        Dim rows As New List(Of String) From {r.sMaSecName}
        While r.iSeRecordsLeft > 0
            r.ReadDay()
            rows.Add(String.Join(" ", r.iSeDate, r.dSeOpen, r.dSeHigh, r.dSeLow, r.dSeClose, r.dSeVolume, r.dSeOpenInterest))
        End While
        r.CloseDirectory()
        Return String.Join("|", rows)
    End Function

    Private Function Table(sSQL As String) As String
        Dim dt As DataTable = BELRATO.OleDBLibrary.GetDataTable(sSQL, "T", msConStr)
        ' Rows are joined by " | " and columns by commas, in the order the query returns them.
        Return String.Join(" | ", dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ' Makes a security in a folder under the data path; a row is date, open, high, low, close, volume, open interest.
    Private Sub MakeSecurity(sDir As String, sSymbol As String, sName As String, ParamArray rows As Double()())
        Dim w As New MLWriter
        ' The directory is created first, then one daily security with one record per row, the
        ' date cast to an integer.
        w.CreateDirectoryEx(sDir, False)
        w.AppendSecurity(sSymbol, sName, PERIODICITY.PERIOD_DAILY)
        For Each r As Double() In rows
            w.AppendDataRec(CInt(r(0)), 0, r(1), r(2), r(3), r(4), r(5), r(6))
        Next
        w.CloseSecurity()
        w.CloseDirectory()
    End Sub

    Private Function Report() As String
        Return File.ReadAllText(msData & "datareport.txt")
    End Function

    <Fact>
    Public Sub DailyUpdateWritesEveryMarketsRowsCorrectionsGroupsAndReports()
        ' Day one's zip carries the PCOR folder list, one file per market, a correction file, a
        ' group file and two RTF documents.
        Serve("UPD20240102.zip",
              "PCOR20240102.txt", Lines("BEGIN BSE", "CD#BSE#R", "CD#BSE#A", "BEGIN NSE", "CD#NSE#I", "CD##Index",
                                        "CD#NSEFutures#NearMonth", "CD#NSEFutures#MidMonth", "CD##DFM", "BEGIN MCX", "CD#MCX#01",
                                        "BEGIN NCDEX", "CD#NCDEX#01"),
              "BSE20240102.txt", Lines("20240102|500325|RELIANCE|2500|2550|2490|2540|1000",
                                       "20240102|500002|ABB|5000|5100|4950|5050|0",
                                       "20240102|532001|3M INDIA|30000|30500|29900|30400|20"),
              "NSE20240102.txt", Lines("20240102|INFY|INFOSYS|1500|1520|1490|1510|5000"),
              "Index20240102.txt", Lines("20240102|NIFTY|NIFTY 50|21700|21800|21650|21750|0"),
              "NSEF20240102.txt", Lines("20240102|NIFTYFUT|NIFTY FUT|21750|21850|21700|21800|100|5000",
                                        "20240102|NIFTYFUT|NIFTY FUT|21800|21900|21750|21850|50|2000"),
              "NSEO20240102.txt", Lines("RESETOPTIONS",
                                        "20240102|NIFTY|NIFJAN24C21000|NIFJAN24C21000|700|760|690|750|300|9000",
                                        "20240102|NIFTY|NIFJAN24P21000|NIFJAN24P21000|20|25|18|22|400|8000"),
              "DFM20240102.txt", Lines("EMAAR,EMAAR PROPERTIES CO,7.9,7.8,8.0,7.7,150000"),
              "mcx20240101.txt", Lines("20240101|GOLD|GOLDFEB|62000|62500|61800|62300|120|3000"),
              "ncdex20240101.txt", Lines("20240101|SOYBEAN|SOYJAN|4700|4750|4680|4720|80|1000"),
              "nsecf20240101.txt", Lines("20240101|USDINR|USDINRJAN|83.25|83.5|83|83.5|5000|100000"),
              "COR20240102.txt", Lines("BEGIN BSE", "NC#500325#RELIANCE INDS#"),
              "group0.txt", Lines("INSERT INTO GroupMaster (GroupName, GroupType) VALUES ('Energy', 'U')",
                                  "INSERT INTO GroupDetail (GroupName, Symbol, Name, Path) VALUES ('Energy', '500325', 'RELIANCE INDS', 'BSE\R')"),
              "fo02012024.rtf", "{\rtf1 F&O activity}",
              "ca02012024.rtf", "{\rtf1 Commodity assist}")
        ' Day two carries only BSE and MCX, so the other markets are reported as having no file
        ' for that day.
        Serve("UPD20240103.zip",
              "BSE20240103.txt", Lines("20240103|500325|RELIANCE INDS|2540|2600|2530|2590|1200",
                                       "20240103|500570|RAYMOND|1700|1720|1690|1710|300"),
              "mcx20240102.txt", Lines("20240102|GOLD|GOLDFEB|62300|62600|62200|62500|90|3100"))

        ' F and T give the range 02.01.2024 to 03.01.2024 in dd.MM.yyyy, so both zips are
        ' processed; P names the ini, and an empty result means no message box appeared.
        Assert.Empty(Run("F02.01.2024", "T03.01.2024", "E2", "P" & msApp & "fendadex.ini"))

        ' The folder follows the name's first character: both R names land in BSE/R, while the
        ' name starting with a digit landed in BSE/A.
        Assert.Equal("500325/RELIANCE INDS 500570/RAYMOND", Securities("BSE/R"))
        ' Day one's and day two's bars share one security, named as the NC correction set it;
        ' seven-field rows get an open interest of 0.
        Assert.Equal("RELIANCE INDS|20240102 2500 2550 2490 2540 1000 0|20240103 2540 2600 2530 2590 1200 0", Prices("BSE/R", "500325"))
        ' The 500002 row had volume 0 and got no security or QuickSearch row, while the
        ' zero-volume index row was kept.
        Assert.Equal("532001/3M INDIA", Securities("BSE/A"))
        Assert.Equal("INFOSYS|20240102 1500 1520 1490 1510 5000 0", Prices("NSE/I", "INFY"))
        Assert.Equal("NIFTY 50|20240102 21700 21800 21650 21750 0 0", Prices("Index", "NIFTY"))
        ' The two rows for one futures symbol go in order to NearMonth and MidMonth, with the
        ' ninth field as open interest.
        Assert.Equal("NIFTY FUT|20240102 21750 21850 21700 21800 100 5000", Prices("NSEFutures/NearMonth", "NIFTYFUT"))
        Assert.Equal("NIFTY FUT|20240102 21800 21900 21750 21850 50 2000", Prices("NSEFutures/MidMonth", "NIFTYFUT"))
        ' Option rows are filed under NSEOptions and their underlying; the C symbol landed in Call
        ' and the P symbol in Put.
        Assert.Equal("NIFJAN24C21000|20240102 700 760 690 750 300 9000", Prices("NSEOptions/NIFTY/Call", "NIFJAN24C21000"))
        Assert.Equal("NIFJAN24P21000|20240102 20 25 18 22 400 8000", Prices("NSEOptions/NIFTY/Put", "NIFJAN24P21000"))
        ' The DFM file is comma-separated with close before open: 7.9,7.8,8.0,7.7 becomes open
        ' 7.8, high 8, low 7.7, close 7.9, and the name is cut to 15 characters.
        Assert.Equal("EMAAR PROPERTIE|20240102 7.8 8 7.7 7.9 150000 0", Prices("DFM", "EMAAR"))
        ' A day's zip carries the commodity files of the day before: mcx20240101 came with
        ' 02.01.2024 and mcx20240102 with 03.01.2024, and both bars join one security.
        Assert.Equal("GOLDFEB|20240101 62000 62500 61800 62300 120 3000|20240102 62300 62600 62200 62500 90 3100", Prices("MCX/01", "GOLDFEB"))
        Assert.Equal("SOYJAN|20240101 4700 4750 4680 4720 80 1000", Prices("NCDEX/01", "SOYJAN"))
        ' nsecf rows land in NSEForex/01 although no PCOR line names that folder.
        Assert.Equal("USDINRJAN|20240101 83.25 83.5 83 83.5 5000 100000", Prices("NSEForex/01", "USDINRJAN"))

        ' QuickSearch gets a row when a BSE, NSE, index, futures or DFM security is first made,
        ' with the name it had then, so the renamed 500325 keeps its first name; DFM rows have an
        ' empty exchange, and commodity, forex and option securities get none.
        Assert.Equal("BSE,RELIANCE,500325," & msDDLPath & "BSE\R | BSE,3M INDIA,532001," & msDDLPath & "BSE\A | " &
                     "NSE,INFOSYS,INFY," & msDDLPath & "NSE\I | Index,NIFTY 50,NIFTY," & msDDLPath & "Index | " &
                     "NSEFutures,NIFTY FUT,NIFTYFUT," & msDDLPath & "NSEFutures\NearMonth | NSEFutures,NIFTY FUT,NIFTYFUT," & msDDLPath & "NSEFutures\MidMonth | " &
                     ",EMAAR PROPERTIE,EMAAR," & msDDLPath & "DFM | BSE,RAYMOND,500570," & msDDLPath & "BSE\R",
                     Table("SELECT Exchange, StockName, StockCode, FilePath FROM QuickSearch"))
        ' The INSERT statements in the group file are run against the database.
        Assert.Equal("Energy,U", Table("SELECT * FROM GroupMaster"))
        Assert.Equal("Energy,500325,RELIANCE INDS,BSE\R", Table("SELECT * FROM GroupDetail"))
        ' RTF files are placed by prefix: fo into MarketActivity, ca into CommodityAssist.
        Assert.Equal("{\rtf1 F&O activity}", File.ReadAllText(msApp & "MarketActivity/fo02012024.rtf"))
        Assert.Equal("{\rtf1 Commodity assist}", File.ReadAllText(msApp & "CommodityAssist/ca02012024.rtf"))
        ' DataUpdateTemp is emptied once the run ends.
        Assert.Empty(Directory.GetFiles(msApp & "DataUpdateTemp"))

        Dim sReport As String = Report()
        ' The NC line with an empty new symbol is reported with -1 as the symbol, and the security
        ' keeps 500325.
        For Each sLine As String In {"Processing update for: 02.01.2024 - Success", "Processing update for: 03.01.2024 - Success",
                                     "Updating BSE for: 03.01.2024 - Success", "Updating DFM for: 03.01.2024 - No File",
                                     "Updating MCX for: 02.01.2024 - Success", "Changed from (RELIANCE/500325) to (RELIANCE INDS/-1)",
                                     "Processing: " & msApp & "DataUpdateTemp\group0.txt", "<Data update end>"}
            ' The leading space and trailing newline make each phrase match the whole end of a
            ' report line.
            Assert.Contains(" " & sLine & Environment.NewLine, sReport)
        Next
    End Sub
    <Fact>
    Public Sub CorrectionCommandsChangeTheSecuritiesTheyName()
        ' 500999 shares BSE/T with 532540, so its deletion shows in that folder's listing.
        MakeSecurity(msData & "BSE/T", "532540", "TCS", {20240103, 3650, 3720, 3640, 3700, 100, 0}, {20240104, 3700, 3820, 3690, 3800, 120, 0})
        MakeSecurity(msData & "BSE/T", "500999", "DELME", {20240104, 10, 11, 9, 10, 5, 0})
        MakeSecurity(msData & "BSE/W", "507685", "WIPRO", {20240104, 450, 460, 445, 455, 1000, 0})
        MakeSecurity(msData & "BSE/O", "500111", "OLDCO", {20240102, 100, 102, 99, 101, 10, 0}, {20240103, 101, 103, 100, 102, 11, 0})
        MakeSecurity(msData & "BSE/N", "500112", "NEWCO", {20240103, 200, 202, 199, 201, 20, 0}, {20240104, 201, 204, 200, 203, 22, 0})
        MakeSecurity(msData & "NSEOptions/NIFTY/Call", "NIFJAN24C21000", "NIFJAN24C21000", {20240104, 700, 760, 690, 750, 300, 9000})
        MakeSecurity(msData & "NSEOptions/NIFTY/Call", "NIFFEB24C21000", "NIFFEB24C21000", {20240104, 800, 860, 790, 850, 30, 900})
        MakeSecurity(msData & "NSEOptions/NIFTY/Put", "NIFJAN24P21000", "NIFJAN24P21000", {20240104, 20, 25, 18, 22, 400, 8000})
        MakeSecurity(msData & "NSEOptions/NIFTY/Put", "NIFJAN25P21000", "NIFJAN25P21000", {20240104, 90, 95, 88, 92, 40, 800})
        ' msData without its trailing slash has msRoot as parent, so the tip folder sits beside
        ' data rather than in it, and its security can only reach BSE/U through the archive.
        Dim sTip As String = Path.GetDirectoryName(msData.TrimEnd("/"c)) & "/tip/"
        MakeSecurity(sTip, "500800", "UNITED", {20240104, 50, 51, 49, 50.5, 700, 0})
        ' The folder is zipped into memory and served as extra.tip inside the update zip.
        Dim tip As New MemoryStream
        Using z As New ZipFile
            z.AddDirectory(sTip)
            z.Save(tip)
        End Using
        ' As the assertions below show, SB adjusts a range of bars, NC renames, DL deletes, MS
        ' merges the first security into the second, UZ extracts extra.tip into BSE/U and BACKUP
        ' OPTIONS moves old options into a Backup folder.
        Serve("UPD20240105.zip",
              "COR20240105.txt", Lines("BEGIN BSE", "SC#532540#BSE\T#Bonus 1:1.", "SCAPPEND#532540#BSE\T# Record date 10 Jan.",
                                       "SB#532540#2#1#20240101#20240104#3800", "NC#507685#WIPRO LTD#WIPRO", "DL#500999",
                                       "MS#500111#500112###", "UZ#U#extra", "BACKUP OPTIONS#1#24"),
              "extra.tip", tip.ToArray())

        Assert.Empty(Run("F05.01.2024", "T05.01.2024", "E0", "P" & msApp & "fendadex.ini"))

        ' The comment is keyed by code and folder, and the SCAPPEND text, leading space included,
        ' is added after the SC text.
        Assert.Equal("532540,BSE\T,Bonus 1:1. Record date 10 Jan.", Table("SELECT * FROM StockComment"))
        Assert.Equal("532540/TCS", Securities("BSE/T"))
        ' Over 20240101 to 20240104 the SB line halves prices and doubles volume: open 3650
        ' becomes 1825 and volume 100 becomes 200.
        Assert.Equal("TCS|20240103 1825 1860 1820 1850 200 0|20240104 1850 1910 1845 1900 240 0", Prices("BSE/T", "532540"))
        Assert.Equal("WIPRO/WIPRO LTD", Securities("BSE/W"))
        Assert.Equal("500112/NEWCO", Securities("BSE/N"))
        ' The merged security keeps the old one's bars for 20240102 and 20240103, drops the new
        ' one's own 20240103 bar and adds its 20240104 bar.
        Assert.Equal("NEWCO|20240102 100 102 99 101 10 0|20240103 101 103 100 102 11 0|20240104 201 204 200 203 22 0", Prices("BSE/N", "500112"))
        Assert.Equal("UNITED|20240104 50 51 49 50.5 700 0", Prices("BSE/U", "500800"))
        ' Only the JAN24 call and put move into Backup/1; FEB24 and JAN25 stay, and the report
        ' counts one of each.
        Assert.Equal("NIFFEB24C21000/NIFFEB24C21000", Securities("NSEOptions/NIFTY/Call"))
        Assert.Equal("NIFJAN24C21000|20240104 700 760 690 750 300 9000", Prices("NSEOptions/NIFTY/Call/Backup/1", "NIFJAN24C21000"))
        Assert.Equal("NIFJAN25P21000/NIFJAN25P21000", Securities("NSEOptions/NIFTY/Put"))
        Assert.Equal("NIFJAN24P21000|20240104 20 25 18 22 400 8000", Prices("NSEOptions/NIFTY/Put/Backup/1", "NIFJAN24P21000"))
        Dim sReport As String = Report()
        For Each sLine As String In {"Adjusting: 532540 (" & msDDLPath & "BSE)  - Done.", "Changed from (WIPRO/507685) to (WIPRO LTD/WIPRO)",
                                     "Deleting security: 500999", "Merging: 500111 with 500112", "Archive extract: BSE",
                                     "Call 1 old options.", "Put 1 old options."}
            Assert.Contains(sLine & Environment.NewLine, sReport)
        Next
    End Sub

    <Fact>
    Public Sub StockGroupRefreshReplacesTheGroupsWithTheServersOnes()
        ' A group present before the run must be gone afterwards.
        BELRATO.OleDBLibrary.FireSQL("INSERT INTO GroupMaster (GroupName, GroupType) VALUES ('Old', 'U')", Nothing, msConStr)
        BELRATO.OleDBLibrary.FireSQL("INSERT INTO GroupDetail (GroupName, Symbol, Name, Path) VALUES ('Old', 'X', 'X', 'X')", Nothing, msConStr)
        Serve("SG.zip",
              "group0.txt", Lines("INSERT INTO GroupMaster (GroupName, GroupType) VALUES ('Banks', 'S')",
                                  "INSERT INTO GroupDetail (GroupName, Symbol, Name, Path) VALUES ('Banks', '500180', 'HDFC BANK', 'BSE\H')"),
              "group7.txt", Lines("INSERT INTO GroupMaster (GroupName, GroupType) VALUES ('Metals', 'S')"))

        ' The X argument alone runs the group refresh, reading group0.txt and group7.txt from
        ' SG.zip.
        Assert.Empty(Run("X"))

        ' Both group files' inserts are applied, and the old group and its detail are removed.
        Assert.Equal("Banks,S | Metals,S", Table("SELECT * FROM GroupMaster"))
        Assert.Equal("Banks,500180,HDFC BANK,BSE\H", Table("SELECT * FROM GroupDetail"))
        Assert.Empty(Directory.GetFiles(msApp & "DataUpdateTemp"))
    End Sub
End Class
