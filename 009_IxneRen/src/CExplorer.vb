' Runs formula-based stock scans over folders and groups of securities, stores each hit as a
' ScannerResult row and shows the results form. It also has intraday monitors that write alert
' rows to the OBOS, STOC, TejiMandi and MarketAction tables. A scan starts at ExecuteExplorer or
' ExecuteExplorerCustom, which load, confirm and save the scanned directories. A loop method then
' counts the securities, walks every folder and group, and asks a per-security match function
' whether the formula fires. The match functions open a data provider, set the bar cycle, run the
' FormulaBase and read the last value of its final output line. Shared state is the class-level
' list, nResultCount and the once-only test-date prompt.
Imports System.IO
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance.Win
Imports System.Data.OleDb
Imports BELRATO
Imports IxneRen.Metastock
Imports System.Data

Public Class CExplorer
    ''' <summary>
    ''' This list is kept at class level; both Execute methods refill it on every call.
    ''' </summary>
    Dim list As New ArrayList
    ''' <summary>
    ''' Number of ScannerResult rows inserted during the current run. Both Execute methods reset it
    ''' to 0 before scanning, and afterwards use it to choose between the output form (above 0) and
    ''' the 'did not find any stocks' message. Explore and ExploreCustom increment it only when the
    ''' symbol was not already stored, so it can be lower than the match count shown on the status
    ''' form.
    ''' </summary>
    Private nResultCount As Integer = 0
    ''' <summary>
    ''' Passed as the lDateFrom argument of Explore and ExploreCustom; -1 equals those parameters'
    ''' optional default.
    ''' </summary>
    Dim lDateFrom As Long = -1 'Long
    ''' <summary>
    ''' Set once the test-date prompt has been shown. The prompt therefore appears at most once per
    ''' CExplorer instance, even though every ScanConditionMatch variant that prompts checks this
    ''' flag for each security.
    ''' </summary>
    Private mbDateAsked As Boolean = False
    ''' <summary>
    ''' Answer to the test-date prompt, in the internal date text read by
    ''' DateLibrary.ConvertDateInternalToVB. Empty means evaluate the newest bar. Any other value
    ''' makes the match functions search backwards for a bar with exactly that date. It lasts for
    ''' the instance's life, so later scans on the same instance reuse it.
    ''' </summary>
    Private msScanDate As String = ""
    ''' <summary>
    ''' Copied from the output form after it closes, so the caller can see whether the open-all
    ''' action was used there.
    ''' </summary>
    Public mbOpenAllClicked As Boolean = False

    ''' <summary>
    ''' Replaces the saved directory set of one scanner. The DELETE runs first, so entries from
    ''' earlier saves do not accumulate. Then one INSERT per list entry stores it verbatim, rooted
    ''' folder paths and group names alike. An empty list therefore leaves the scanner with no saved
    ''' directories.
    ''' </summary>
    Private Sub SaveExplorerParams(ByVal sScannerFormulaName As String, ByVal list As ArrayList)
        Dim sSQL, sDir, sTempSQL As String
        sSQL = "DELETE FROM ScannerDirectories WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sScannerFormulaName)
        BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)

        For Each sDir In list
            sTempSQL = "INSERT INTO ScannerDirectories (ScannerFormulaName, Directory) " & _
                      "VALUES ("
            sTempSQL = sTempSQL & BELRATO.DataLibrary.EncloseStrInQuotes(sScannerFormulaName) & "," & BELRATO.DataLibrary.EncloseStrInQuotes(sDir) & ")"

            sSQL = sTempSQL
            BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
        Next
    End Sub

    ''' <summary>
    ''' Reads back what SaveExplorerParams wrote and appends each Directory value to list in reader
    ''' order. It does not clear list first, so callers hand in a fresh ArrayList. sPeriodicity
    ''' comes from Param2 of ScannerParams, which VolumeBreakQuery writes as D, W or M. If several
    ''' rows match, the last one read wins. If none match, the caller's value stays unchanged, which
    ''' is why both callers start it as an empty string.
    ''' </summary>
    Private Sub LoadExplorerParams(ByVal sScannerFormulaName As String, ByRef list As ArrayList, ByRef sPeriodicity As String)
        Dim sDir, sSQL As String

        sSQL = "SELECT * FROM ScannerDirectories WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sScannerFormulaName)
        Dim Reader As OleDbDataReader = BELRATO.OleDBLibrary.GetDataReader(sSQL, Main.gsConStr)
        Do While (Reader.Read())
            sDir = BELRATO.DataLibrary.GetColumnValue(Reader, "Directory")
            list.Add(sDir)
        Loop
        Reader.Close()

        ' The first reader is closed before this second query opens another, so only one reader is
        ' open at a time.
        sSQL = "SELECT * FROM ScannerParams WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sScannerFormulaName)
        Reader = BELRATO.OleDBLibrary.GetDataReader(sSQL, Main.gsConStr)
        Do While (Reader.Read())
            sPeriodicity = BELRATO.DataLibrary.GetColumnValue(Reader, "Param2")
        Loop
        Reader.Close()
    End Sub

    ''' <summary>
    ''' Shows the directory picker seeded with the current list, scanner name and explorer caption.
    ''' Only when the dialog returns OK is the caller's list variable (passed ByRef) replaced by the
    ''' form's mList, and True returned. On Cancel the caller keeps the list it passed in and gets
    ''' False, which makes both Execute methods skip the save and the scan.
    ''' </summary>
    Private Function SelectMSDirectories(ByRef list As ArrayList, sFormulaName As String, ByVal sExplorerName As String) As Boolean
        Dim frm As New frmOpenBrowse
        Dim bRet As Boolean = False

        frm.Initialise(frmOpenBrowse.enmOpenType.otSelectDir, list, sFormulaName, sExplorerName)
        frm.ShowDialog()

        If (frm.DialogResult = Windows.Forms.DialogResult.OK) Then
            list = frm.mList
            bRet = True
        End If
        ' Clearing mList before Dispose drops only the form's own reference; the caller's list
        ' still points at the same ArrayList because it was assigned above.
        frm.mList = Nothing
        frm.Dispose()
        frm = Nothing

        Return bRet
    End Function

    ''' <summary>
    ''' Runs one formula over every security reachable from list and records hits in ScannerResult.
    ''' It strips any bracketed argument to get the result key, wipes old results for that key,
    ''' counts securities for the progress bar, and loads the formula once. It then scans rooted
    ''' folders first and group names second. Because of that split, all folder entries are scanned
    ''' before any group entry, whatever their order in list. Periodicity is handed on to
    ''' ScanConditionMatch for the bar cycle.
    ''' </summary>
    Private Sub Explore(ByVal list As ArrayList, _
                        ByVal sFormula As String, _
                        ByVal RunDate As DateTime, _
                        Optional ByVal lDateFrom As Long = -1, _
                        Optional ByVal lDateTo As Long = -1, _
                        Optional ByVal Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Day)

        Dim sDir, sActFileName As String
        Dim nCount As Integer = 0
        Dim ctr As Integer
        Dim nMatchCount As Integer = 0
        Dim frm As New frmExplorerStatus
        Dim bSkipResult As Boolean
        Dim dC, dV, dCC, dCV As Double
        Dim Reader As OleDbDataReader
        Dim sSQL, sActSecuritySymbol As String
        Dim sSQLFieldList As String = ""
        Dim sSQLValueList As String = ""
        Dim sFormulaName As String = ""

        ' Example: sFormula 'OVERBOUGHT(80)' gives sFormulaName 'OVERBOUGHT'. The short name is
        ' the key of the ScannerResult rows and is what ShowExplorerOutput looks up. The full text
        ' with its argument goes to GetFormulaByName and ScanConditionMatch.
        If sFormula.Contains("(") Then
            sFormulaName = sFormula.Substring(0, sFormula.IndexOf("("))
        Else
            sFormulaName = sFormula
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Old results for this key are removed before scanning, so a run, even one cancelled
        ' early, leaves only its own hits under the key.
        sSQL = "DELETE FROM ScannerResult WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormulaName)
        BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)

        ' Making the status form an MDI child keeps it inside the main window while the scan runs.
        frm.MdiParent = Main.gfrmMain

        ' This first pass only counts securities so the progress bar gets its maximum. Entries
        ' that are rooted paths are folders; all others are group names.
        For Each sDir In list
            If (Path.IsPathRooted(sDir)) Then
                AddSecurityCountInFolder(sDir, nCount)
            Else
                AddSecurityCountInGroup(sDir, nCount)
            End If

        Next

        ' nCount is the total across all folders and groups. ctr below is not reset between the
        ' folder loop and the group loop, so the bar advances through the whole run towards this
        ' maximum.
        frm.InitProgressBar(0, nCount)
        frm.InitTotalCount(nCount.ToString)
        frm.Show()

        Dim Fb As FormulaBase = Nothing

        ' Plugins are loaded before the lookup so formulas defined in plugin assemblies can be
        ' found by name. If the lookup yields Nothing, each ScanConditionMatch call fails inside
        ' its Try and returns False, so the scan ends with no hits.
        PluginManager.Load(FormulaHelper.Root & "Plugins\")
        Fb = FormulaBase.GetFormulaByName(sFormula)

        ctr = 0

        For Each sDir In list
            If (Path.IsPathRooted(sDir)) Then
                ' A rooted entry is a data folder. MSDataManager lists its securities, and the
                ' same folder path is later used to open each one and is saved as
                ' SecurityFilename.
                Dim mgr As New MSDataManager(sDir)
                Dim dtStockList As DataTable = mgr.GetStockList

                For Each rowStock As DataRow In dtStockList.Rows
                    frm.lblSecurityName.Text = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                    frm.lblSecurityDir.Text = sDir
                    frm.UpdateProgressBar(ctr)
                    frm.Refresh()
                    ' DoEvents lets the status form repaint and process its Cancel button between
                    ' securities. CancelPressed is polled after each security and again after each
                    ' folder, so both loops stop.
                    Application.DoEvents()

                    ' The cleaned symbol is used both to open the security and as the
                    ' SecuritySymbol key in ScannerResult, so the duplicate lookup and the insert
                    ' agree on the same text.
                    sActSecuritySymbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))

                    ' dC, dV, dCC and dCV are filled ByRef with the evaluated bar's close and
                    ' volume and the previous bar's close and volume, which are -1 when there is
                    ' no previous bar. The final 0 is a literal in the formula-value slot, so
                    ' Explore never reads that value. A match here means the formula's last value
                    ' was positive.
                    If (ScanConditionMatch(sDir, sActSecuritySymbol, Fb, dC, dV, dCC, dCV, sFormula, Periodicity, True, 0)) Then

                        ' bSkipResult is set False here, so every match goes on to be recorded;
                        ' ExploreCustom uses the same flag to filter by the formula's value.
                        bSkipResult = False

                        If (Not bSkipResult) Then
                            ' nMatchCount counts every match, including a symbol already stored
                            ' from another folder, while nResultCount below counts only new rows.
                            nMatchCount = nMatchCount + 1
                            frm.UpdateMatches((nMatchCount))

                            Try
                                ' The SELECT guards against duplicates. A symbol found in two
                                ' folders or groups is recorded once, with the values and folder
                                ' of the first place it matched.
                                sSQL = "SELECT SecurityName FROM ScannerResult WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormulaName)
                                sSQL = sSQL & " AND SecuritySymbol = " & BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol)
                                Reader = BELRATO.OleDBLibrary.GetDataReader(sSQL, Main.gsConStr)
                                If (Not Reader.Read) Then
                                    nResultCount = nResultCount + 1

                                    If (sActSecuritySymbol = "500413") Then
                                        Debug.Write("a")
                                    End If

                                    sSQLFieldList = ""
                                    sSQLValueList = ""

                                    ' The calls below build sSQLFieldList and sSQLValueList side
                                    ' by side, and the INSERT places them after the table name and
                                    ' after VALUES. Values arrive already quoted, or as bare
                                    ' numbers for the numeric columns.
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes(sFormulaName))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecuritySymbol", BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Name"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sDir))
                                    ' Close is formatted with two decimals, so 123.456 is stored
                                    ' as 123.46; volume and the compare values keep full ToString
                                    ' precision.
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[Close]", Format(dC, "0.00"))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", dV.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[CloseCompare]", dCC.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "VolumeCompare", dCV.ToString)
                                    sSQL = "INSERT INTO ScannerResult " & sSQLFieldList & " VALUES " & sSQLValueList

                                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                                End If
                                ' On the success path the reader is closed after the insert. If
                                ' anything throws first, the Catch reports it through
                                ' GenericErrorMessage and the loop continues with the next
                                ' security.
                                Reader.Close()

                            Catch ex As Exception
                                General.GenericErrorMessage(ex)
                            End Try
                        End If

                    End If

                    ' Cancel is checked after the current security is fully handled, so the
                    ' security shown when Cancel was pressed is still evaluated and stored.
                    If (frm.CancelPressed) Then Exit For
                    ctr = ctr + 1
                Next
            End If
            If (frm.CancelPressed) Then Exit For
        Next

        ' Second pass: non-rooted entries are group names resolved by Metastock.GetStocksInGroup,
        ' and each row gives a security with its own relative folder.
        For Each sDir In list
            If (Not Path.IsPathRooted(sDir)) Then
                Dim dtStockList As DataTable = Metastock.GetStocksInGroup(sDir)
                For Each rowStock As DataRow In dtStockList.Rows
                    ' sDir is reassigned to the security's own folder, the main data path plus the
                    ' row's Path. This changes only the loop variable, not the list being
                    ' enumerated. The new path is what opens the data and is stored as
                    ' SecurityFilename.
                    sDir = Main.gsMainPath & BELRATO.DataLibrary.GetColumnValue(rowStock, "Path")

                    frm.lblSecurityName.Text = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                    frm.lblSecurityDir.Text = sDir
                    frm.UpdateProgressBar(ctr)
                    frm.Refresh()
                    Application.DoEvents()

                    sActSecuritySymbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))

                    If (ScanConditionMatch(sDir, sActSecuritySymbol, Fb, dC, dV, dCC, dCV, sFormula, Periodicity, True, 0)) Then
                        bSkipResult = False

                        If (Not bSkipResult) Then
                            nMatchCount = nMatchCount + 1
                            frm.UpdateMatches((nMatchCount))

                            Try
                                sSQL = "SELECT SecurityName FROM ScannerResult WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormulaName)
                                sSQL = sSQL & " AND SecuritySymbol = " & BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol)
                                Reader = BELRATO.OleDBLibrary.GetDataReader(sSQL, Main.gsConStr)
                                If (Not Reader.Read) Then
                                    nResultCount = nResultCount + 1

                                    sSQLFieldList = ""
                                    sSQLValueList = ""

                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes(sFormulaName))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecuritySymbol", BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol))
                                    ' Unlike the folder pass, the name here is stored without
                                    ' RemoveUnPrintableChars.
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sDir))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[Close]", Format(dC, "0.00"))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", dV.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[CloseCompare]", dCC.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "VolumeCompare", dCV.ToString)

                                    sSQL = "INSERT INTO ScannerResult " & sSQLFieldList & " VALUES " & sSQLValueList

                                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                                End If
                                Reader.Close()
                            Catch ex As Exception
                                General.GenericErrorMessage(ex)
                            End Try
                        End If
                    End If

                    If (frm.CancelPressed) Then Exit For
                    ctr = ctr + 1
                Next
            End If
            If (frm.CancelPressed) Then Exit For
        Next

        ' The status form is disposed whether the scan finished or was cancelled, and the wait
        ' cursor is then restored.
        frm.Dispose()
        frm = Nothing

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same two-pass scan as Explore, with three differences. sFormula is used unchanged as the
    ''' ScannerResult key. The formula is looked up by sFormula without its first character. A match
    ''' is kept only when the formula's last value fits the requested side: bLong True keeps a value
    ''' of 1, and False keeps a value of 2. Any other positive value matches in ScanConditionMatch
    ''' but is skipped here.
    ''' </summary>
    Private Sub ExploreCustom(ByVal list As ArrayList, _
                        ByVal sFormula As String, _
                        ByVal RunDate As DateTime, _
                        Optional ByVal lDateFrom As Long = -1, _
                        Optional ByVal lDateTo As Long = -1, _
                        Optional ByVal Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Day, _
                        Optional ByVal bLong As Boolean = True)

        Dim sDir, sActFileName As String
        Dim nCount As Integer = 0
        Dim ctr As Integer
        Dim nMatchCount As Integer = 0
        Dim frm As New frmExplorerStatus
        Dim bSkipResult As Boolean
        Dim dC, dV, dCC, dCV As Double
        Dim Reader As OleDbDataReader
        Dim sSQL, sActSecuritySymbol As String
        Dim sSQLFieldList As String = ""
        Dim sSQLValueList As String = ""
        Dim dLineValue As Double = 0

        Cursor.Current = Cursors.WaitCursor

        ' The key is the full sFormula, including its first character and any bracketed part,
        ' unlike Explore, which strips the bracket.
        sSQL = "DELETE FROM ScannerResult WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)
        BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)

        frm.MdiParent = Main.gfrmMain


        For Each sDir In list
            If (Path.IsPathRooted(sDir)) Then
                AddSecurityCountInFolder(sDir, nCount)
            Else
                AddSecurityCountInGroup(sDir, nCount)
            End If

        Next

        frm.InitProgressBar(0, nCount)
        frm.InitTotalCount(nCount.ToString)
        frm.Show()

        Dim Fb As FormulaBase = Nothing

        PluginManager.Load(FormulaHelper.Root & "Plugins\")
        ' Substring(1) drops the first character: for a name 'XABC' the formula 'ABC' is loaded,
        ' while results are still filed under 'XABC'.
        Fb = FormulaBase.GetFormulaByName(sFormula.Substring(1))

        ctr = 0

        For Each sDir In list
            If (Path.IsPathRooted(sDir)) Then
                Dim mgr As New MSDataManager(sDir)
                Dim dtStockList As DataTable = mgr.GetStockList

                For Each rowStock As DataRow In dtStockList.Rows
                    frm.lblSecurityName.Text = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                    frm.lblSecurityDir.Text = sDir
                    frm.UpdateProgressBar(ctr)
                    frm.Refresh()
                    Application.DoEvents()

                    sActSecuritySymbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))
                    ' dLineValue receives the last value of the formula's final output line.
                    ' ScanConditionMatch resets it to -1 first on every call, so a value from a
                    ' previous security cannot leak into this test.
                    If (ScanConditionMatch(sDir, sActSecuritySymbol, Fb, dC, dV, dCC, dCV, sFormula, Periodicity, True, dLineValue)) Then
                        ' The flag starts as skip and is cleared only for the wanted side. Worked
                        ' cases: bLong True with value 1 is kept; bLong True with value 2 is
                        ' skipped; bLong False with value 2 is kept; value 0.5 matches the scan
                        ' but is skipped on either side.
                        bSkipResult = True

                        If (bLong And dLineValue = 1) Then bSkipResult = False
                        If (Not bLong And dLineValue = 2) Then bSkipResult = False

                        If (Not bSkipResult) Then
                            nMatchCount = nMatchCount + 1
                            frm.UpdateMatches((nMatchCount))

                            Try
                                sSQL = "SELECT SecurityName FROM ScannerResult WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)
                                sSQL = sSQL & " AND SecuritySymbol = " & BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol)
                                Reader = BELRATO.OleDBLibrary.GetDataReader(sSQL, Main.gsConStr)
                                If (Not Reader.Read) Then
                                    nResultCount = nResultCount + 1

                                    If (sActSecuritySymbol = "500413") Then
                                        Debug.Write("a")
                                    End If

                                    sSQLFieldList = ""
                                    sSQLValueList = ""

                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes(sFormula))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecuritySymbol", BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Name"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sDir))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[Close]", Format(dC, "0.00"))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", dV.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[CloseCompare]", dCC.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "VolumeCompare", dCV.ToString)
                                    sSQL = "INSERT INTO ScannerResult " & sSQLFieldList & " VALUES " & sSQLValueList

                                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                                End If
                                Reader.Close()

                            Catch ex As Exception
                                General.GenericErrorMessage(ex)
                            End Try
                        End If
                    End If

                    If (frm.CancelPressed) Then Exit For
                    ctr = ctr + 1
                Next
            End If
            If (frm.CancelPressed) Then Exit For
        Next

        For Each sDir In list
            If (Not Path.IsPathRooted(sDir)) Then
                Dim dtStockList As DataTable = Metastock.GetStocksInGroup(sDir)
                For Each rowStock As DataRow In dtStockList.Rows
                    sDir = Main.gsMainPath & BELRATO.DataLibrary.GetColumnValue(rowStock, "Path")

                    frm.lblSecurityName.Text = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                    frm.lblSecurityDir.Text = sDir
                    frm.UpdateProgressBar(ctr)
                    frm.Refresh()
                    Application.DoEvents()

                    sActSecuritySymbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))
                    If (ScanConditionMatch(sDir, sActSecuritySymbol, Fb, dC, dV, dCC, dCV, sFormula, Periodicity, True, dLineValue)) Then
                        bSkipResult = True

                        If (bLong And dLineValue = 1) Then bSkipResult = False
                        If (Not bLong And dLineValue = 2) Then bSkipResult = False

                        If (Not bSkipResult) Then
                            nMatchCount = nMatchCount + 1
                            frm.UpdateMatches((nMatchCount))

                            Try
                                sSQL = "SELECT SecurityName FROM ScannerResult WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)
                                sSQL = sSQL & " AND SecuritySymbol = " & BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol)
                                Reader = BELRATO.OleDBLibrary.GetDataReader(sSQL, Main.gsConStr)
                                If (Not Reader.Read) Then
                                    nResultCount = nResultCount + 1

                                    sSQLFieldList = ""
                                    sSQLValueList = ""

                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes(sFormula))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecuritySymbol", BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sDir))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[Close]", Format(dC, "0.00"))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", dV.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[CloseCompare]", dCC.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "VolumeCompare", dCV.ToString)

                                    sSQL = "INSERT INTO ScannerResult " & sSQLFieldList & " VALUES " & sSQLValueList

                                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                                End If
                                Reader.Close()
                            Catch ex As Exception
                                General.GenericErrorMessage(ex)
                            End Try
                        End If
                    End If

                    If (frm.CancelPressed) Then Exit For
                    ctr = ctr + 1
                Next
            End If
            If (frm.CancelPressed) Then Exit For
        Next

        frm.Dispose()
        frm = Nothing

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Evaluates one security with a formula and reports whether the formula's last considered
    ''' value is positive. It fills dClose and dVolume from the chosen bar and dCompareClose and
    ''' dCompareVolume from the bar before it. It returns the formula value through
    ''' dLastValueInFormula and records the chosen bar's date in ScannerParams.Param5 for sFormula.
    ''' Any exception, for example from a missing formula or an index out of range, is swallowed and
    ''' yields False.
    ''' </summary>
    Private Function ScanConditionMatch(ByVal sFilename As String, _
                                        ByVal SecuritySymbol As String, _
                                        ByRef fb As FormulaBase, _
                                        ByRef dClose As Double, _
                                        ByRef dVolume As Double, _
                                        ByRef dCompareClose As Double, _
                                        ByRef dCompareVolume As Double, _
                                        ByVal sFormula As String, _
                                        ByVal Periodicity As DataProvider.MetaStockTimeFrame, _
                                        ByVal bAskForDate As Boolean, _
                                        ByRef dLastValueInFormula As Double) As Boolean

        Dim bMatch As Boolean = False
        Dim lCurrentTime As Long
        Dim dtBuy As Date
        Dim sBuyDate As String = ""
        Dim sSQL As String
        Dim dLastDate As Date

        bMatch = False
        ' Reset first so callers never see a value from an earlier security when this call fails
        ' or the provider is missing.
        dLastValueInFormula = -1

        Try
            Dim sSecuritySymbol As String
            Dim Cycle As DataProvider.MetaStockTimeFrame
            Dim nPeriodicity As Integer

            sSecuritySymbol = ""
            ' Reads the security's master record. Cycle and nPeriodicity decide whether bars are
            ' minute-based, and the fifth argument fills sBuyDate.
            GetSecurityMasterInformation(sFilename, sSecuritySymbol, SecuritySymbol, "", sBuyDate, Cycle, nPeriodicity)

            Dim mgr As New DataProvider.MSDataManager(sFilename)
            Dim DP As DataProvider.IDataProvider

            ' The manager is indexed by symbol. Nothing means the folder has no such security; the
            ' function then returns False and leaves dClose and the other bar outputs as they
            ' were.
            DP = mgr(SecuritySymbol)
            If (Not DP Is Nothing) Then
                ' Securities stored as intraday always use a minute cycle with the stored repeat,
                ' overriding the Periodicity argument; a repeat of 5 gives 5-minute bars. All
                ' others use Periodicity, and unknown values fall back to daily bars.
                If (Cycle = DataProvider.MetaStockTimeFrame.Intraday) Then
                    DP.DataCycle.CycleBase = DataCycleBase.Minute
                    DP.DataCycle.Repeat = nPeriodicity
                Else
                    Select Case (Periodicity)
                        Case DataProvider.MetaStockTimeFrame.Day
                            DP.DataCycle = DataCycle.Day
                        Case DataProvider.MetaStockTimeFrame.Week
                            DP.DataCycle = DataCycle.Week
                        Case DataProvider.MetaStockTimeFrame.Month
                            DP.DataCycle = DataCycle.Month
                        Case DataProvider.MetaStockTimeFrame.Quarter
                            DP.DataCycle = DataCycle.Quarter
                        Case DataProvider.MetaStockTimeFrame.Year
                            DP.DataCycle = DataCycle.Year
                        Case Else
                            DP.DataCycle = DataCycle.Day
                    End Select
                End If

                ' The test-date prompt needs all of these: a caller that allows it, admin mode, no
                ' earlier prompt in this instance, and one fixed computer name. Its answer in
                ' msScanDate then applies to every later security and scan.
                If (bAskForDate And Main.gbAdminMode And Not mbDateAsked) Then
                    If (SystemInformation.ComputerName = "DEVPC01") Then
                        mbDateAsked = True
                        msScanDate = InputBox.ShowInputBox("Date " & SecuritySymbol, "")
                    End If
                End If

                Dim ctr As Integer
                Dim dt As Date
                Dim DataEnd As Integer
                Dim DataStart As Integer
                Dim FormulaPack As FormulaPackage
                Dim Data As FormulaData

                ' The default takes the newest bar as DataEnd and the bar before as DataStart, but
                ' only when DataEnd - 1 > 0. Worked numbers: Count 5 gives DataEnd 4 and DataStart
                ' 3; Count 2 gives DataEnd 1 and DataStart -1, so there are no comparison values.
                If (msScanDate = "") Then
                    DataEnd = DP.Count - 1
                    If ((DataEnd - 1) > 0) Then
                        DataStart = DataEnd - 1
                    Else
                        DataStart = -1
                    End If
                Else
                    ' With a test date, bars are searched from newest to oldest for one whose
                    ' DATE, stored as an OLE Automation date, equals dt exactly, and the first hit
                    ' sets both indexes. If none matches, DataEnd and DataStart keep their initial
                    ' 0 and the first bar is evaluated.
                    dt = DateLibrary.ConvertDateInternalToVB(msScanDate, "")
                    For ctr = DP.Count - 1 To 0 Step -1
                        If (Date.FromOADate(DP("DATE")(ctr)) = dt) Then
                            DataEnd = ctr
                            If (ctr > 0) Then
                                DataStart = ctr - 1
                            Else
                                DataStart = -1
                            End If
                            Exit For
                        End If
                    Next ctr
                End If

                dClose = DP("CLOSE")(DataEnd)
                dVolume = DP("VOLUME")(DataEnd)
                ' The test is DataStart > 0, so a previous bar at index 0 counts as no previous
                ' bar. Example: a test date matching bar 1 gives DataStart 0, so the compare
                ' values become -1 and Param5 is cleared.
                If (DataStart > 0) Then
                    dCompareClose = DP("CLOSE")(DataStart)
                    dCompareVolume = DP("VOLUME")(DataStart)
                    dLastDate = Date.FromOADate(DP("DATE")(DataStart))
                    dLastDate = Date.FromOADate(DP("DATE")(DataEnd))

                    ' Param5 gets the evaluated bar's date as dd.MM.yyyy, such as day 5 of month 3
                    ' written 05.03 followed by the four-digit year. The write happens for each
                    ' security, so after a scan it reflects the last security processed.
                    sSQL = "UPDATE ScannerParams" & _
                            " SET Param5 = " & BELRATO.DataLibrary.EncloseStrInQuotes(Format(dLastDate, "dd.MM.yyyy")) & _
                            " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)

                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                Else
                    dCompareClose = -1
                    dCompareVolume = -1

                    sSQL = "UPDATE ScannerParams" & _
                            " SET Param5 = NULL" & _
                            " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)

                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                End If

                ' The formula runs over the whole series, but only its last output line
                ' (FormulaPack.Count - 1) is read, at position DataEnd, so the final line decides
                ' the match.
                FormulaPack = fb.Run(DP)
                Data = FormulaPack(FormulaPack.Count - 1)

                ' Any value above 0 matches, including fractions such as 0.5; 0 and negative
                ' values do not. sBuyDate is parsed when present, but both branches set bMatch the
                ' same way.
                If (Data.Length > 0) Then
                    dLastValueInFormula = Data(DataEnd)
                    If (dLastValueInFormula > 0) Then
                        If (sBuyDate <> "") Then
                            dtBuy = DateLibrary.ConvertDateInternalToVB(sBuyDate, "")
                            bMatch = True
                        Else
                            bMatch = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return bMatch
    End Function

    ''' <summary>
    ''' Intraday version of ScanConditionMatch. Data comes from DBDataManager for the last 30 days
    ''' up to today, always in minute bars whose length comes from nRepeat. Index selection, the
    ''' Param5 update and the positive-value rule follow ScanConditionMatch.
    ''' </summary>
    Private Function ScanConditionMatch_ID(ByVal sFilename As String, _
                                        ByVal SecuritySymbol As String, _
                                        ByRef fb As FormulaBase, _
                                        ByRef dClose As Double, _
                                        ByRef dVolume As Double, _
                                        ByRef dCompareClose As Double, _
                                        ByRef dCompareVolume As Double, _
                                        ByVal sFormula As String, _
                                        ByVal Periodicity As DataProvider.MetaStockTimeFrame, _
                                        ByVal bAskForDate As Boolean, _
                                        ByRef dLastValueInFormula As Double, _
                                        ByVal nRepeat As Integer) As Boolean

        Dim bMatch As Boolean = False
        Dim lCurrentTime As Long
        Dim dtBuy As Date
        Dim sBuyDate As String = ""
        Dim sSQL As String
        Dim dLastDate As Date

        bMatch = False
        dLastValueInFormula = -1

        Try
            Dim sSecuritySymbolAlias, sSecuritySymbol As String
            Dim Cycle As DataProvider.MetaStockTimeFrame
            Dim nPeriodicity As Integer

            sSecuritySymbolAlias = ""

            sSecuritySymbol = ""
            Cycle = DataProvider.MetaStockTimeFrame.Intraday

            Dim mgr As New DBDataManager
            Dim DP As DataProvider.IDataProvider

            ' FromDate and TillDate are set before the manager is indexed, so they are in place
            ' when the provider for SecuritySymbol is created.
            mgr.FromDate = Now.Date.AddDays(-30)
            mgr.TillDate = Now.Date
            DP = mgr(SecuritySymbol)

            If (Not DP Is Nothing) Then
                DP.DataCycle.CycleBase = DataCycleBase.Minute
                ' Each bar spans nRepeat minutes. ExecuteExplorerRealTime_TejiMandi passes 5,
                ' while TejiMandiSignal passes its own caller's value.
                DP.DataCycle.Repeat = nRepeat

                If (bAskForDate And Main.gbAdminMode And Not mbDateAsked) Then
                    If (SystemInformation.ComputerName = "DEVPC01") Then
                        mbDateAsked = True
                        msScanDate = InputBox.ShowInputBox("Date", "")
                    End If
                End If

                Dim ctr As Integer
                Dim dt As Date
                Dim DataEnd As Integer
                Dim DataStart As Integer
                Dim FormulaPack As FormulaPackage
                Dim Data As FormulaData

                If (msScanDate = "") Then
                    DataEnd = DP.Count - 1
                    If ((DataEnd - 1) > 0) Then
                        DataStart = DataEnd - 1
                    Else
                        DataStart = -1
                    End If
                Else
                    dt = DateLibrary.ConvertDateInternalToVB(msScanDate, "")
                    For ctr = DP.Count - 1 To 0 Step -1
                        If (Date.FromOADate(DP("DATE")(ctr)) = dt) Then
                            DataEnd = ctr
                            If (ctr > 0) Then
                                DataStart = ctr - 1
                            Else
                                DataStart = -1
                            End If
                            Exit For
                        End If
                    Next ctr
                End If

                dClose = DP("CLOSE")(DataEnd)
                dVolume = DP("VOLUME")(DataEnd)
                If (DataStart > 0) Then
                    dCompareClose = DP("CLOSE")(DataStart)
                    dCompareVolume = DP("VOLUME")(DataStart)
                    dLastDate = Date.FromOADate(DP("DATE")(DataStart))
                    dLastDate = Date.FromOADate(DP("DATE")(DataEnd))

                    sSQL = "UPDATE ScannerParams" & _
                            " SET Param5 = " & BELRATO.DataLibrary.EncloseStrInQuotes(Format(dLastDate, "dd.MM.yyyy")) & _
                            " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)

                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                Else
                    dCompareClose = -1
                    dCompareVolume = -1

                    sSQL = "UPDATE ScannerParams" & _
                            " SET Param5 = NULL" & _
                            " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)

                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                End If

                FormulaPack = fb.Run(DP)
                Data = FormulaPack(FormulaPack.Count - 1)

                If (Data.Length > 0) Then
                    dLastValueInFormula = Data(DataEnd)
                    If (dLastValueInFormula > 0) Then
                        ' sBuyDate stays empty in this function, so a positive value always lands
                        ' in the Else branch and matches.
                        If (sBuyDate <> "") Then
                            dtBuy = DateLibrary.ConvertDateInternalToVB(sBuyDate, "")
                            If (Math.Abs(DateDiff(DateInterval.Day, dtBuy, Now)) <= 5) Then
                                bMatch = True
                            End If
                        Else
                            bMatch = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return bMatch
    End Function
    ''' <summary>
    ''' Opens the results form modally for a scan key. It strips a bracketed argument the same way
    ''' Explore does, so 'OVERSOLD(20)' reads the rows saved under 'OVERSOLD'. After the dialog
    ''' closes, the form's open-all flag is copied to mbOpenAllClicked before disposal.
    ''' </summary>
    Public Sub ShowExplorerOutput(ByVal sFormulaName As String)
        Dim frmExpOut As New frmExplorerOutput
        Dim sFormulaNameTemp As String = ""

        If (sFormulaName.Contains("(")) Then
            sFormulaNameTemp = sFormulaName.Substring(0, sFormulaName.IndexOf("("))
        Else
            sFormulaNameTemp = sFormulaName
        End If

        frmExpOut.Initialise(sFormulaNameTemp)
        frmExpOut.ShowDialog()
        mbOpenAllClicked = frmExpOut.mbOpenAllClicked
        frmExpOut.Dispose()
    End Sub
    ''' <summary>
    ''' Checks whether a security has a bar at a reference point and returns that bar's close and
    ''' volume as the compare values, with the newest bar's close and volume as the current values.
    ''' The reference point is the date and time for intraday securities and the date alone for all
    ''' others. All four outputs start at -1, so a caller sees -1 for anything not found. An
    ''' optional volume floor rejects securities whose newest volume is below dCheckVol.
    ''' </summary>
    Private Function ScanConditionMatch_Performance(ByVal sFilename As String, _
                                                    ByVal SecuritySymbol As String, _
                                                    ByVal dtCompareDate As Date, _
                                                    ByRef dClose As Double, _
                                                    ByRef dVolume As Double, _
                                                    ByRef dCompareClose As Double, _
                                                    ByRef dCompareVolume As Double, _
                                                    ByVal dCheckVol As Double, _
                                                    ByVal dtCompareDateDatePart As Date) As Boolean
        Dim bMatch As Boolean = False
        Dim Periodicity As DataProvider.MetaStockTimeFrame
        Dim nPeriodicity As Integer
        Dim dtCompareDateTimePart As Date = dtCompareDateDatePart

        bMatch = False
        dClose = -1
        dVolume = -1
        dCompareClose = -1
        dCompareVolume = -1

        Try
            Dim sSecuritySymbolAlias, sSecuritySymbol As String
            sSecuritySymbolAlias = ""
            sSecuritySymbol = ""
            GetSecurityMasterInformation(sFilename, sSecuritySymbol, SecuritySymbol, "", sSecuritySymbolAlias, Periodicity, nPeriodicity)

            Dim mgr As New DataProvider.MSDataManager(sFilename)
            Dim DP As DataProvider.IDataProvider

            DP = mgr(SecuritySymbol)
            If (Not DP Is Nothing) Then
                ' Current close and volume are read from the last bar before the cycle is changed
                ' below.
                dClose = DP("CLOSE")(DP.Count - 1)
                dVolume = DP("VOLUME")(DP.Count - 1)

                ' The cycle follows the security's own stored periodicity, not a caller argument.
                ' Only intraday securities compare at the exact time in dtCompareDate; all others
                ' keep dtCompareDateDatePart, which the caller builds from the date text without a
                ' time.
                Select Case (Periodicity)
                    Case DataProvider.MetaStockTimeFrame.Day
                        DP.DataCycle = DataCycle.Day
                    Case DataProvider.MetaStockTimeFrame.Week
                        DP.DataCycle = DataCycle.Week
                    Case DataProvider.MetaStockTimeFrame.Month
                        DP.DataCycle = DataCycle.Month
                    Case DataProvider.MetaStockTimeFrame.Quarter
                        DP.DataCycle = DataCycle.Quarter
                    Case DataProvider.MetaStockTimeFrame.Year
                        DP.DataCycle = DataCycle.Year
                    Case DataProvider.MetaStockTimeFrame.Intraday
                        DP.DataCycle = DataCycle.Minute
                        DP.DataCycle.Repeat = nPeriodicity
                        dtCompareDateTimePart = dtCompareDate
                    Case Else
                        DP.DataCycle = DataCycle.Day
                End Select
                Dim nIndex As Integer
                Dim dValue As Date = dtCompareDateTimePart

                ' GetDataForDate fills dCompareClose and dCompareVolume for the bar at dValue. If
                ' it finds none they keep -1, which is what the next line tests.
                GetDataForDate(dValue, DP, 0, 0, 0, dCompareClose, dCompareVolume)
                If (Not dCompareClose = -1) Then bMatch = True

                ' dCheckVol 0 disables the floor. Example: a floor of 10000 with newest volume
                ' 8000 rejects the security, while 12000 keeps it.
                If (Not dCheckVol = 0) Then
                    If (dVolume < dCheckVol) Then
                        bMatch = False
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return bMatch
    End Function
    ''' <summary>
    ''' Asks for a reference date, an optional time and a volume floor. It then lists every security
    ''' that has a bar at that reference point, storing its current and reference close and volume
    ''' in ScannerResult under sFormula. No formula is run, and unlike Explore there is no duplicate
    ''' check, so a symbol reached twice is stored twice. Cancelling the dialog leaves the database
    ''' untouched.
    ''' </summary>
    Private Sub PerformanceQuery(ByVal list As ArrayList, _
                        ByVal sFormula As String, _
                        ByVal RunDate As DateTime, _
                        Optional ByVal Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Day)

        Dim sDir, sActFileName, SDate As String
        Dim nCount As Integer = 0
        Dim ctr As Integer
        Dim nMatchCount As Integer = 0
        Dim frm As New frmExplorerStatus
        Dim bSkipResult As Boolean
        Dim dC, dV, dCC, dCV As Double
        Dim Reader As OleDbDataReader
        Dim sSQL, sActSecuritySymbol As String
        Dim sSQLFieldList As String = ""
        Dim sSQLValueList As String = ""
        Dim dVolumeLimit As Double
        Dim dFirstLastTime, dFirstDate As Date
        Dim oFrm As New frmPerformanceQueryParam

        ' Today in dd.MM.yyyy is offered as the default date.
        SDate = Format(Date.Now, "dd.MM.yyyy")

        oFrm.Initialise(SDate, "")

        If (oFrm.ShowDialog = Windows.Forms.DialogResult.Cancel) Then
            oFrm.Dispose()
            oFrm = Nothing
            Cursor.Current = Cursors.Default
        Else

            SDate = oFrm.txtFirstDate.Text
            ' Val reads the leading number of the volume text. Empty or non-numeric text gives 0,
            ' which turns the volume floor off.
            dVolumeLimit = Val(oFrm.txtVolume.Text)
            oFrm.Dispose()

            dFirstDate = BELRATO.DateLibrary.ConvertDateInternalToVB(SDate, "")

            ' Without a time, the date-only value also serves as the intraday compare point; with
            ' a time, intraday securities are compared at that time on that date.
            If (oFrm.txtFirstTime.Text = "") Then
                dFirstLastTime = BELRATO.DateLibrary.ConvertDateInternalToVB(SDate, "")
            Else
                dFirstLastTime = BELRATO.DateLibrary.ConvertDateInternalToVB(SDate, oFrm.txtFirstTime.Text)
            End If

            ' Param5 records the chosen reference date text for this scanner before the old
            ' results are deleted.
            sSQL = "UPDATE ScannerParams" & _
                " SET Param5 = " & BELRATO.DataLibrary.EncloseStrInQuotes(SDate) & _
                " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)
            BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)

            sSQL = "DELETE FROM ScannerResult WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)
            BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)

            frm.MdiParent = Main.gfrmMain

            For Each sDir In list
                If (Path.IsPathRooted(sDir)) Then
                    AddSecurityCountInFolder(sDir, nCount)
                Else
                    AddSecurityCountInGroup(sDir, nCount)
                End If
            Next

            frm.InitProgressBar(0, nCount)
            frm.InitTotalCount(nCount.ToString)
            frm.Show()

            ctr = 0

            For Each sDir In list
                If (Path.IsPathRooted(sDir)) Then
                    Dim mgr As New MSDataManager(sDir)
                    Dim dtStockList As DataTable = mgr.GetStockList

                    For Each rowStock As DataRow In dtStockList.Rows
                        frm.lblSecurityName.Text = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                        frm.lblSecurityDir.Text = sDir
                        frm.UpdateProgressBar(ctr)
                        frm.Refresh()
                        Application.DoEvents()

                        sActSecuritySymbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))
                        ' dFirstLastTime carries the time for intraday securities and dFirstDate
                        ' the plain date for all others; ScanConditionMatch_Performance picks
                        ' between them for each security.
                        If (ScanConditionMatch_Performance(sDir, sActSecuritySymbol, dFirstLastTime, dC, dV, dCC, dCV, dVolumeLimit, dFirstDate)) Then
                            bSkipResult = False

                            If (Not bSkipResult) Then
                                nMatchCount = nMatchCount + 1
                                frm.UpdateMatches((nMatchCount))

                                Try
                                    nResultCount = nResultCount + 1

                                    sSQLFieldList = ""
                                    sSQLValueList = ""

                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes(sFormula))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecuritySymbol", BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Name"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sDir))
                                    ' Close and the other numbers are written with plain ToString,
                                    ' so there is no two-decimal rounding here, unlike Explore.
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[Close]", dC.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", dV.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CloseCompare", dCC.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "VolumeCompare", dCV.ToString)
                                    sSQL = "INSERT INTO ScannerResult " & sSQLFieldList & " VALUES " & sSQLValueList

                                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                                Catch ex As Exception
                                    General.GenericErrorMessage(ex)
                                End Try
                            End If

                        End If

                        If (frm.CancelPressed) Then Exit For
                        ctr = ctr + 1
                    Next
                End If
                If (frm.CancelPressed) Then Exit For
            Next

            ' ctr restarts at 0 here, so the progress bar starts over for the group pass instead
            ' of continuing from the folder pass.
            ctr = 0
            For Each sDir In list
                If (Not Path.IsPathRooted(sDir)) Then
                    Dim dtStockList As DataTable = Metastock.GetStocksInGroup(sDir)
                    For Each rowStock As DataRow In dtStockList.Rows
                        sDir = Main.gsMainPath & BELRATO.DataLibrary.GetColumnValue(rowStock, "Path")

                        frm.lblSecurityName.Text = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                        frm.lblSecurityDir.Text = sDir
                        frm.UpdateProgressBar(ctr)
                        frm.Refresh()
                        Application.DoEvents()

                        If (ScanConditionMatch_Performance(sDir, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol")), dFirstLastTime, dC, dV, _
                                                            dCC, dCV, dVolumeLimit, dFirstDate)) Then
                            bSkipResult = False

                            If (Not bSkipResult) Then
                                nMatchCount = nMatchCount + 1
                                frm.UpdateMatches((nMatchCount))

                                Try

                                    nResultCount = nResultCount + 1

                                    sSQLFieldList = ""
                                    sSQLValueList = ""

                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes(sFormula))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecuritySymbol", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Name"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sDir))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[Close]", dC.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", dV.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CloseCompare", dCC.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "VolumeCompare", dCV.ToString)

                                    sSQL = "INSERT INTO ScannerResult " & sSQLFieldList & " VALUES " & sSQLValueList

                                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                                Catch ex As Exception
                                    General.GenericErrorMessage(ex)
                                End Try
                            End If
                        End If

                        If (frm.CancelPressed) Then Exit For
                        ctr = ctr + 1
                    Next
                End If
                If (frm.CancelPressed) Then Exit For
            Next

            frm.Dispose()
            frm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Finds securities whose newest volume is above their average volume over a chosen number of
    ''' bars of a chosen length. The dialog gives the bar length and count. The choice is stored in
    ''' ScannerParams, so the next LoadExplorerParams returns it as the period letter. Hits are
    ''' written to ScannerResult without a duplicate check, and the bar length used comes from the
    ''' dialog.
    ''' </summary>
    Private Sub VolumeBreakQuery(ByVal list As ArrayList, _
                        ByVal sFormula As String, _
                        ByVal RunDate As DateTime, _
                        Optional ByVal Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Day)

        Dim sDir, sActFileName As String
        Dim nCount As Integer = 0
        Dim ctr As Integer
        Dim nMatchCount As Integer = 0
        Dim frm As New frmExplorerStatus
        Dim bSkipResult As Boolean
        Dim dC, dV, dCC, dCV As Double
        Dim Reader As OleDbDataReader
        Dim sSQL, sActSecuritySymbol As String
        Dim sSQLFieldList As String = ""
        Dim sSQLValueList As String = ""
        Dim oFrm As New frmVolumeBreakQuery
        Dim sPeriod As String
        Dim pMainPeriod As DataCycle
        Dim nChkPeriod As Integer

        If (oFrm.ShowDialog = Windows.Forms.DialogResult.Cancel) Then
            oFrm.Dispose()
            oFrm = Nothing
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        sPeriod = "D"
        ' Combo index 0, 1 and 2 map to daily, weekly and monthly bars with letters D, W and M. No
        ' selection (-1) or any other index falls back to daily.
        Select Case oFrm.cboPeriod.SelectedIndex
            Case 0
                pMainPeriod = DataCycle.Day
                sPeriod = "D"
            Case 1
                pMainPeriod = DataCycle.Week
                sPeriod = "W"
            Case 2
                pMainPeriod = DataCycle.Month
                sPeriod = "M"
            Case Else
                pMainPeriod = DataCycle.Day
                sPeriod = "D"
        End Select

        ' Val turns the days text into a number. Empty or non-numeric text gives 0, which makes
        ' the average's divisor zero.
        nChkPeriod = Val(oFrm.txtDays.Text)
        oFrm.Dispose()
        oFrm = Nothing

        ' Param5 gets today's date and Param2 the period letter; ExecuteExplorer maps that letter
        ' back to a timeframe on the next run.
        sSQL = "UPDATE ScannerParams" & _
            " SET Param5 = " & BELRATO.DataLibrary.EncloseStrInQuotes(Format(Now, "dd.MM.yyyy")) & ", Param2 = " & _
            BELRATO.DataLibrary.EncloseStrInQuotes(sPeriod) & _
            " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)
        BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)

        sSQL = "DELETE FROM ScannerResult WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)
        BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)


        frm.MdiParent = Main.gfrmMain

        For Each sDir In list
            If (Path.IsPathRooted(sDir)) Then
                AddSecurityCountInFolder(sDir, nCount)
            Else
                AddSecurityCountInGroup(sDir, nCount)
            End If
        Next

        frm.InitProgressBar(0, nCount)
        frm.InitTotalCount(nCount.ToString)
        frm.Show()

        ctr = 0

        For Each sDir In list
            If (Path.IsPathRooted(sDir)) Then
                Dim mgr As New MSDataManager(sDir)
                Dim dtStockList As DataTable = mgr.GetStockList

                For Each rowStock As DataRow In dtStockList.Rows
                    frm.lblSecurityName.Text = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                    frm.lblSecurityDir.Text = sDir
                    frm.UpdateProgressBar(ctr)
                    frm.Refresh()
                    Application.DoEvents()

                    sActSecuritySymbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))
                    ' dCheckVol is passed as 0, so the break test depends only on pMainPeriod and
                    ' nChkPeriod.
                    If (ScanConditionMatch_VolumeBreakQuery(sDir, sActSecuritySymbol, dC, dV, dCC, dCV, 0, pMainPeriod, nChkPeriod)) Then
                        bSkipResult = False

                        If (Not bSkipResult) Then
                            nMatchCount = nMatchCount + 1
                            frm.UpdateMatches((nMatchCount))

                            Try
                                nResultCount = nResultCount + 1

                                sSQLFieldList = ""
                                sSQLValueList = ""

                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes(sFormula))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecuritySymbol", BELRATO.DataLibrary.EncloseStrInQuotes(sActSecuritySymbol))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Name"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sDir))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[Close]", dC.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", dV.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CloseCompare", dCC.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "VolumeCompare", dCV.ToString)
                                sSQL = "INSERT INTO ScannerResult " & sSQLFieldList & " VALUES " & sSQLValueList

                                BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                            Catch ex As Exception
                                General.GenericErrorMessage(ex)
                            End Try
                        End If

                    End If

                    If (frm.CancelPressed) Then Exit For
                    ctr = ctr + 1
                Next
            End If
            If (frm.CancelPressed) Then Exit For
        Next

        ' The progress counter starts again at 0 for the group pass, as in PerformanceQuery.
        ctr = 0
        For Each sDir In list
            If (Not Path.IsPathRooted(sDir)) Then
                Dim dtStockList As DataTable = Metastock.GetStocksInGroup(sDir)
                For Each rowStock As DataRow In dtStockList.Rows
                    sDir = Main.gsMainPath & BELRATO.DataLibrary.GetColumnValue(rowStock, "Path")

                    frm.lblSecurityName.Text = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                    frm.lblSecurityDir.Text = sDir
                    frm.UpdateProgressBar(ctr)
                    frm.Refresh()
                    Application.DoEvents()

                    If (ScanConditionMatch_VolumeBreakQuery(sDir, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol")), dC, dV, _
                                                        dCC, dCV, 0, pMainPeriod, nChkPeriod)) Then
                        bSkipResult = False

                        If (Not bSkipResult) Then
                            nMatchCount = nMatchCount + 1
                            frm.UpdateMatches((nMatchCount))

                            Try
                                nResultCount = nResultCount + 1

                                sSQLFieldList = ""
                                sSQLValueList = ""

                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "ScannerFormulaName", BELRATO.DataLibrary.EncloseStrInQuotes(sFormula))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecuritySymbol", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Name"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sDir))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "[Close]", dC.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", dV.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CloseCompare", dCC.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "VolumeCompare", dCV.ToString)

                                sSQL = "INSERT INTO ScannerResult " & sSQLFieldList & " VALUES " & sSQLValueList

                                BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                            Catch ex As Exception
                                General.GenericErrorMessage(ex)
                            End Try
                        End If
                    End If

                    If (frm.CancelPressed) Then Exit For
                    ctr = ctr + 1
                Next
            End If
            If (frm.CancelPressed) Then Exit For
        Next

        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Sets the bar length, then compares the newest bar's volume with the average volume of the
    ''' last nDays bars, the newest one included. dCompareVolume returns that average, and dClose
    ''' and dVolume return the newest bar's values. dCompareClose stays at -1. A missing security or
    ''' any exception yields False.
    ''' </summary>
    Private Function ScanConditionMatch_VolumeBreakQuery(ByVal sFilename As String, _
                                            ByVal SecuritySymbol As String, _
                                            ByRef dClose As Double, _
                                            ByRef dVolume As Double, _
                                            ByRef dCompareClose As Double, _
                                            ByRef dCompareVolume As Double, _
                                            ByVal dCheckVol As Double, _
                                            ByVal MainPeriod As DataCycle, _
                                            ByVal nDays As Integer) As Boolean

        Dim bMatch As Boolean = False
        Dim Periodicity As DataProvider.MetaStockTimeFrame
        Dim nPeriodicity As Integer

        bMatch = False
        dClose = -1
        dVolume = -1
        dCompareClose = -1
        dCompareVolume = -1

        Try
            Dim sSecuritySymbolAlias, sSecuritySymbol As String
            sSecuritySymbolAlias = ""
            sSecuritySymbol = ""
            GetSecurityMasterInformation(sFilename, sSecuritySymbol, SecuritySymbol, "", sSecuritySymbolAlias, Periodicity, nPeriodicity)

            Dim mgr As New DataProvider.MSDataManager(sFilename)
            Dim DP As DataProvider.IDataProvider

            DP = mgr(SecuritySymbol)
            If (Not DP Is Nothing) Then
                ' Cycles are compared by CycleBase only, so a weekly or monthly choice matches
                ' whatever its repeat value; anything else gives daily bars.
                If (MainPeriod.CycleBase = DataCycle.Day.CycleBase) Then
                    DP.DataCycle = DataCycle.Day
                ElseIf (MainPeriod.CycleBase = DataCycle.Week.CycleBase) Then
                    DP.DataCycle = DataCycle.Week
                ElseIf (MainPeriod.CycleBase = DataCycle.Month.CycleBase) Then
                    DP.DataCycle = DataCycle.Month
                Else
                    DP.DataCycle = DataCycle.Day
                End If

                Dim nIndex, nIndexCompare, n As Integer
                Dim dt As Double
                dClose = DP("CLOSE")(DP.Count - 1)

                dVolume = DP("VOLUME")(DP.Count - 1)

                ' Worked example: 30 bars and nDays 5 give nIndex 29 and nIndexCompare 29 - 5 + 1
                ' = 25, so bars 25 to 29, five bars, are summed. With only 3 bars the start is
                ' clamped to 0, and the three volumes are still divided by 5.
                nIndex = DP.Count - 1
                nIndexCompare = nIndex - nDays
                nIndexCompare = nIndexCompare + 1
                If (nIndexCompare < 0) Then
                    nIndexCompare = 0
                End If

                Dim dCompareVolAvg As Double = 0
                Dim dCompareVolSum As Double = 0
                For n = nIndexCompare To nIndex
                    dCompareVolSum = dCompareVolSum + DP("VOLUME")(n)
                Next

                ' The sum is a Double, so nDays 0 gives 0 divided by 0, which is NaN rather than
                ' an exception. The comparison below is then false.
                dCompareVolAvg = dCompareVolSum / nDays
                dCompareVolume = dCompareVolAvg

                ' Because the newest bar is part of the average, volumes 100, 100, 100, 100 and
                ' 200 with nDays 5 give an average of 120, and 200 > 120 matches. A volume equal
                ' to the average does not match.
                If (dVolume > dCompareVolAvg) Then bMatch = True

            End If
        Catch ex As Exception
        End Try
        Return bMatch
    End Function

    ''' <summary>
    ''' Entry point for the standard scanners. It resets the hit counter and loads the saved
    ''' directories and period letter. It lets the user confirm or change the directories, saves
    ''' them, and then sends the run to PerformanceQuery, VolumeBreakQuery or Explore according to
    ''' the scanner name. An empty name does nothing, and cancelling the directory dialog skips both
    ''' the save and the scan.
    ''' </summary>
    Public Sub ExecuteExplorer(sFormulaName As String, _
                                ByVal sExplorerName As String)

        Dim sPeriod As String = ""
        Dim pMainPeriod As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Day
        nResultCount = 0

        'Load all saved expl;orer settings.
        If (sFormulaName <> "") Then
            ' The class-level list is refilled with the saved directories, which the dialog then
            ' shows and may replace.
            list = New ArrayList
            LoadExplorerParams(sFormulaName, list, sPeriod)
            ' Unknown or empty letters leave pMainPeriod at daily, its initial value.
            If (sPeriod = "D") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Day
            ElseIf (sPeriod = "W") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Week
            ElseIf (sPeriod = "M") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Month
            ElseIf (sPeriod = "Y") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Year
            ElseIf (sPeriod = "Q") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Quarter
            End If

            ' The directories are saved before the scan starts, so they persist even when the scan
            ' is cancelled or finds nothing.
            If (SelectMSDirectories(list, sFormulaName, sExplorerName)) Then
                SaveExplorerParams(sFormulaName, list)

                ' '@PERF@' and '@@VOLBRK@@' must match exactly, while OVERBOUGHT and OVERSOLD are
                ' compared in upper case, so any letter case selects them.
                If (sFormulaName = "@PERF@") Then
                    PerformanceQuery(list, sFormulaName, Now, DataProvider.MetaStockTimeFrame.Day)
                ElseIf (sFormulaName = "@@VOLBRK@@") Then
                    VolumeBreakQuery(list, sFormulaName, Now, DataProvider.MetaStockTimeFrame.Day)
                ElseIf (sFormulaName.ToUpper = "OVERBOUGHT") Then
                    Dim s As String

                    ' The answer becomes the formula argument: 80 turns OVERBOUGHT into
                    ' OVERBOUGHT(80), which Explore loads by that full name and files under
                    ' OVERBOUGHT. An empty answer ends the method with no scan and no message.
                    s = InputBox.ShowInputBox("Stochastic value >=", "80")
                    If (s = "") Then
                        Exit Sub 'Cancel button was pressed
                    Else
                        ' sFormulaName is a ByVal parameter, so appending the argument does not
                        ' change the caller's string.
                        sFormulaName = sFormulaName & "(" & s & ")"
                        Explore(list, sFormulaName, Now, lDateFrom, , pMainPeriod)
                    End If
                ElseIf (sFormulaName.ToUpper = "OVERSOLD") Then
                    Dim s As String

                    s = InputBox.ShowInputBox("Stochastic value <=", "20")
                    If (s = "") Then
                        Exit Sub  'Cancel button was pressed
                    Else
                        sFormulaName = sFormulaName & "(" & s & ")"
                        Explore(list, sFormulaName, Now, lDateFrom, , pMainPeriod)
                    End If
                Else
                    Explore(list, sFormulaName, Now, lDateFrom, , pMainPeriod)
                End If

                ' For PerformanceQuery and VolumeBreakQuery every match counts here; for Explore
                ' only symbols newly inserted count.
                If (nResultCount > 0) Then
                    ShowExplorerOutput(sFormulaName)
                Else
                    MsgBox("The Scanner did not find any stocks!", MsgBoxStyle.OkOnly, General.LicensedTo)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same load, confirm, save and report sequence as ExecuteExplorer, but it always runs
    ''' ExploreCustom and passes bLong, so only long (value 1) or short (value 2) signals are kept.
    ''' Unknown period letters fall back to daily here too, through the explicit Else.
    ''' </summary>
    Public Sub ExecuteExplorerCustom(sFormulaName As String, _
                              sExplorerName As String, _
                              ByVal bLong As Boolean)

        Dim sPeriod As String = ""
        Dim pMainPeriod As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Day
        nResultCount = 0

        'Load all saved expl;orer settings.
        If (sFormulaName <> "") Then
            list = New ArrayList
            LoadExplorerParams(sFormulaName, list, sPeriod)
            If (sPeriod = "D") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Day
            ElseIf (sPeriod = "W") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Week
            ElseIf (sPeriod = "M") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Month
            ElseIf (sPeriod = "Y") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Year
            ElseIf (sPeriod = "Q") Then
                pMainPeriod = DataProvider.MetaStockTimeFrame.Quarter
            Else
                pMainPeriod = DataProvider.MetaStockTimeFrame.Day
            End If

            If (SelectMSDirectories(list, sFormulaName, sExplorerName)) Then
                SaveExplorerParams(sFormulaName, list)

                ' The output form is opened with sFormulaName as given; ShowExplorerOutput strips
                ' any bracketed argument before reading results.
                ExploreCustom(list, sFormulaName, Now, lDateFrom, , pMainPeriod, bLong)

                If (nResultCount > 0) Then
                    ShowExplorerOutput(sFormulaName)
                Else
                    MsgBox("The Scanner did not find any stocks!", MsgBoxStyle.OkOnly, General.LicensedTo)
                End If
            End If

        End If

    End Sub
