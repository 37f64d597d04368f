' Dialog form with two modes: picking stocks from data folders, favourites or stock groups (browse
' mode), or building a list of folders and stock groups for a scanner formula (select-directory
' mode). Initialise picks the mode and sets which controls are visible. AdditionalInit then loads
' the drives and builds the tree through RefreshDirTree, and in browse mode it walks back to the
' last saved folder. Selecting a tree node routes to RefreshFiles, RefreshFavList or
' RefreshGroupList, and each of them fills lvFiles with the same six columns: symbol and name (in
' the order set by mbSymbolFirstCol), period, first date, last date and folder path. On OK the
' chosen entries are appended to the public mList, and msGroupName and mbGroupIsFav describe the
' last favourite or group node selected. Folder nodes load their subfolders on demand by replacing
' a blank placeholder child in tvDir_BeforeExpand.
Option Strict Off
Option Explicit On

Imports System.IO
Imports BELRATO
Imports Easychart.Finance.DataProvider
Public Class frmOpenBrowse
    Inherits Form
    ''' <summary>
    ''' otBrowseFile shows the file list and returns path/symbol pairs in mList. otSelectDir hides
    ''' the file list and returns folder paths and stock group names.
    ''' </summary>
    Public Enum enmOpenType
        otBrowseFile = 1
        otSelectDir = 2
    End Enum

    ''' <summary>
    ''' Folder whose securities RefreshFiles lists. It is set from the saved LastPath, a drive
    ''' change or a directory node selection.
    ''' </summary>
    Private msCurDir As String = "" 'initialized in Initialise()
    Private msBack As String = "Back"
    ''' <summary>
    ''' Output for the caller after DialogResult.OK. cmdOpen_Click appends to it, and the shape of
    ''' each entry depends on the mode.
    ''' </summary>
    Public mList As New ArrayList
    ''' <summary>
    ''' Starts at -1 so the first header click on any column counts as a new column and sorts
    ''' ascending.
    ''' </summary>
    Private sortColumn As Integer = -1

    'types stored in TreeView.Tag
    Private Const TN_FAV As String = "FAV"
    ''' <summary>
    ''' Directory nodes carry their full path in Tag, stock group children carry the group name, and
    ''' placeholder children carry no Tag at all.
    ''' </summary>
    Private Const TN_GRP As String = "GRP"

    ''' <summary>
    ''' Set while AdditionalInit selects nodes itself, so tvDir_AfterSelect does not reload the list
    ''' for each step of the walk.
    ''' </summary>
    Private mbIgnoreNodeClick As Boolean = False
    ''' <summary>
    ''' Set while AdditionalInit chooses the drive, so the combo handler does not rebuild the tree a
    ''' second time.
    ''' </summary>
    Private mbIgnoreDriveComboEvent As Boolean = False
    Private mOpenMode As enmOpenType

    ''' <summary>
    ''' Used to look up and show the last scanner result for this formula.
    ''' </summary>
    Private msFormulaName As String
    ''' <summary>
    ''' Text of the last favourite or group node selected, or empty after a directory node.
    ''' mbGroupIsFav is True for favourite nodes and the Stock Groups root, and False for a single
    ''' group.
    ''' </summary>
    Public msGroupName As String = ""
    ''' <summary>
    ''' True when column 0 holds the symbol and column 1 the name. Every list filler, cmdOpen and
    ''' the favourites menus read the symbol from the column this flag points at.
    ''' </summary>
    Private mbSymbolFirstCol As Boolean = True
    Public mbGroupIsFav As Boolean = False

    ''' <summary>
    ''' Index 0 is "[Favourites]" once Initialise has run in browse mode. The cboFav handler then
    ''' selects the matching tree node, which loads the favourites list through tvDir_AfterSelect.
    ''' </summary>
    Public Sub SelectFav()
        cboFav.SelectedIndex = 0
        tvDir.Focus()
    End Sub


    ''' <summary>
    ''' Must be called before the form is shown, because it sets the mode that every other handler
    ''' branches on and ends by building the tree. In select mode, list holds the previously saved
    ''' scanner entries.
    ''' </summary>
    Public Sub Initialise(ByVal mode As enmOpenType, ByVal list As ArrayList, ByVal sFormulaName As String, ByVal sExplorerName As String)
        Dim rs As OleDbDataReader
        Dim SB As String
        Dim i As Integer
        Dim sView As String

        msFormulaName = sFormulaName
        mOpenMode = mode

        If mOpenMode = enmOpenType.otBrowseFile Then
            'fill in favourites
            cboFav.Items.Add("[Favourites]")
            ' Same query RefreshDirTree uses for the children of "[Favourites]", so every combo
            ' entry has a tree node with the same text for cboFav_SelectedIndexChanged to find.
            SB = "SELECT DISTINCT SubFolder FROM Favourites WHERE SubFolder <> '' AND SubFolder IS NOT NULL"
            rs = BELRATO.OleDBLibrary.GetDataReader(SB, gsConStr)
            Do While rs.Read
                i = cboFav.Items.Add(DataLibrary.GetColumnValue(rs, "SubFolder"))
            Loop
            rs.Close()

            cboFav.Enabled = True
            lblFavHelp.Visible = True
            lblIcon.Visible = True

            Text = "Browse file"
            cmdSelect.Visible = False
            cmdRemove.Visible = False
            lstSelectedDir.Visible = False
            lstStockGroup.Visible = False
            lblStockGroup.Visible = False
            lvFiles.Visible = True
            cboView.Visible = True
            cmdOpen.Text = "&Open"
            cmdScannerResult.Visible = False

            ' A stored "0" means name first. Any other value, including a missing key, means
            ' symbol first. The columns are swapped here only for the name-first case.
            sView = GetKeyValue("FileBrowseSymbolFirst", "")
            If sView = "0" Then
                mbSymbolFirstCol = False

                Dim w As Integer = lvFiles.Columns(1).Width
                Dim t As String = lvFiles.Columns(1).Text


                lvFiles.Columns(1).Width = lvFiles.Columns(0).Width
                lvFiles.Columns(1).Text = lvFiles.Columns(0).Text
                lvFiles.Columns(0).Width = w
                lvFiles.Columns(0).Text = t

                ' The flag is set before the index so cboView_SelectedIndexChanged hits its early
                ' return and does not swap the columns back.
                cboView.SelectedIndex = 1

                ' Writing the value back makes the stored key "0" or "1" even when it was missing
                ' or held something else.
                SetKeyValue("FileBrowseSymbolFirst", "0")
                lvFiles.Tag = "000220"
            Else
                mbSymbolFirstCol = True
                cboView.SelectedIndex = 0
                SetKeyValue("FileBrowseSymbolFirst", "1")
                lvFiles.Tag = "000220"
            End If
        Else
            'select dirs for scanning
            FillStockGroupsInList()

            lstSelectedDir.SelectionMode = SelectionMode.MultiExtended
            lblFavHelp.Visible = True
            lblFavHelp.Text = "Select one or more stock folders and/or choose one or more stock groups for scanning"
            lblIcon.Visible = False

            'last successful result
            Dim dt As DataTable
            ' The last-result button appears only when at least one ScannerResult row exists for
            ' this formula.
            dt = BELRATO.OleDBLibrary.GetDataTable("SELECT * FROM ScannerResult WHERE ScannerFormulaName = " & DataLibrary.EncloseStrInQuotes(sFormulaName), "SR", gsConStr)
            If dt.Rows.Count = 0 Then
                cmdScannerResult.Visible = False
            Else
                cmdScannerResult.Visible = True
            End If
            dt.Dispose()

            If list IsNot Nothing Then
                For Each item As String In list
                    ' Saved scanner entries that are rooted paths are treated as folder paths.
                    ' All others are stock group names, the same split cmdOpen uses when
                    ' it builds mList.
                    If Path.IsPathRooted(item) Then
                        lstSelectedDir.Items.Add(item)
                    Else
                        ' FindStringExact matches the whole name and ignores case. The first group
                        ' whose name equals the saved text is the one that gets checked.
                        Dim iStocksOfInterest As Integer = lstStockGroup.FindStringExact(item)
                        ' A saved group name that no longer exists in lstStockGroup is dropped
                        ' without notice.
                        If Not iStocksOfInterest = -1 Then
                            lstStockGroup.SetItemChecked(iStocksOfInterest, True)
                        End If
                    End If
                Next
            End If

            Text = "Select directories : " & sExplorerName
            cmdSelect.Visible = True
            cmdRemove.Visible = True
            lstSelectedDir.Visible = True
            lvFiles.Visible = False
            cboView.Visible = False
            cmdOpen.Text = "&OK"
        End If

        HideDataWindow()
        ' Runs last because it branches on mOpenMode and on the controls configured above.
        AdditionalInit()
    End Sub

    ''' <summary>
    ''' Adds the non-blank names from whatever array FillStockGroups supplies. Nothing leaves the
    ''' list empty.
    ''' </summary>
    Private Sub FillStockGroupsInList()
        Dim objAray As Object
        FillStockGroups(objAray)
        If objAray IsNot Nothing Then
            For Each s As String In objAray
                If s.Trim.Length > 0 Then
                    lstStockGroup.Items.Add(s)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Index 0 means symbol first and index 1 means name first. The choice is saved and applied to
    ''' the rows already shown, without a reload.
    ''' </summary>
    Private Sub cboView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboView.SelectedIndexChanged
        Dim i As Integer
        Dim S As String

        ' These two returns make the handler a no-op when the index already matches the flag, as
        ' it does when Initialise sets both.
        If cboView.SelectedIndex = 0 And mbSymbolFirstCol = True Then Return
        If cboView.SelectedIndex = 1 And mbSymbolFirstCol = False Then Return

        If cboView.SelectedIndex = 0 Then
            SetKeyValue("FileBrowseSymbolFirst", "1")
            mbSymbolFirstCol = True

            lvFiles.Tag = "100220"
        Else
            SetKeyValue("FileBrowseSymbolFirst", "0")
            mbSymbolFirstCol = False

            lvFiles.Tag = "010220"
        End If

        ' Swaps the header text and width of columns 0 and 1, so the width follows the data it
        ' belonged to.
        i = lvFiles.Columns(1).Width
        S = lvFiles.Columns(1).Text


        lvFiles.Columns(1).Width = lvFiles.Columns(0).Width
        lvFiles.Columns(1).Text = lvFiles.Columns(0).Text
        lvFiles.Columns(0).Width = i
        lvFiles.Columns(0).Text = S
        ' Swaps the item text with subitem 1 on each row. Columns 2 to 5 are untouched.
        For Each Item As ListViewItem In lvFiles.Items
            S = Item.Text
            Item.Text = Item.SubItems(1).Text
            Item.SubItems(1).Text = S
        Next
    End Sub


    ''' <summary>
    ''' lvFiles gets fixed help text, and every other control uses its own Tag as the help text. The
    ''' event is marked handled in all cases, even when the Tag is blank and nothing is shown.
    ''' </summary>
    Private Sub ContextHelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles tvDir.HelpRequested, lvFiles.HelpRequested, cboDrive.HelpRequested, cmdCancel.HelpRequested, lstStockGroup.HelpRequested, cmdOpen.HelpRequested, cmdSelect.HelpRequested, cmdRemove.HelpRequested, lstSelectedDir.HelpRequested, cboView.HelpRequested, cmdScannerResult.HelpRequested, cboFav.HelpRequested, lblSelDir.HelpRequested
        If sender Is lvFiles Then
            ShowContextHelp("Displays metastock files available in the selected folder.", "", "")
        Else
            If CStr(sender.Tag).Trim <> "" Then
                ShowContextHelp(sender.Tag, "", "")
            End If
        End If

        hlpevent.Handled = True
    End Sub

    ''' <summary>
    ''' Ctrl+C copies the whole list, not just the selection: a header row of all column titles,
    ''' then one comma-joined line per row with unprintable characters removed.
    ''' </summary>
    Private Sub frmOpenBrowse_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim iRow As Int32
        Dim sClip As String
        Dim h As ColumnHeader
        Dim i As ListViewItem


        If e.KeyCode = Keys.C And (e.Control) Then
            sClip = ""
            For Each h In lvFiles.Columns
                If sClip <> "" Then sClip &= ","
                sClip &= h.Text
            Next
            sClip &= Environment.NewLine
            For Each i In lvFiles.Items
                For iRow = 0 To i.SubItems.Count - 1
                    If iRow <> 0 Then sClip &= ","
                    sClip &= RemoveUnPrintableChars(i.SubItems(iRow).Text)
                Next
                sClip &= Environment.NewLine
            Next
            If sClip <> "" Then
                ' The text goes on the clipboard as UTF-8 bytes in a stream under the CSV format.
                ' Passing True keeps the data after the application exits.
                Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(sClip)
                Dim memoryStream = New System.IO.MemoryStream(byteArray)
                Dim dataObject = New System.Windows.Forms.DataObject()
                dataObject.SetData(System.Windows.Forms.DataFormats.CommaSeparatedValue, memoryStream)
                System.Windows.Forms.Clipboard.SetDataObject(dataObject, True)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the drive combo and the tree. In browse mode it also reselects the folder saved as
    ''' LastPath, while in select mode it always starts at C:\.
    ''' </summary>
    Private Sub AdditionalInit()
        Dim sPath As String = ""
        Dim iLen As Integer

        'Select drives and folders
        GetLogicalDrives()

        If mOpenMode = enmOpenType.otBrowseFile Then
            sPath = GetKeyValue("LastPath", "C:\")
        End If
        If sPath = "" Then sPath = "C:\"
        msCurDir = sPath

        mbIgnoreDriveComboEvent = True
        cboDrive.SelectedIndex = -1
        For iLen = 0 To cboDrive.Items.Count - 1
            ' The first three characters of the path are compared with the drive names, for
            ' example "D:\Data\ASX" gives "D:\".
            If cboDrive.Items(iLen) = msCurDir.Substring(0, 3) Then
                cboDrive.SelectedIndex = iLen

                Exit For
            End If
        Next
        ' If the saved path's drive is no longer present, the first drive is used and the tree
        ' walk below finds nothing to select.
        If cboDrive.SelectedIndex = -1 Then cboDrive.SelectedIndex = 0

        ' In browse mode RefreshDirTree also calls RefreshFiles for msCurDir, so the saved
        ' folder's securities are already listed before the tree is walked.
        RefreshDirTree()
        mbIgnoreDriveComboEvent = False
        If mOpenMode = enmOpenType.otBrowseFile Then
            mbIgnoreNodeClick = True
            Try
                Dim root As TreeNode = Nothing
                ' The drive prefix is stripped and the rest split into folder names, for example
                ' "D:\Data\ASX" becomes "Data" and "ASX", matched one tree level at a time.
                Dim splitList() As String = msCurDir.Replace(cboDrive.Text, "").Split("\"c)
                For Each item As String In splitList
                    If item <> "" Then
                        If root Is Nothing Then
                            root = FindNode(tvDir.Nodes, item)
                        Else
                            root = FindNode(root.Nodes, item)
                        End If

                        If root Is Nothing Then
                            Exit For
                        End If
                        tvDir.SelectedNode = root
                        root.EnsureVisible()
                        Dim e As New TreeViewCancelEventArgs(root, False, TreeViewAction.Expand)
                        ' Calls the expand handler directly to replace the placeholder with real
                        ' subfolders, so the next FindNode can find the next folder name.
                        tvDir_BeforeExpand(Nothing, e)
                    End If
                Next
                mbIgnoreNodeClick = False
            Catch ex As Exception
                ' The flag is cleared on failure too, otherwise every later node click would be
                ' ignored.
                mbIgnoreNodeClick = False
                LogString("Error in FileBrowser: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Matches only the direct children, case-sensitively. It returns Nothing when there is no
    ''' match, which ends the walk in AdditionalInit.
    ''' </summary>
    Private Function FindNode(ByVal n As TreeNodeCollection, ByVal sText As String) As TreeNode
        'searches first level under sender to find node with text exactly sText
        Dim t As TreeNode

        For Each t In n
            If t.Text = sText Then Return t
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Appends each root, such as "C:\", to cboDrive without clearing it first. AdditionalInit
    ''' matches these roots against the first three characters of the saved path.
    ''' </summary>
    Public Sub GetLogicalDrives()

        'Return an array of strings containing the names of the logical disk drives
        'for this computer.
        Try
            Dim drives As String() = Directory.GetLogicalDrives()
            For Each drive As String In drives
                cboDrive.Items.Add(drive)
            Next
        Catch ioEx As IOException
            MessageBox.Show("GetLogicalDrives: " & ioEx.Message)
        Catch securityEx As Security.SecurityException
            MessageBox.Show("GetLogicalDrives: The caller does not have the required permission.")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the full path of the parent folder, for example "C:\Data" gives "C:\". It returns an
    ''' empty string for a root, or after showing a message for a bad argument.
    ''' </summary>
    Public Function GetParent(ByVal path As String) As String
        Dim sParent As String = ""
        Try
            Dim di As DirectoryInfo = Directory.GetParent(path)

            If Not (di Is Nothing) Then
                sParent = di.FullName
            End If
        Catch argnEx As ArgumentNullException
            MessageBox.Show("GetParent: " & argnEx.Message)
        Catch argEx As ArgumentException
            MessageBox.Show("GetParent: Path is an empty string, contains only white spaces, or contains invalid characters.")
        End Try

        Return sParent
    End Function

    ''' <summary>
    ''' A user drive change resets the current folder to the drive root and rebuilds the whole tree,
    ''' including the file list in browse mode.
    ''' </summary>
    Private Sub cboDrive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDrive.SelectedIndexChanged
        If mbIgnoreDriveComboEvent Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        msCurDir = cboDrive.Text
        RefreshDirTree()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists the favourites for the selected favourites node. Each favourite's folder is opened
    ''' separately, because favourites can come from different folders.
    ''' </summary>
    Private Sub RefreshFavList()
        Dim sSQL As String
        Dim sHoldingPeriod As Double = 0
        Dim dt As DataTable
        Dim dr As DataRow
        Dim drStk As DataRow

        Dim tn As TreeNode = tvDir.SelectedNode
        Dim sName As String

        Dim sFirstDate As String
        Dim sEndDate As String

        Dim MSTimeFrame As MetaStockTimeFrame
        Dim lvItem As ListViewItem

        Cursor.Current = Cursors.WaitCursor

        lvFiles.Items.Clear()

        ' The root node shows favourites with no subfolder. A subfolder node shows only the rows
        ' saved under its own text.
        If tn.Text = "[Favourites]" Then
            'show all stocks
            sSQL = "SELECT * FROM Favourites WHERE SubFolder = '' OR SubFolder IS NULL"
        Else
            sSQL = "SELECT * FROM Favourites WHERE SubFolder = " & DataLibrary.EncloseStrInQuotes(tn.Text)
        End If
        sSQL &= " ORDER BY StockCode, FilePath"
        dt = BELRATO.OleDBLibrary.GetDataTable(sSQL, "T", gsConStr)
        If dt.Rows.Count <> 0 Then
            For Each dr In dt.Rows
                Try
                    sSQL = DataLibrary.GetColumnValue(dr, "FilePath")
                    ' The folder shown after the name is FilePath in upper case with gsMainPath
                    ' removed. If gsMainPath were "C:\DATA\", then "C:\Data\ASX" would be shown as
                    ' "ASX".
                    sName = sSQL.ToUpper
                    sName = Replace(sName, gsMainPath.ToUpper, "")

                    Dim msdm As New MSDataManager(sSQL)

                    ' A favourite whose symbol is no longer found in its folder is left out of the
                    ' list.
                    drStk = Metastock.GetStockRow(msdm, DataLibrary.GetColumnValue(dr, "StockCode"))
                    If Not drStk Is Nothing Then
                        If mbSymbolFirstCol = True Then
                            lvItem = lvFiles.Items.Add(DataLibrary.GetColumnValue(dr, "StockCode"))
                            lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "StockName") & " (" & sName & ")")
                        Else
                            lvItem = lvFiles.Items.Add(DataLibrary.GetColumnValue(dr, "StockName") & " (" & sName & ")")
                            lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "StockCode"))
                        End If


                        MSTimeFrame = DataLibrary.GetColumnValue(drStk, "time_frame")
                        sSQL = FormatPeriodicity(MSTimeFrame)
                        ' Intraday data shows its bar interval from ida_time instead of the
                        ' periodicity text.
                        If MSTimeFrame = MetaStockTimeFrame.Intraday Then
                            sSQL = GetIntervalString(Val(DataLibrary.GetColumnValue(drStk, "ida_time")))
                        End If


                        lvItem.SubItems.Add(sSQL)


                        'Add Item to list
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add("")

                        sFirstDate = Format(CDate(DataLibrary.GetColumnValue(drStk, "FirstDate")), "dd.MM.yyyy")
                        sEndDate = Format(CDate(DataLibrary.GetColumnValue(drStk, "LastDate")), "dd.MM.yyyy")


                        lvItem.SubItems(3).text = sFirstDate
                        lvItem.SubItems(4).text = sEndDate
                        ' The path column holds the favourite's full folder, which cmdOpen and the
                        ' favourites menus read back.
                        lvItem.SubItems(5).text = DataLibrary.GetColumnValue(dr, "FilePath")
                    End If
                    msdm = Nothing
                Catch ex As Exception
                    LogString("frmOpenBrowserRefreshFavList: " & ex.Message)
                End Try
            Next
        End If


        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch. Browse mode adds "[Favourites]" and "Stock Groups" first,
    ''' and both modes then list the top-level folders of the selected drive.
    ''' </summary>
    Private Sub RefreshDirTree()
        Dim n As TreeNode
        Dim tn As TreeNode
        Dim sList() As String
        Dim s As String
        Dim di As System.IO.DirectoryInfo
        Dim rs As OleDbDataReader
        Dim SB As String
        Dim objList As Object
        Dim sGrp As String

        Cursor.Current = Cursors.WaitCursor
        tvDir.Nodes.Clear()

        Try
            If mOpenMode = enmOpenType.otSelectDir Then
                'nothing
            Else
                'fill in favourites
                n = tvDir.Nodes.Add("[Favourites]")
                n.Tag = TN_FAV
                n.ImageIndex = 4
                n.SelectedImageIndex = 4
                SB = "SELECT DISTINCT SubFolder FROM Favourites WHERE SubFolder <> '' AND SubFolder IS NOT NULL"
                rs = BELRATO.OleDBLibrary.GetDataReader(SB, gsConStr)
                Do While rs.Read
                    tn = n.Nodes.Add(DataLibrary.GetColumnValue(rs, "SubFolder"))
                    tn.Tag = TN_FAV
                    tn.ImageIndex = 4
                    tn.SelectedImageIndex = 4
                Loop
                rs.Close()

                'DEV 655 ZERO-17 Add stock group directories
                FillStockGroups(objList)
                ' The Stock Groups node is added only when FillStockGroups yields an array. Blank
                ' names are skipped, and each child's Tag is the group name, which
                ' tvDir_AfterSelect passes to RefreshGroupList.
                If Not objList Is Nothing Then
                    n = tvDir.Nodes.Add("Stock Groups")
                    n.Tag = TN_GRP
                    n.ImageIndex = 4
                    n.SelectedImageIndex = 4
                    For Each sGrp In objList
                        If sGrp.Trim.Length > 0 Then
                            tn = n.Nodes.Add(sGrp)
                            tn.Tag = sGrp
                            tn.ImageIndex = 4
                            tn.SelectedImageIndex = 4
                        End If
                    Next
                End If

            End If
            lblSelDir.Text = msCurDir
            'show list of directories
            sList = Directory.GetDirectories(cboDrive.Text)

            ' Sorts the full paths, so the folder nodes appear in name order under the drive.
            Array.Sort(sList)

            For Each s In sList
                di = My.Computer.FileSystem.GetDirectoryInfo(s)
                n = tvDir.Nodes.Add(di.Name)
                n.Tag = s
                n.ImageIndex = 1
                n.SelectedImageIndex = 2
                ' The blank child gives each folder an expand marker. tvDir_BeforeExpand replaces
                ' it with real subfolders on first expansion.
                n.Nodes.Add("")
            Next

            If mOpenMode = enmOpenType.otBrowseFile Then
                RefreshFiles()
            End If
        Catch ex As Exception
            Dim sError As String = ex.Message

            If Not ex.InnerException Is Nothing Then
                sError &= ex.InnerException.Message
            End If

            MessageBox.Show("Error changing drive: " & sError)
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists the securities in msCurDir and records it as LastPath in browse mode. A folder that is
    ''' not a data directory leaves the list empty.
    ''' </summary>
    Private Sub RefreshFiles()
        Dim sFirstDate As String
        Dim sEndDate As String
        Dim sPeriod As String
        Dim sPath As String

        If mOpenMode = enmOpenType.otBrowseFile Then
            SetKeyValue("LastPath", msCurDir)
        End If
        ' The sorter is detached while rows are added, then reattached for column 0 with the
        ' current sort order.
        lvFiles.ListViewItemSorter = Nothing

        sPath = msCurDir

        lvFiles.Items.Clear()

        Dim lvItem As ListViewItem

        Dim msdm As MSDataManager
        Dim isDirOK As Boolean = True

        Dim dt As DataTable
        Dim dr As DataRow

        Try
            msdm = New MSDataManager(sPath)

            If msdm.IsMetastockDirectory Then
                dt = msdm.GetTable
                For Each dr In dt.Rows
                    ' Rows with a blank symbol, after unprintable characters are removed, or with
                    ' an unknown periodicity are skipped.
                    If RemoveUnPrintableChars(DataLibrary.GetColumnValue(dr, "Symbol")) <> "" And FormatPeriodicity(DataLibrary.GetColumnValue(dr, "time_frame")) <> "Unknown" Then
                        If mbSymbolFirstCol = True Then
                            lvItem = lvFiles.Items.Add(DataLibrary.GetColumnValue(dr, "Symbol"))
                            lvItem.SubItems.Add(Replace(DataLibrary.GetColumnValue(dr, "Name"), vbCrLf, ""))
                        Else
                            lvItem = lvFiles.Items.Add(Replace(DataLibrary.GetColumnValue(dr, "Name"), vbCrLf, ""))
                            lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "Symbol"))
                        End If

                        sPeriod = FormatPeriodicity(DataLibrary.GetColumnValue(dr, "time_frame"))

                        ' Intraday rows show the interval from ida_time in place of the
                        ' periodicity text.
                        If DataLibrary.GetColumnValue(dr, "time_frame") = MetaStockTimeFrame.Intraday Then
                            sPeriod = GetIntervalString(DataLibrary.GetColumnValue(dr, "ida_time"))
                        End If


                        lvItem.SubItems.Add(sPeriod)


                        'Add Item to list
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add("")


                        sFirstDate = Format(CDate(DataLibrary.GetColumnValue(dr, "FirstDate")), "dd.MM.yyyy")
                        sEndDate = Format(CDate(DataLibrary.GetColumnValue(dr, "LastDate")), "dd.MM.yyyy")


                        lvItem.SubItems(3).Text = sFirstDate
                        lvItem.SubItems(4).Text = sEndDate
                        ' Every row gets the same folder, msCurDir, in the path column.
                        lvItem.SubItems(5).Text = msCurDir
                    End If
                Next
                dt.Dispose()
            End If
        Catch ex As Exception
            ' A read error is logged and leaves whatever rows were already added.
            LogString("frmOpenBrowserRefreshFiles: " & ex.Message)
        End Try

        msdm = Nothing

        lvFiles.Sort()
        lvFiles.ListViewItemSorter = New ListViewItemComparer(0, lvFiles.Sorting)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Validates the selection for the current mode, appends the results to mList and closes the
    ''' dialog with OK. Double-click and Enter in the list call it too.
    ''' </summary>
    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim lvItem As ListViewItem
        Dim i As Integer

        If mOpenMode = enmOpenType.otBrowseFile Then
            If lvFiles.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more stocks.")
                Exit Sub
            End If
        Else
            ' Select mode accepts folders alone, checked groups alone, or both.
            If lstSelectedDir.Items.Count = 0 And lstStockGroup.CheckedItems.Count = 0 Then
                MessageBox.Show("Please select one or more directories/groups.")
                Exit Sub
            End If
        End If

        If mOpenMode = enmOpenType.otBrowseFile Then
            For Each lvItem In lvFiles.SelectedItems 'mbolfirst is false its stockname
                If mbSymbolFirstCol = True Then
                    ' Each entry is the folder path, Chr(255), then the symbol, for example
                    ' "D:\Data\ASX" & Chr(255) & "BHP". The symbol is read from whichever column
                    ' holds it.
                    mList.Add(lvItem.SubItems(5).Text & Chr(255) & lvItem.Text)
                Else
                    mList.Add(lvItem.SubItems(5).Text & Chr(255) & lvItem.SubItems(1).Text)
                End If


            Next
        Else
            ' In scanner mode, folders go in first, then checked group names. Callers tell them
            ' apart by the folder paths being rooted.
            For i = 0 To lstSelectedDir.Items.Count - 1
                mList.add(lstSelectedDir.Items(i))
            Next

            For i = 0 To lstStockGroup.CheckedItems.Count - 1
                mList.add(lstStockGroup.CheckedItems(i))
            Next
        End If

        ' The caller reads mList only after this result.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Adds the selected folder and its immediate subfolders to lstSelectedDir. Duplicates are
    ''' skipped by a case-insensitive exact match.
    ''' </summary>
    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        Dim node As TreeNode
        Dim nd As TreeNode

        If tvDir.SelectedNode Is Nothing Then
            MsgBox("Select a directory in the tree!")
        Else
            node = tvDir.SelectedNode
            ' Favourite nodes and stock group children are not folders and cannot be added.
            If node.Tag = TN_FAV Then Exit Sub
            If node.Parent IsNot Nothing Then
                If node.Parent.Tag = TN_GRP Then Exit Sub
            End If

            ' No children means the folder was already expanded and has no subfolders, so only the
            ' folder itself is added.
            If node.Nodes.Count = 0 Then
                If lstSelectedDir.FindStringExact(node.Tag) = -1 Then
                    lstSelectedDir.Items.Add(node.Tag)
                End If
            Else
                ' A single child may still be the placeholder, so the subfolders are loaded first.
                ' The expand handler returns at once if they are already loaded.
                If node.Nodes.Count = 1 Then
                    Dim e1 As TreeViewCancelEventArgs = New TreeViewCancelEventArgs(node, False, TreeViewAction.Expand)
                    tvDir_BeforeExpand(Nothing, e1)
                End If
                If lstSelectedDir.FindStringExact(node.Tag) = -1 Then
                    lstSelectedDir.Items.Add(node.Tag)
                End If
                ' Only one level down is added. Children with an empty Tag, such as a placeholder
                ' left after a failed load, are skipped, as are paths containing "PASAVE" in any
                ' case.
                For Each nd In node.Nodes
                    If nd.Tag <> "" And nd.Tag.ToString.ToUpper.Contains("PASAVE") = False Then
                        If lstSelectedDir.FindStringExact(nd.Tag) = -1 Then
                            lstSelectedDir.Items.Add(nd.Tag)
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If lstSelectedDir.SelectedIndex <> -1 Then
            Dim i As Integer
            ' Walks backwards because each removal shrinks SelectedItems.
            For i = lstSelectedDir.SelectedItems.Count - 1 To 0 Step -1
                lstSelectedDir.Items.Remove(lstSelectedDir.SelectedItems(i))
            Next
            lstSelectedDir.SelectedIndex = -1
        Else
            MessageBox.Show("Please select an item to remove.")
        End If
    End Sub

    ''' <summary>
    ''' Opens the saved result of the previous scan for this formula. If the user opens all stocks
    ''' from there, this dialog is cancelled.
    ''' </summary>
    Private Sub cmdScannerResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScannerResult.Click
        'THIS DISPLAYS THE PREVIOUS RESULT FOR CURRENT FORMULA
        If msFormulaName = "" Then Exit Sub

        Dim frmExp As New CExplorer

        Cursor.Current = Cursors.WaitCursor
        frmExp.ShowExplorerOutput(msFormulaName)
        Cursor.Current = Cursors.Default

        If frmExp.mbOpenAllClicked = True Then
            cmdCancel_Click(Nothing, Nothing)
        End If

        frmExp = Nothing
    End Sub

    ''' <summary>
    ''' Clicking a new column sorts it ascending, and clicking the same column again flips the
    ''' direction. A call with Nothing sorts column 1 ascending.
    ''' </summary>
    Private Sub lvFiles_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvFiles.ColumnClick
        If e Is Nothing Then
            sortColumn = 1
            lvFiles.Sorting = SortOrder.Ascending
            lvFiles.Sort()
            lvFiles.ListViewItemSorter = New ListViewItemComparer(1, lvFiles.Sorting)
        Else
            If e.Column <> Me.sortColumn Then
                sortColumn = e.Column
                lvFiles.Sorting = SortOrder.Ascending
            Else
                If lvFiles.Sorting = SortOrder.Ascending Then
                    lvFiles.Sorting = SortOrder.Descending
                Else
                    lvFiles.Sorting = SortOrder.Ascending
                End If
            End If
            lvFiles.Sort()
            'Sort the items in the lvFiles list view using the implementation of IComparer 
            lvFiles.ListViewItemSorter = New ListViewItemComparer(e.Column, lvFiles.Sorting)
        End If
    End Sub

    Private Sub lvFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFiles.DoubleClick
        If lvFiles.SelectedItems.Count > 0 Then
            cmdOpen_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Asks for a favourites subfolder separately for each selected row. Cancelling the dialog
    ''' skips only that row.
    ''' </summary>
    Private Sub mnuAddToFavourites_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddToFavourites.Click
        Dim i As ListViewItem
        Dim sCode As String
        Dim sName As String
        Dim sPath As String

        If lvFiles.Items.Count > 0 Then
            For Each i In lvFiles.SelectedItems
                If mbSymbolFirstCol = True Then
                    sCode = i.Text
                    sName = i.SubItems(1).Text
                Else
                    sCode = i.SubItems(1).Text
                    sName = i.Text
                End If
                sPath = i.SubItems(5).Text
                Dim fSub As New frmFavSubFolders

                fSub.lblStock.Text = sName
                If fSub.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    AddToFavourite(sName, sCode, sPath, fSub.msSubFolder)
                End If
                fSub.Dispose()

            Next
        End If

    End Sub

    ''' <summary>
    ''' Right-click offers Remove on favourite nodes and Add on anything else. The menu items change
    ''' only when the list has rows, but the menu is shown on every right-click.
    ''' </summary>
    Private Sub lvFiles_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvFiles.MouseUp
        Dim tn As TreeNode = tvDir.SelectedNode
        Dim bFav As Boolean = False

        If Not tn Is Nothing Then
            If tn.Tag = TN_FAV Then
                bFav = True
            End If
        End If

        If e.Button = MouseButtons.Right Then
            If lvFiles.Items.Count > 0 Then
                If bFav = False Then
                    mnuRemoveFromFav.Visible = False
                    mnuAddToFavourites.Visible = True
                Else
                    mnuAddToFavourites.Visible = False
                    mnuRemoveFromFav.Visible = True
                End If
            End If

            ContextMenu1.Show(lvFiles, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub mnuRemoveFromFav_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemoveFromFav.Click
        Dim i As ListViewItem
        Dim sCode As String
        Dim sGroup As String = ""

        Dim tn As TreeNode = tvDir.SelectedNode

        If Not tn Is Nothing Then
            If tn.Text <> "[Favourites]" Then
                ' An empty group under the root node matches the favourites with no subfolder that
                ' RefreshFavList shows there.
                sGroup = tn.Text
            End If
        End If

        If lvFiles.Items.Count > 0 Then
            For Each i In lvFiles.SelectedItems
                If mbSymbolFirstCol = True Then
                    sCode = i.Text
                Else
                    sCode = i.SubItems(1).Text
                End If

                RemoveFromFavourite(sCode, i.SubItems(5).Text, sGroup)
            Next

            ' Reloads the favourites so the removed rows disappear.
            RefreshFavList()
        End If
    End Sub

    Private Sub lvFiles_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvFiles.KeyUp
        If e.KeyCode = Keys.Enter Then
            cmdOpen_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Lists the stocks in a stock group. Each row's Path is relative to gsMainPath, so the folder
    ''' is rebuilt as gsMainPath &amp; Path both for reading and for the path column.
    ''' </summary>
    Private Sub RefreshGroupList(ByVal sGroup As String)
        Cursor.Current = Cursors.WaitCursor
        lvFiles.Items.Clear()

        Dim dt As DataTable
        Dim dr As DataRow
        Dim drStk As DataRow
        Dim sName As String

        Dim sFirstDate As String
        Dim sEndDate As String

        Dim MSTimeFrame As MetaStockTimeFrame
        Dim sPeriod As String
        Dim lvItem As ListViewItem

        dt = Metastock.GetStocksInGroup(sGroup)
        If dt.Rows.Count <> 0 Then
            For Each dr In dt.Rows
                Try
                    sName = gsMainPath & DataLibrary.GetColumnValue(dr, "Path")

                    Dim msdm As New MSDataManager(sName)

                    drStk = Metastock.GetStockRow(msdm, DataLibrary.GetColumnValue(dr, "Symbol"))
                    If Not drStk Is Nothing Then
                        If mbSymbolFirstCol = True Then
                            lvItem = lvFiles.Items.Add(DataLibrary.GetColumnValue(dr, "Symbol"))
                            lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "Name"))
                        Else
                            lvItem = lvFiles.Items.Add(DataLibrary.GetColumnValue(dr, "Name"))
                            lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "Symbol"))
                        End If

                        MSTimeFrame = DataLibrary.GetColumnValue(drStk, "time_frame")
                        sPeriod = FormatPeriodicity(MSTimeFrame)
                        If MSTimeFrame = MetaStockTimeFrame.Intraday Then
                            sPeriod = GetIntervalString(Val(DataLibrary.GetColumnValue(drStk, "ida_time")))
                        End If


                        lvItem.SubItems.Add(sPeriod)


                        'Add Item to list
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add("")

                        sFirstDate = Format(CDate(DataLibrary.GetColumnValue(drStk, "FirstDate")), "dd.MM.yyyy")
                        sEndDate = Format(CDate(DataLibrary.GetColumnValue(drStk, "LastDate")), "dd.MM.yyyy")


                        lvItem.SubItems(3).text = sFirstDate
                        lvItem.SubItems(4).text = sEndDate
                        ' The full folder is stored so cmdOpen and the favourites menus can use it
                        ' directly.
                        lvItem.SubItems(5).text = gsMainPath & DataLibrary.GetColumnValue(dr, "Path")
                    End If
                    msdm = Nothing
                Catch ex As Exception
                    ' Errors are logged per stock and the rest of the group still loads.
                    LogString("RefreshGroupList: " & ex.Message)
                End Try
            Next
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Routes a node selection by its Tag and parent: favourite nodes, the Stock Groups root, a
    ''' single group, or a folder.
    ''' </summary>
    Private Sub tvDir_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDir.AfterSelect
        If mbIgnoreNodeClick Then Exit Sub
        Dim node As TreeNode
        node = e.Node
        ' For folder nodes the label shows the full path from Tag. The other branches overwrite it
        ' with the node text.
        lblSelDir.Text = node.Tag

        If node.Tag = TN_FAV Then
            lblSelDir.Text = node.Text
            msGroupName = lblSelDir.Text
            mbGroupIsFav = True
            RefreshFavList()
        ElseIf node.Tag = TN_GRP Then
            lblSelDir.Text = node.Text
            msGroupName = lblSelDir.Text
            mbGroupIsFav = True
            ' Setting -1 clears the combo. Its handler exits at once because SelectedItem becomes
            ' Nothing.
            cboFav.SelectedIndex = -1
            ' The Stock Groups root has no list of its own, so the file list is just cleared.
            lvFiles.Items.Clear()
        Else
            If Not node.Parent Is Nothing Then
                cboFav.SelectedIndex = -1
                If node.Parent.Tag = TN_GRP Then 'STOCK GROUP
                    lblSelDir.Text = node.Text
                    msGroupName = lblSelDir.Text
                    mbGroupIsFav = False
                    RefreshGroupList(node.Tag)
                Else
                    ' A folder selection clears the group name but leaves mbGroupIsFav at its
                    ' previous value.
                    msGroupName = ""
                    msCurDir = node.Tag
                    RefreshFiles()
                End If

            Else
                cboFav.SelectedIndex = -1
                msGroupName = ""
                msCurDir = node.Tag
                RefreshFiles()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads a folder node's subfolders the first time it is expanded. It also serves
    ''' AdditionalInit and cmdSelect_Click, which call it directly with a made-up event.
    ''' </summary>
    Private Sub tvDir_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvDir.BeforeExpand
        Dim sList() As String
        Dim s As String
        Dim di As DirectoryInfo
        Dim n As TreeNode

        ' The placeholder and other nodes without a Tag compare equal to "" under late binding, so
        ' they are never scanned.
        If e.Node.Tag = "" Or e.Node.Tag = TN_GRP Then Exit Sub
        ' More than one child, or a single child with a Tag, means the real subfolders are already
        ' loaded.
        If e.Node.Nodes.Count > 1 Then Exit Sub 'already get this subtree
        If e.Node.Nodes.Count = 1 Then
            If e.Node.Nodes(0).Tag <> "" Then
                Exit Sub
            End If
        End If

        ' The empty child must be removed before the real subfolders are added. Otherwise it would
        ' stay as a blank entry and the node would count as loaded with one extra child.
        'show list of directories
        Try
            sList = Directory.GetDirectories(e.Node.Tag)
        Catch ex As Exception
            LogString("tvDir_BeforeExpand: " & ex.Message)
            ' On failure the placeholder stays, so a later expansion retries the folder.
            Exit Sub
        End Try

        e.Node.Nodes.Clear()

        ' Sorted by full path, so the subfolders appear in name order.
        Array.Sort(sList)
        For Each s In sList
            di = My.Computer.FileSystem.GetDirectoryInfo(s)
            n = e.Node.Nodes.Add(di.Name)
            n.Tag = s
            n.ImageIndex = 1
            n.SelectedImageIndex = 2
            n.Nodes.Add("")
        Next
    End Sub

    ''' <summary>
    ''' Selects the tree node whose text equals the chosen combo entry, which loads its favourites
    ''' through tvDir_AfterSelect.
    ''' </summary>
    Private Sub cboFav_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFav.SelectedIndexChanged
        If cboFav.SelectedItem Is Nothing Then
            Exit Sub
        End If

        ' The first pass checks the top-level nodes, which is where "[Favourites]" itself is
        ' found.
        For Each n As TreeNode In tvDir.Nodes
            If n.Text = cboFav.SelectedItem Then
                tvDir.SelectedNode = n
                n.EnsureVisible()
                tvDir.Focus()
                Exit Sub
            End If
        Next

        ' The second pass looks among the favourites subfolders, whose names come from the same
        ' query that filled the combo.
        For Each n1 As TreeNode In tvDir.Nodes
            If n1.Text = "[Favourites]" Then
                For Each n2 As TreeNode In n1.Nodes
                    If n2.Text = cboFav.SelectedItem Then
                        tvDir.SelectedNode = n2
                        n2.EnsureVisible()
                        tvDir.Focus()
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' The copy and delete menu items are shown only in admin mode.
    ''' </summary>
    Private Sub frmOpenBrowse_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If gbAdminMode Then
            mnuCopy.Visible = True
            mnuDelete.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the whole list as CSV but leaves out zero-width columns, and trims each value. The
    ''' clipboard is cleared first.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim h As ColumnHeader
        Dim i As ListViewItem
        Dim sClip As String = ""
        Dim iRow As Integer

        System.Windows.Forms.Clipboard.Clear()
        For Each h In lvFiles.Columns
            If h.Width <> 0 Then
                If sClip <> "" Then sClip &= ","
                sClip &= h.Text
            End If
        Next
        sClip &= Environment.NewLine

        For Each i In lvFiles.Items
            For iRow = 0 To i.SubItems.Count - 1
                ' A column's width is checked by the subitem's index, so hidden columns are
                ' dropped from the rows as well as from the header.
                If lvFiles.Columns(iRow).Width <> 0 Then
                    If iRow <> 0 Then sClip &= ","
                    sClip &= Trim(RemoveUnPrintableChars(i.SubItems(iRow).Text))
                End If
            Next
            sClip &= Environment.NewLine
        Next

        If sClip <> "" Then
            Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(sClip)
            Dim memoryStream = New System.IO.MemoryStream(byteArray)
            Dim dataObject = New System.Windows.Forms.DataObject()
            dataObject.SetData(System.Windows.Forms.DataFormats.CommaSeparatedValue, memoryStream)
            System.Windows.Forms.Clipboard.SetDataObject(dataObject, True)

        End If
    End Sub

    ''' <summary>
    ''' Deletes each selected security from the folder in its path column, then reloads the file
    ''' list for msCurDir.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Dim i As ListViewItem
        Dim sCode As String
        Dim sGroup As String = ""

        Dim tn As TreeNode = tvDir.SelectedNode
        Dim oSecurity As New METALIBLib.MLRegistration()
        oSecurity.SetRegistrationInfo("YOUR_METALIB_REGISTRATION_NAME", "YOUR_METALIB_REGISTRATION_KEY")

        If Not tn Is Nothing Then
            If tn.Text <> "[Favourites]" Then
                sGroup = tn.Text
            End If
        End If
        If lvFiles.Items.Count > 0 Then
            For Each i In lvFiles.SelectedItems
                If mbSymbolFirstCol = True Then
                    sCode = i.Text
                Else
                    sCode = i.SubItems(1).Text
                End If

                Try
                    Dim w As New METALIBLib.MLWriter
                    ' Securities are deleted from the folder in each row's Path column, and then
                    ' the list is reloaded.
                    w.OpenDirectory(i.SubItems(5).Text)
                    ' Finally closes the folder even when the delete fails.
                    Try
                        w.DeleteSecurity(sCode)
                    Finally
                        w.CloseDirectory()
                    End Try
                    w = Nothing
                Catch ex As Exception
                    ' An error is logged and shown for that row, and the loop goes on to the next
                    ' selected row.
                    LogString(ex.Message)
                    MsgBox(ex.Message)
                End Try
            Next
            ' The list is rebuilt from msCurDir, so the deleted securities no longer appear when
            ' that folder is the one shown.
            RefreshFiles()
        End If

    End Sub
End Class