#Region "Intraday Explorers"

    Public Sub ExecuteExplorerRealTime_TejiMandi(ByVal sVolume As String, ByVal sSystem As String, ByVal sTable As String)
        Dim Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Intraday
        Dim sSQLFieldList As String
        Dim sSQLValueList As String
        Dim sSQL As String
        Dim sActFileName As String = General.GetKeyValue("IntradayPath", "")
        Dim sCurClose, sVol, CurrVol, sPrevClose As Double
        Dim sTimeHM As String = ""
        Dim sTimeHMS As String = ""
        Dim dTimeToTestIfMonitoringPossible As Date
        Dim bMonitoring As Boolean = False
        Dim nSignal As Double
        Dim SecuritySymbol As String
        Dim CurData As DateTime
        Dim sCurTime As String
        Dim sTableName As String

        Cursor.Current = Cursors.WaitCursor

        Dim nSingle As Double
        PluginManager.Load(FormulaHelper.Root & "Plugins\")
        ' The formula is loaded once for the whole stock list.
        Dim Fb As FormulaBase = FormulaBase.GetFormulaByName(sSystem)

        ' The IntradayPath setting only gates the run on a rooted path and is stored as
        ' SecurityFilename; the stock data comes from DBDataManager.
        If (Path.IsPathRooted(sActFileName)) Then
            Dim mgr As New DBDataManager
            Dim dt As DataTable = mgr.GetTable("@@STK@@")

            For Each row As DataRow In dt.Rows
                SecuritySymbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))

                ' The tick call fills the time of the last tick, its close and volume, and sVol in
                ' the seventh position, whose value is stored below in the PrevClose column.
                GetLastTickInformation_ID(SecuritySymbol, "", sTimeHMS, sCurClose, CurrVol, True, sVol, sPrevClose, False, 0, "")
                sCurTime = sTimeHMS
                nSingle = sVol

                ' Literal zeros fill the bar outputs, which this method does not read. nSignal
                ' receives the formula's last value, or -1 when evaluation fails.
                If (ScanConditionMatch_ID(sActFileName, SecuritySymbol, Fb, 0, 0, 0, 0, sSystem, DataProvider.MetaStockTimeFrame.Intraday, False, nSignal, 5)) Then
                    If (nSignal = 1) Then
                        Try
                            sSQLFieldList = ""
                            sSQLValueList = ""
                            sSQL = ""

                            ' OBOS and STOC rows are built only when the tick time is not blank,
                            ' leaving sSQL empty otherwise. The TejiMandi branch has no such check
                            ' and stores whatever time came back.
                            If (sTable = "OBOS") Then
                                If (Trim(sCurTime) <> "") Then
                                    ' Now() goes into the SQL unquoted, so the database evaluates
                                    ' it at insert time, while DisplayTime keeps the tick's own
                                    ' time text.
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sCurTime))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", sCurClose.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", nSingle.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Gain", BELRATO.DataLibrary.EncloseStrInQuotes("1"))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StocksYN", "1")
                                    sSQL = "INSERT INTO OBOS " & sSQLFieldList & " VALUES " & sSQLValueList
                                End If
                            ElseIf (sTable = "STOC") Then
                                If (Trim(sCurTime) <> "") Then
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sCurTime))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", sCurClose.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", nSingle.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Gain", BELRATO.DataLibrary.EncloseStrInQuotes("1"))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StocksYN", "1")
                                    sSQL = "INSERT INTO STOC " & sSQLFieldList & " VALUES " & sSQLValueList
                                End If
                            Else
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sCurTime))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", sCurClose.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", nSingle.ToString)
                                ' Teji code 5 marks a signal-1 row in TejiMandi; the signal-2
                                ' branch below writes 6.
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Teji", BELRATO.DataLibrary.EncloseStrInQuotes("5"))
                                sSQL = "INSERT INTO TejiMandi " & sSQLFieldList & " VALUES " & sSQLValueList
                            End If

                            ' sSQL is still empty when an OBOS or STOC row was skipped for a blank
                            ' time, and then nothing is executed.
                            If (sSQL <> "") Then
                                BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                            End If
                        Catch ex As Exception
                            General.GenericErrorMessage(ex, "TM Gainer")
                        End Try
                    ElseIf (nSignal = 2) Then
                        Try
                            sSQLFieldList = ""
                            sSQLValueList = ""
                            sSQL = ""

                            If (sTable = "OBOS") Then
                                If (Trim(sCurTime) <> "") Then
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sCurTime))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", sCurClose.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", nSingle.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Gain", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StocksYN", "1")
                                    sSQL = "INSERT INTO OBOS " & sSQLFieldList & " VALUES " & sSQLValueList
                                End If
                            ElseIf (sTable = "STOC") Then
                                If (Trim(sCurTime) <> "") Then
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sCurTime))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", sCurClose.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", nSingle.ToString)
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Gain", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                                    BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StocksYN", "1")
                                    sSQL = "INSERT INTO STOC " & sSQLFieldList & " VALUES " & sSQLValueList
                                End If
                            Else
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sCurTime))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", sCurClose.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", nSingle.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Teji", BELRATO.DataLibrary.EncloseStrInQuotes("6"))
                                sSQL = "INSERT INTO TejiMandi " & sSQLFieldList & " VALUES " & sSQLValueList
                            End If

                            If (sSQL <> "") Then
                                BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                            End If
                        Catch ex As Exception
                            General.GenericErrorMessage(ex, "TM Looser")
                        End Try
                    End If
                End If
            Next
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Intraday gainer and loser monitor over the securities of the IntradayPath folder. A security
    ''' qualifies when its last tick is at most 3 minutes old, its price has moved from ClosePrice
    ''' by at least the GetPercent amount for sPercentage, and its volume reaches sVolume. Gainers
    ''' are stored in MarketAction with Gain 1, losers with Gain 0.
    ''' </summary>
    Public Sub ExecuteExplorerRealTime_MarketAction(ByVal sVolume As String, ByVal sPercentage As String)
        Dim Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Intraday
        Dim sSQLFieldList As String
        Dim sSQLValueList As String
        Dim sSQL As String
        Dim sActFileName As String = General.GetKeyValue("IntradayPath", "")
        Dim sCurClose, sVol, CurrVol, ClosePrice, PrevClose As Double
        Dim CurCompVol As Double
        Dim sTimeHM As String = ""
        Dim sTimeHMS As String = ""
        Dim dTimeToTestIfMonitoringPossible As Date
        Dim bMonitoring As Boolean = False
        Dim dNow As Integer
        Dim NewDate As Date
        Dim sNewDate As String
        Dim sNewTime As String
        Dim bOk As Boolean = False
        Cursor.Current = Cursors.WaitCursor

        ' The path must contain a colon, as a drive-letter path does, or the method does nothing.
        If (sActFileName.Contains(":")) Then
            Dim mgr As New MSDataManager(sActFileName)
            Dim dt As DataTable = mgr.GetStockList

            For Each row As DataRow In dt.Rows
                GetLastTickInformation(sActFileName, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol")), "", sTimeHMS, sCurClose, CurrVol, _
                                       True, ClosePrice, PrevClose, False, 0, "")

                sTimeHM = sTimeHMS

                ' Minutes from today at the tick's time to now, counted by DateDiff as minute
                ' boundaries crossed. A tick at 10:15 with now 10:17:30 gives 2 and passes; now
                ' 10:19:00 gives 4 and fails. A tick time later than now gives a negative value
                ' and also fails.
                dNow = DateDiff(DateInterval.Minute, BELRATO.DateLibrary.ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), sTimeHM), Now)

                If dNow >= 4 Or dNow < 0 Then
                    bOk = False
                Else
                    bOk = True
                End If
                If (bOk = True) Then
                    bOk = False

                    ' ClosePrice, the reference price from the tick call, is what the PrevClose
                    ' column receives.
                    CurCompVol = ClosePrice
                    ' Strict comparisons mean an unchanged price writes no row, and a security can
                    ' never be both gainer and loser in one pass.
                    If (sCurClose > ClosePrice) Then
                        ' Both the price move and the volume must pass. Val of an empty sVolume is
                        ' 0, so any volume passes. GetPercent's result for ClosePrice and
                        ' Val(sPercentage) is added to ClosePrice to form the gain threshold.
                        If (sCurClose >= ClosePrice + GetPercent(ClosePrice, Val(sPercentage))) And CurrVol >= Val(sVolume) Then
                            Try
                                sSQLFieldList = ""
                                sSQLValueList = ""

                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sTimeHM))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", sCurClose.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", CurCompVol.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Gain", BELRATO.DataLibrary.EncloseStrInQuotes("1"))
                                sSQL = "INSERT INTO MarketAction " & sSQLFieldList & " VALUES " & sSQLValueList

                                BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                            Catch ex As Exception
                                General.GenericErrorMessage(ex, "Gainer")
                            End Try
                        End If
                    End If

                    If (sCurClose < ClosePrice) Then
                        ' The loser test mirrors the gainer: the price must be at or below
                        ' ClosePrice minus the same GetPercent amount, with the same volume floor.
                        If (sCurClose <= (ClosePrice - GetPercent(ClosePrice, Val(sPercentage)))) And CurrVol >= Val(sVolume) Then
                            Try
                                sSQLFieldList = ""
                                sSQLValueList = ""

                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sTimeHM))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                                ' Losers store CurClose rounded to two decimals, while gainers use
                                ' plain ToString.
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", Format(sCurClose, "0.00"))
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", CurCompVol.ToString)
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Gain", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                                sSQL = "INSERT INTO MarketAction " & sSQLFieldList & " VALUES " & sSQLValueList

                                BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                            Catch ex As Exception
                                General.GenericErrorMessage(ex, "Looser")
                            End Try
                        End If
                    End If
                End If
            Next
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same gainer and loser rules as ExecuteExplorerRealTime_MarketAction, but the symbols come
    ''' from DBDataManager: commodities when bComm is True, stocks otherwise. Each row records
    ''' StocksYN 0 for commodities and 1 for stocks. A symbol whose tick call does not return
    ''' EXC_SUCCESS is skipped.
    ''' </summary>
    Public Sub ExecuteExplorerRealTime_MarketAction_ID(ByVal sVolume As String, ByVal sPercentage As String, ByVal bComm As Boolean)
        Dim Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Intraday
        Dim sSQLFieldList As String
        Dim sSQLValueList As String
        Dim sSQL As String
        Dim sActFileName As String = General.GetKeyValue("IntradayPath", "")
        Dim sCurClose, sVol, CurrVol, ClosePrice, PrevClose As Double
        Dim CurCompVol As Double
        Dim sTimeHM As String = ""
        Dim sTimeHMS As String = ""
        Dim dTimeToTestIfMonitoringPossible As Date
        Dim bMonitoring As Boolean = False
        Dim dNow As Integer
        Dim NewDate As Date
        Dim sNewDate As String
        Dim sNewTime As String
        Dim bOk As Boolean = False
        Cursor.Current = Cursors.WaitCursor
        Dim row As DataRow

        Dim mgr As New DBDataManager

        Dim dt As DataTable = mgr.GetTable(IIf(bComm, "@@COM@@", "@@STK@@"))

        For Each row In dt.Rows
            If (GetLastTickInformation_ID(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol")), "", sTimeHMS, sCurClose, CurrVol, _
                                   True, ClosePrice, PrevClose, False, 0, "") <> RetCode.EXC_SUCCESS) Then
                ' Jumps to the label just before Next, which moves straight on to the next symbol.
                GoTo Skip_Run
            End If

            sTimeHM = sTimeHMS

            dNow = DateDiff(DateInterval.Minute, BELRATO.DateLibrary.ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), sTimeHM), Now)

            ' Same 0-to-3-minute freshness window as the folder-based version.
            If dNow >= 4 Or dNow < 0 Then
                bOk = False
            Else
                bOk = True
            End If
            If (bOk = True) Then
                bOk = False

                CurCompVol = ClosePrice
                If (sCurClose > ClosePrice) Then
                    If (sCurClose >= ClosePrice + GetPercent(ClosePrice, Val(sPercentage))) And CurrVol >= Val(sVolume) Then
                        Try
                            sSQLFieldList = ""
                            sSQLValueList = ""

                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sTimeHM))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", sCurClose.ToString)
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", CurCompVol.ToString)
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Gain", BELRATO.DataLibrary.EncloseStrInQuotes("1"))
                            If (bComm) Then
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StocksYN", "0")
                            Else
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StocksYN", "1")
                            End If
                            sSQL = "INSERT INTO MarketAction " & sSQLFieldList & " VALUES " & sSQLValueList

                            BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                        Catch ex As Exception
                            General.GenericErrorMessage(ex, "Gainer")
                        End Try
                    End If
                End If

                If (sCurClose < ClosePrice) Then
                    If (sCurClose <= (ClosePrice - GetPercent(ClosePrice, Val(sPercentage)))) And CurrVol >= Val(sVolume) Then
                        Try
                            sSQLFieldList = ""
                            sSQLValueList = ""

                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sTimeHM))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Name"))))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", Format(sCurClose, "0.00"))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", CurCompVol.ToString)
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Gain", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                            If (bComm) Then
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StocksYN", "0")
                            Else
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StocksYN", "1")
                            End If
                            sSQL = "INSERT INTO MarketAction " & sSQLFieldList & " VALUES " & sSQLValueList

                            BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                        Catch ex As Exception
                            General.GenericErrorMessage(ex, "Looser")
                        End Try
                    End If
                End If
            End If
Skip_Run:
        Next

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Checks every distinct stock in RTDATA, read through the separate gsIDConStr connection, for
    ''' a break of its 10:00 bar range at 10:30 after staying inside that range from 10:05 to 10:25.
    ''' Each break is written to TejiMandi with Teji 1 for up and 0 for down. It needs IntradayPath
    ''' to be rooted, but the bars come from DBDataManager by stock code.
    ''' </summary>
    Public Sub ExecuteExplorerRealTime_IntradayBreakout(ByVal sVolume As String, ByVal sPercentage As String)
        Dim Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Intraday
        Dim sSQLFieldList As String
        Dim sSQLValueList As String
        Dim sSQL As String
        Dim sActFileName As String = General.GetKeyValue("IntradayPath", "")
        Dim sCurClose, sVol, CurrVol, ClosePrice, PrevClose As Double
        Dim CurCompVol As Double
        Dim sTimeHM As String = ""
        Dim sTimeHMS As String = ""
        Dim dTimeToTestIfMonitoringPossible As Date
        Dim bMonitoring As Boolean = False
        Dim dNow As Integer
        Dim NewDate As Date
        Dim sNewDate As String
        Dim sNewTime As String
        Dim bOk As Boolean = False
        Dim bLong As Boolean
        Cursor.Current = Cursors.WaitCursor

        If (Path.IsPathRooted(sActFileName)) Then
            sSQL = "SELECT DISTINCT Stock FROM RTDATA ORDER BY Stock"

            Dim dt As DataTable = BELRATO.OleDBLibrary.GetDataTable(sSQL, "T", Main.gsIDConStr)

            For Each row As DataRow In dt.Rows
                GetLastTickInformation_ID(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Stock")), "", sTimeHMS, sCurClose, CurrVol, _
                                       True, ClosePrice, PrevClose, False, 0, "")

                sTimeHM = sTimeHMS

                dNow = DateDiff(DateInterval.Minute, BELRATO.DateLibrary.ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), sTimeHM), Now)

                ' bOk is set True for every stock, so tick age does not limit this monitor, unlike
                ' the MarketAction versions.
                bOk = True

                If (bOk = True) Then
                    bOk = False

                    CurCompVol = ClosePrice
                    ' bLong is reset before each call because ScanConditionMatch_MorningBreak sets
                    ' it only when it reports a break.
                    bLong = False
                    ' sCurClose and CurrVol are passed ByRef and overwritten with the provider's
                    ' newest close and volume, so the row stores those rather than the tick
                    ' values.
                    If (ScanConditionMatch_MorningBreak(sActFileName, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Stock")), Now, sCurClose, CurrVol, bLong)) Then
                        Try
                            sSQLFieldList = ""
                            sSQLValueList = ""

                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CheckDateTime", "Now()")
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "DisplayTime", BELRATO.DataLibrary.EncloseStrInQuotes(sTimeHM))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "StockCode", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Stock"))))
                            ' The RTDATA query supplies only the stock code, so it is stored as
                            ' both StockCode and SecurityName.
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityName", BELRATO.DataLibrary.EncloseStrInQuotes(General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Stock"))))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "SecurityFilename", BELRATO.DataLibrary.EncloseStrInQuotes(sActFileName))
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "CurClose", sCurClose.ToString)
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Volume", CurrVol.ToString)
                            ' No reference price is computed in this monitor, so PrevClose is
                            ' written as -1.
                            BuildSQLForInsert(sSQLFieldList, sSQLValueList, "PrevClose", "-1")
                            If (bLong) Then
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Teji", BELRATO.DataLibrary.EncloseStrInQuotes("1"))
                            Else
                                BuildSQLForInsert(sSQLFieldList, sSQLValueList, "Teji", BELRATO.DataLibrary.EncloseStrInQuotes("0"))
                            End If
                            sSQL = "INSERT INTO TejiMandi " & sSQLFieldList & " VALUES " & sSQLValueList

                            BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                        Catch ex As Exception
                            General.GenericErrorMessage(ex, "Looser")
                        End Try
                    End If
                End If
            Next
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Walks bars from dtFrom to dtTo in 5-minute steps. It raises dCompareHigh with each bar's
    ''' dClose and lowers dCompareLow with its dOpen, as returned by GetDataForDate. Callers pass -1
    ''' in both, the 'not yet set' marker. A missing bar ends the walk at once and returns False,
    ''' even if earlier bars set values; otherwise True requires both to be set. The only caller
    ''' passes 10:00 for both ends, so exactly one bar is read.
    ''' </summary>
    Private Function GetHighLow(ByRef dCompareHigh As Double, _
                                ByRef dCompareLow As Double, _
                                ByVal dtFrom As Date, _
                                ByVal dtTo As Date, _
                                ByRef idp As IDataProvider) As Boolean
        Dim dClose, dOpen, dVolume As Double
        Dim dtCheck As Date

        GetHighLow = False

        dtCheck = dtFrom

        Do Until dtCheck > dtTo
            If Metastock.GetDataForDate(dtCheck, idp, 0, dClose, dOpen, 0, dVolume) Then
                ' Single-line nested If: the first bar seeds the value, and later bars replace it
                ' only when larger; the next line does the same for the low with smaller. Example
                ' over dClose 101, 104, 102: dCompareHigh becomes 101, then 104, and stays 104.
                If (dCompareHigh = -1) Then dCompareHigh = dClose Else If dClose > dCompareHigh Then dCompareHigh = dClose
                If (dCompareLow = -1) Then dCompareLow = dOpen Else If dOpen < dCompareLow Then dCompareLow = dOpen
            Else
                ' GoTo exitSub skips the final check, so the function returns its initial False.
                GoTo exitSub
            End If
            dtCheck = dtCheck.AddMinutes(5)
        Loop

        If (Not dCompareHigh = -1 And Not dCompareLow = -1) Then GetHighLow = True

exitSub:
        Exit Function
    End Function

    ''' <summary>
    ''' Returns True only if each of the five 5-minute bars from 10:05 to 10:25 today exists and has
    ''' no -1 value. Each bar must also keep its dClose at or below dCompareHigh and its dOpen at or
    ''' above dCompareLow. Any failing bar jumps to Skip past the True assignment, leaving False.
    ''' Example: range 100 to 105 with a 10:15 dClose of 105.5 gives False.
    ''' </summary>
    Private Function InsideHighLow(ByVal dCompareHigh As Double, ByVal dCompareLow As Double, ByRef idp As IDataProvider) As Boolean
        InsideHighLow = False
        Dim dClose, dOpen, dVolume As Double
        Dim dtFrom As New Date(Now.Year, Now.Month, Now.Day, 10, 5, 0)
        Dim dtTo As New Date(Now.Year, Now.Month, Now.Day, 10, 25, 0)


        Do Until dtFrom > dtTo
            If Metastock.GetDataForDate(dtFrom, idp, 0, dClose, dOpen, 0, dVolume) Then
                If dClose = -1 Or dOpen = -1 Then
                    GoTo Skip
                Else
                    If dClose > dCompareHigh Or dOpen < dCompareLow Then
                        GoTo Skip
                    End If
                End If

            Else
                GoTo Skip
            End If
            dtFrom = dtFrom.AddMinutes(5)
        Loop

        InsideHighLow = True
Skip:
        Return InsideHighLow
    End Function

    ''' <summary>
    ''' Decides whether a stock broke out of its 10:00 bar range at 10:30. GetHighLow supplies the
    ''' range, InsideHighLow confirms the 10:05 to 10:25 bars stayed inside, and the 10:30 value
    ''' then decides. Above the range sets bLong True, below sets it False, and either returns True.
    ''' Example: range 100 to 105 with a 10:30 value of 106 is a long break, 99 a short one, 103 no
    ''' match.
    ''' </summary>
    Private Function ScanConditionMatch_MorningBreak(ByVal sFilename As String, _
                                    ByVal SecuritySymbol As String, _
                                    ByVal dtCompareDate As Date, _
                                    ByRef dClose As Double, _
                                    ByRef dVolume As Double, _
                                    ByRef bLong As Boolean) As Boolean
        Dim bMatch As Boolean = False
        Dim Periodicity As DataProvider.MetaStockTimeFrame
        Dim nPeriodicity As Integer
        Dim dtCompareDateTimePart As Date
        Dim dHigh As Double = -1
        Dim dLow As Double = -1
        Dim dCurHigh As Double = -1
        Dim dCurLow As Double = -1

        dtCompareDateTimePart = dtCompareDate

        bMatch = False
        dClose = -1
        dVolume = -1

        Try
            Dim sSecuritySymbolAlias, sSecuritySymbol As String
            sSecuritySymbolAlias = ""
            sSecuritySymbol = ""
            Metastock.GetSecurityMasterInformation_ID(sSecuritySymbol, SecuritySymbol, "", "", Periodicity, nPeriodicity)

            Dim mgr As New DBDataManager
            Dim DP As DataProvider.IDataProvider

            ' dClose and dVolume come from the newest bar before the 5-minute cycle is applied.
            DP = mgr(SecuritySymbol)
            If (Not DP Is Nothing) Then
                dClose = DP("CLOSE")(DP.Count - 1)
                dVolume = DP("VOLUME")(DP.Count - 1)

                ' Bars are always 5-minute, which matches the 5-minute steps of GetHighLow and
                ' InsideHighLow.
                DP.DataCycle = DataCycle.Minute
                DP.DataCycle.Repeat = 5

                ' The times are fixed on today's date from Now. dtCompareDate only seeds
                ' dtCompareDateTimePart, which is overwritten with 10:30 below.
                If GetHighLow(dHigh, dLow, New Date(Now.Year, Now.Month, Now.Day, 10, 0, 0), New Date(Now.Year, Now.Month, Now.Day, 10, 0, 0), DP) Then
                    'morning high low stored. Now check if stock is within this range
                    If InsideHighLow(dHigh, dLow, DP) Then
                        dtCompareDateTimePart = New Date(Now.Year, Now.Month, Now.Day, 10, 30, 0)

                        If Metastock.GetDataForDate(dtCompareDateTimePart, DP, 0, 0, 0, dCurHigh, 0) Then
                            If (Not dHigh = -1 And Not dLow = -1 And Not dCurHigh = -1) Then

                                If (dCurHigh > dHigh) Then
                                    bLong = True
                                    bMatch = True
                                ElseIf (dCurHigh < dLow) Then
                                    bLong = False
                                    bMatch = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return bMatch
    End Function

    ''' <summary>
    ''' Returns the current formula signal for one intraday symbol. The tick call fills sTime,
    ''' dClose, dOpen, dHigh and dLow using nRepeat-minute bars, then ScanConditionMatch_ID runs
    ''' sFormula. True means the last formula value was positive, and nSignal is that value
    ''' converted by CInt, which rounds to the nearest integer with ties to even, so 1.4 gives 1 and
    ''' 2.5 gives 2. On False, nSignal keeps the value passed in.
    ''' </summary>
    Public Function TejiMandiSignal(ByRef sTime As String, ByRef dClose As Double, ByRef nSignal As Integer, ByVal sFormula As String, _
                                    ByVal sSymbol As String, ByVal nRepeat As Integer, _
                                    ByRef dOpen As Double, ByRef dHigh As Double, ByRef dLow As Double) As Boolean
        Dim Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Intraday
        Dim dLastSignal As Double
        Dim sFilePath As String = General.GetKeyValue("IntradayPath", "")
        Dim bRet As Boolean = False

        Cursor.Current = Cursors.WaitCursor

        bRet = False
        ' Plugins are reloaded and the formula looked up on every call.
        PluginManager.Load(FormulaHelper.Root & "Plugins\")
        Dim Fb As FormulaBase = FormulaBase.GetFormulaByName(sFormula)
        GetLastTickInformation_ID(sSymbol, "", sTime, dClose, 0, True, 0, 0, False, 0, "", nRepeat, dOpen, dHigh, dLow)
        If (ScanConditionMatch_ID("", sSymbol, Fb, 0, 0, 0, 0, sFormula, DataProvider.MetaStockTimeFrame.Intraday, False, dLastSignal, nRepeat)) Then
            nSignal = CInt(dLastSignal)
            bRet = True
        End If

        Cursor.Current = Cursors.Default

        Return bRet
    End Function

    ''' <summary>
    ''' Finds sCode in the folder's stock list, reads its latest tick and runs sSystem at timeframe
    ''' p. A last formula value of 1 returns 'B' and 2 returns 'S', each with the tick close and
    ''' date, and True. When the formula does not match, only price and date are filled and the loop
    ''' goes on. An unknown symbol leaves all outputs cleared and returns False.
    ''' </summary>
    Public Function ExecuteExplorerForParticularStock(ByVal sSystem As String, _
                                            ByVal p As DataProvider.MetaStockTimeFrame, _
                                            ByVal sFilePath As String, _
                                            ByVal sCode As String, _
                                            ByRef sSignal As String, _
                                            ByRef sPrice As String, _
                                            ByRef sSignalDate As String, _
                                            ByRef dOpen As Double) As Boolean

        Dim sCurClose, ClosePrice, dLastSignal As Double
        Dim CurData As DateTime
        Dim sDate As String = ""
        Dim sTime As String = ""
        Dim bRet As Boolean = False
        Dim SecuritySymbol As String
        SecuritySymbol = ""
        sSignal = ""
        sPrice = ""
        sSignalDate = ""
        ' Outputs are cleared first, so a caller never sees values from an earlier call when the
        ' symbol is missing.
        dOpen = 0

        Cursor.Current = Cursors.WaitCursor

        bRet = False
        PluginManager.Load(FormulaHelper.Root & "Plugins\")
        Dim Fb As FormulaBase = FormulaBase.GetFormulaByName(sSystem)

        Dim mgr As New MSDataManager(sFilePath)
        Dim dt As DataTable = mgr.GetStockList

        For Each row As DataRow In dt.Rows
            SecuritySymbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))

            If (SecuritySymbol = sCode) Then

                GetLastTickInformation(sFilePath, SecuritySymbol, sDate, sTime, sCurClose, ClosePrice, _
                                       False, 0, 0, False, 0, "", dOpen)

                ' bAskForDate False keeps the test-date prompt away, but an msScanDate set earlier
                ' in this instance still applies.
                If (ScanConditionMatch(sFilePath, SecuritySymbol, Fb, 0, 0, 0, 0, sSystem, p, False, dLastSignal)) Then
                    If (dLastSignal = 1) Then 'buy
                        Try
                            sSignal = "B"
                            sPrice = sCurClose.ToString
                            sSignalDate = sDate
                            bRet = True
                            ' Returning here stops at the first matching row.
                            Return bRet
                        Catch ex As Exception
                            General.GenericErrorMessage(ex, "ExecuteExplorerForParticularStock: 1")
                        End Try
                    ElseIf (dLastSignal = 2) Then 'sell
                        Try
                            sSignal = "S"
                            sPrice = sCurClose.ToString
                            sSignalDate = sDate
                            bRet = True
                            Return bRet
                        Catch ex As Exception
                            General.GenericErrorMessage(ex, "ExecuteExplorerForParticularStock: 2")
                        End Try
                    End If
                Else
                    ' With no signal, price and date are still reported and sSignal stays empty.
                    sPrice = sCurClose.ToString
                    sSignalDate = sDate
                End If
            End If
        Next
        Cursor.Current = Cursors.Default

        Return bRet
    End Function
    ''' <summary>
    ''' Variant of ScanConditionMatch_ID that hands back the formula value whatever its sign. True
    ''' means the formula produced output and DataEnd was readable, so zero and negative values also
    ''' return True. Outputs, the 30-day minute data and the Param5 update for sFormula follow
    ''' ScanConditionMatch_ID.
    ''' </summary>
    Private Function ScanConditionMatch_ReturnFormulaValue(ByVal sFilename As String, _
                                        ByVal SecuritySymbol As String, _
                                        ByRef fb As FormulaBase, _
                                        ByRef dClose As Double, _
                                        ByRef dVolume As Double, _
                                        ByRef dCompareClose As Double, _
                                        ByRef dCompareVolume As Double, _
                                        ByVal sFormula As String, _
                                        ByVal Periodicity As DataProvider.MetaStockTimeFrame, _
                                        ByVal bAskForDate As Boolean, _
                                        ByRef dLastValueInFormula As Double, _
                                        ByVal nRepeat As Integer) As Boolean

        Dim bMatch As Boolean = False
        Dim lCurrentTime As Long
        Dim dtBuy As Date
        Dim sBuyDate As String = ""
        Dim sSQL As String
        Dim dLastDate As Date

        bMatch = False
        dLastValueInFormula = -1

        Try
            Dim sSecuritySymbolAlias, sSecuritySymbol As String
            Dim Cycle As DataProvider.MetaStockTimeFrame
            Dim nPeriodicity As Integer

            sSecuritySymbolAlias = ""

            sSecuritySymbol = ""
            Cycle = DataProvider.MetaStockTimeFrame.Intraday

            Dim mgr As New DBDataManager
            Dim DP As DataProvider.IDataProvider

            mgr.FromDate = Now.Date.AddDays(-30)
            mgr.TillDate = Now.Date
            DP = mgr(SecuritySymbol)

            If (Not DP Is Nothing) Then
                DP.DataCycle.CycleBase = DataCycleBase.Minute
                DP.DataCycle.Repeat = nRepeat

                If (bAskForDate And Main.gbAdminMode And Not mbDateAsked) Then
                    If (SystemInformation.ComputerName = "DEVPC01") Then
                        mbDateAsked = True
                        msScanDate = InputBox.ShowInputBox("Date", "")
                    End If
                End If

                Dim ctr As Integer
                Dim dt As Date
                Dim DataEnd As Integer
                Dim DataStart As Integer
                Dim FormulaPack As FormulaPackage
                Dim Data As FormulaData

                If (msScanDate = "") Then
                    DataEnd = DP.Count - 1
                    If ((DataEnd - 1) > 0) Then
                        DataStart = DataEnd - 1
                    Else
                        DataStart = -1
                    End If
                Else
                    dt = DateLibrary.ConvertDateInternalToVB(msScanDate, "")
                    For ctr = DP.Count - 1 To 0 Step -1
                        If (Date.FromOADate(DP("DATE")(ctr)) = dt) Then
                            DataEnd = ctr
                            If (ctr > 0) Then
                                DataStart = ctr - 1
                            Else
                                DataStart = -1
                            End If
                            Exit For
                        End If
                    Next ctr
                End If

                dClose = DP("CLOSE")(DataEnd)
                dVolume = DP("VOLUME")(DataEnd)
                If (DataStart > 0) Then
                    dCompareClose = DP("CLOSE")(DataStart)
                    dCompareVolume = DP("VOLUME")(DataStart)
                    dLastDate = Date.FromOADate(DP("DATE")(DataStart))
                    dLastDate = Date.FromOADate(DP("DATE")(DataEnd))

                    sSQL = "UPDATE ScannerParams" & _
                            " SET Param5 = " & BELRATO.DataLibrary.EncloseStrInQuotes(Format(dLastDate, "dd.MM.yyyy")) & _
                            " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)

                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                Else
                    dCompareClose = -1
                    dCompareVolume = -1

                    sSQL = "UPDATE ScannerParams" & _
                            " SET Param5 = NULL" & _
                            " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)

                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                End If

                FormulaPack = fb.Run(DP)
                Data = FormulaPack(FormulaPack.Count - 1)

                If (Data.Length > 0) Then
                    dLastValueInFormula = Data(DataEnd)
                    If (sBuyDate <> "") Then
                        dtBuy = DateLibrary.ConvertDateInternalToVB(sBuyDate, "")
                        If (Math.Abs(DateDiff(DateInterval.Day, dtBuy, Now)) <= 5) Then
                            bMatch = True
                        End If
                    Else
                        bMatch = True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return bMatch
    End Function

    Public Sub ExecuteExplorerRealTime_VolumeCompare_ID(ByRef frm As frmIntradayVolumeQuery)
        Dim Periodicity As DataProvider.MetaStockTimeFrame = DataProvider.MetaStockTimeFrame.Intraday
        Dim sSQLFieldList As String
        Dim sSQLValueList As String
        Dim sSQL As String
        Dim sActFileName As String = General.GetKeyValue("IntradayPath", "")
        Dim sCurClose, sVol As Double
        Dim dtPresentVol, dtPastVol, dPresentVol, dPastVol As Double
        Dim sTimeHM As String = ""
        Dim sTimeHMS As String = ""
        Dim SecuritySymbol As String
        Dim CurData As DateTime
        Dim sCurTime As String
        Dim sFormulaName As String
        Dim sTableName As String
        Dim dPastMinVol As Double

        ' The formula name carries the period typed on the form, so 10 gives VolumeGainLoss(10).
        sFormulaName = "VolumeGainLoss(" & frm.txtPeriod.Text & ")"
        Cursor.Current = Cursors.WaitCursor

        frm.lblStatus.Text = "Reading stock list"
        frm.lblStatus.Refresh()

        Dim nSingle As Double
        PluginManager.Load(FormulaHelper.Root & "Plugins\")
        Dim Fb As FormulaBase = FormulaBase.GetFormulaByName(sFormulaName)
        If (Path.IsPathRooted(sActFileName)) Then

            Dim mgr As New DBDataManager
            Dim dt As DataTable = mgr.GetTable("@@STK@@")
            Dim nCtr As Integer = 0

            For Each row As DataRow In dt.Rows
                nCtr = nCtr + 1
                SecuritySymbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(row, "Symbol"))
                frm.lblStatus.Text = SecuritySymbol
                frm.lblStatus.Refresh()

                If (Not SecuritySymbol.Contains("-PE")) And (Not SecuritySymbol.Contains("-CE")) Then
                    ' By argument position, dtPresentVol receives the newest bar's close and
                    ' dtPastVol its volume, while dPastMinVol receives the formula's last value.
                    If (ScanConditionMatch_ReturnFormulaValue(sActFileName, SecuritySymbol, Fb, dtPresentVol, dtPastVol, 0, 0, sFormulaName, _
                                                        DataProvider.MetaStockTimeFrame.Intraday, False, dPastMinVol, 5)) Then

                        Dim item As ListViewItem
                        item = frm.lvResult.Items.Add(SecuritySymbol)
                        item.SubItems.Add(Format(dtPresentVol, "0.00"))
                        item.SubItems.Add(Format(dtPastVol, "0.00"))
                        item.SubItems.Add(Format(dPastMinVol, "0.00"))
                        ' Derived columns: volume minus the formula value, then that difference as
                        ' a percentage of the formula value. Example: volume 1500 and value 1000
                        ' give 500.00 and 50.00. The division is in Double, so a value of 0 raises
                        ' no exception.
                        item.SubItems.Add(Format(dtPastVol - dPastMinVol, "0.00"))
                        item.SubItems.Add(Format(((dtPastVol - dPastMinVol) * 100) / dPastMinVol, "0.00"))
                    End If
                End If
            Next

        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' End-of-day form of ScanConditionMatch_ReturnFormulaValue for a data folder. It uses daily
    ''' bars when Periodicity is Day and weekly bars otherwise, takes the newest bar as the
    ''' evaluated one whatever msScanDate holds, and returns True whenever the formula produced
    ''' output. The Param5 update for sFormula follows the other variants.
    ''' </summary>
    Private Function ScanConditionMatch_ReturnFormulaValueEOD(ByVal sFilename As String, _
                                        ByVal SecuritySymbol As String, _
                                        ByRef fb As FormulaBase, _
                                        ByRef dClose As Double, _
                                        ByRef dVolume As Double, _
                                        ByRef dCompareClose As Double, _
                                        ByRef dCompareVolume As Double, _
                                        ByVal sFormula As String, _
                                        ByVal Periodicity As DataProvider.MetaStockTimeFrame, _
                                        ByVal bAskForDate As Boolean, _
                                        ByRef dLastValueInFormula As Double, _
                                        ByVal nRepeat As Integer) As Boolean

        Dim bMatch As Boolean = False
        Dim lCurrentTime As Long
        Dim dtBuy As Date
        Dim sBuyDate As String = ""
        Dim sSQL As String
        Dim dLastDate As Date

        bMatch = False
        dLastValueInFormula = -1

        Try
            Dim sSecuritySymbolAlias, sSecuritySymbol As String
            Dim Cycle As DataProvider.MetaStockTimeFrame
            Dim nPeriodicity As Integer

            sSecuritySymbolAlias = ""

            sSecuritySymbol = ""
            Cycle = Periodicity

            Dim mgr As New Easychart.Finance.DataProvider.MSDataManager(sFilename)
            Dim DP As DataProvider.IDataProvider

            DP = mgr(SecuritySymbol)

            ' Any Periodicity other than Day, including Month, gives weekly bars.
            If (Periodicity = DataProvider.MetaStockTimeFrame.Day) Then
                DP.DataCycle.CycleBase = DataCycleBase.Day
            Else
                DP.DataCycle.CycleBase = DataCycleBase.Week
            End If

            If (Not DP Is Nothing) Then

                Dim nDataEnd, nDataStart As Integer

                nDataEnd = DP.Count - 1
                If ((nDataEnd - 1) > 0) Then
                    nDataStart = nDataEnd - 1
                Else
                    nDataStart = -1
                End If

                dClose = DP("CLOSE")(nDataEnd)
                dVolume = DP("VOLUME")(nDataEnd)
                If (nDataStart > 0) Then
                    dCompareClose = DP("CLOSE")(nDataStart)
                    dCompareVolume = DP("VOLUME")(nDataStart)
                    dLastDate = Date.FromOADate(DP("DATE")(nDataStart))
                    dLastDate = Date.FromOADate(DP("DATE")(nDataEnd))

                    sSQL = "UPDATE ScannerParams" & _
                            " SET Param5 = " & BELRATO.DataLibrary.EncloseStrInQuotes(Format(dLastDate, "dd.MM.yyyy")) & _
                            " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)

                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                Else
                    dCompareClose = -1
                    dCompareVolume = -1

                    sSQL = "UPDATE ScannerParams" & _
                            " SET Param5 = NULL" & _
                            " WHERE ScannerFormulaName = " & BELRATO.DataLibrary.EncloseStrInQuotes(sFormula)

                    BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsConStr)
                End If

                Dim FormulaPack As FormulaPackage
                Dim Data As FormulaData

                FormulaPack = fb.Run(DP)
                Data = FormulaPack(FormulaPack.Count - 1)

                If (Data.Length > 0) Then
                    dLastValueInFormula = Data(nDataEnd)
                    If (sBuyDate <> "") Then
                        dtBuy = DateLibrary.ConvertDateInternalToVB(sBuyDate, "")
                        If (Math.Abs(DateDiff(DateInterval.Day, dtBuy, Now)) <= 5) Then
                            bMatch = True
                        End If
                    Else
                        bMatch = True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return bMatch
    End Function

    ''' <summary>
    ''' Builds trend data for every stock in a group in three passes, with EMA(5), EMA(13) and
    ''' EMA(26), on daily bars when nProfile is 1 and weekly bars otherwise. Each pass fetches or
    ''' creates the stock's CDashboard in coll. It sets the close, the EMA value, and a trend of UP
    ''' when the close is above the EMA, DOWN otherwise. Example: close 100 with EMA(5) 98 sets
    ''' STTrend UP; close 100 with EMA(13) 100 sets MTTrend DOWN.
    ''' </summary>
    Public Sub DashboardQuery(ByVal grp As String, ByVal nProfile As Integer, ByRef coll As Microsoft.VisualBasic.Collection)
        Dim dtStockList As DataTable = Metastock.GetStocksInGroup(grp)
        Dim dC, dV, dLineValue As Double
        Dim sSub As String
        Dim ctr As Integer = 0
        Dim nSinglePrice As Double
        Dim obj As CDashboard
        Dim bOk As Boolean
        Dim sDir As String

        For Each rowStock As DataRow In dtStockList.Rows
            sDir = Main.gsMainPath & BELRATO.DataLibrary.GetColumnValue(rowStock, "Path")

            ' Plugins are loaded and the formula looked up once per stock in each pass.
            PluginManager.Load(FormulaHelper.Root & "Plugins\")
            Dim Fb As FormulaBase = FormulaBase.GetFormulaByName("EMA(5)")

            ' CByte converts the chosen timeframe for the Periodicity parameter. On a match, dC is
            ' the newest close and dLineValue the EMA at the newest bar.
            If (ScanConditionMatch_ReturnFormulaValueEOD(sDir, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol")), Fb, _
                                dC, dV, 0, 0, "EMA(5)", CByte(IIf(nProfile = 1, DataProvider.MetaStockTimeFrame.Day, DataProvider.MetaStockTimeFrame.Week)), _
                                False, dLineValue, 0)) Then
                ' Reusing the object by symbol lets the three passes fill one entry. A stock that
                ' fails in one pass keeps that pass's fields at their defaults.
                obj = GetDashboardObject(coll, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol")))
                obj.Symbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))
                obj.Name = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                obj.Path = sDir
                obj.Close = dC
                obj.EMA5 = dLineValue
                If (dC > dLineValue) Then
                    obj.STTrend = "UP"
                Else
                    obj.STTrend = "DOWN"
                End If
            End If
        Next

        For Each rowStock As DataRow In dtStockList.Rows
            sDir = Main.gsMainPath & BELRATO.DataLibrary.GetColumnValue(rowStock, "Path")

            PluginManager.Load(FormulaHelper.Root & "Plugins\")
            Dim Fb As FormulaBase = FormulaBase.GetFormulaByName("EMA(13)")

            If (ScanConditionMatch_ReturnFormulaValueEOD(sDir, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol")), Fb, _
                                        dC, dV, 0, 0, "EMA(13)", CByte(IIf(nProfile = 1, DataProvider.MetaStockTimeFrame.Day, DataProvider.MetaStockTimeFrame.Week)), _
                                        False, dLineValue, 0)) Then
                obj = GetDashboardObject(coll, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol")))
                obj.Symbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))
                obj.Name = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                obj.Path = sDir
                obj.Close = dC
                obj.EMA13 = dLineValue
                If (dC > dLineValue) Then
                    obj.MTTrend = "UP"
                Else
                    obj.MTTrend = "DOWN"
                End If
            End If
        Next

        For Each rowStock As DataRow In dtStockList.Rows
            sDir = Main.gsMainPath & BELRATO.DataLibrary.GetColumnValue(rowStock, "Path")

            PluginManager.Load(FormulaHelper.Root & "Plugins\")
            Dim Fb As FormulaBase = FormulaBase.GetFormulaByName("EMA(26)")

            If (ScanConditionMatch_ReturnFormulaValueEOD(sDir, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol")), Fb, _
                                     dC, dV, 0, 0, "EMA(26)", CByte(IIf(nProfile = 1, DataProvider.MetaStockTimeFrame.Day, DataProvider.MetaStockTimeFrame.Week)), _
                                     False, dLineValue, 0)) Then
                obj = GetDashboardObject(coll, General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol")))
                obj.Symbol = General.RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(rowStock, "Symbol"))
                obj.Name = BELRATO.DataLibrary.GetColumnValue(rowStock, "Name")
                obj.Path = sDir
                obj.Close = dC
                obj.EMA26 = dLineValue
                If (dC > dLineValue) Then
                    obj.LTTrend = "UP"
                Else
                    obj.LTTrend = "DOWN"
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Looks up the entry by the key 'K' plus the symbol. A missing key makes Collection indexing
    ''' throw, and the Catch then creates a new CDashboard, stores it under the same key and returns
    ''' it. Either way the returned object is held in coll.
    ''' </summary>
    Private Function GetDashboardObject(ByRef coll As Microsoft.VisualBasic.Collection, ByVal sSymbol As String) As CDashboard
        Try
            GetDashboardObject = coll("K" & sSymbol)
        Catch ex As Exception
            GetDashboardObject = New CDashboard
            GetDashboardObject.EMA5 = 0
            coll.Add(GetDashboardObject, "K" & sSymbol)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' One dashboard entry per symbol. DashboardQuery fills the close, name and path, and the three
    ''' EMA values with their trend labels: ST from EMA5, MT from EMA13 and LT from EMA26.
    ''' </summary>
    Public Class CDashboard
        Public Symbol As String = ""
        Public Name As String
        Public Path As String
        Public Close As Double
        Public STTrend As String
        Public MTTrend As String
        Public LTTrend As String
        Public Strength As String
        Public EMA5, EMA13, EMA26 As Double
    End Class
End Class
