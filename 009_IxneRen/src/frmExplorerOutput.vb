' Shows a scanner's stored results in a list view and lets the user open charts, copy, save or add
' the listed securities to favourites. Initialise must run first: it reads the scanner's
' parameters for the chart periodicity and a column caption, reads its description for the window
' title, and fills the list from its result rows. It also keeps the formula name and periodicity
' in fields. The button and menu handlers then work from those fields and from each item's Tag,
' which holds the security file name, and its second column, which holds the symbol.
Imports Easychart
Imports BELRATO

Public Class frmExplorerOutput
    ''' <summary>
    ''' Set from Param2 in Initialise and passed to every chart opened from this form; it is also
    ''' written to the saved file.
    ''' </summary>
    Private Periodicity As Easychart.Finance.DataProvider.MetaStockTimeFrame
    ''' <summary>
    ''' Scanner formula whose results are shown; it is used again by cmdOpen and the save handler to
    ''' re-query the same rows.
    ''' </summary>
    Private msFormulaName As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Fills the form for one scanner formula; it must be called before the form is shown so that
    ''' the fields used by the other handlers are set.
    ''' </summary>
    Public Sub Initialise(ByVal sFormulaName As String)
        Dim sScannedDate, sScannedTime, strSelect, strDesc, strPeriodicity As String
        Dim iItem As ListViewItem
        Dim reader As OleDbDataReader
        Dim dblClose, dblVol, dblClosePrev, dblVolPrev As Double
        Dim dblDiff, dblPrevVal As Double
        strPeriodicity = ""
        strDesc = ""

        msFormulaName = sFormulaName

        strSelect = "SELECT * FROM ScannerParams " + _
           "WHERE ScannerFormulaName = " + DataLibrary.EncloseStrInQuotes(sFormulaName)

        reader = OleDBLibrary.GetDataReader(strSelect, gsConStr, _
                           Nothing, 0)
        ' If several parameter rows match, the last row read decides both values; a Param2 other
        ' than D, M or W leaves Periodicity unchanged.
        Do While reader.Read = True
            If DataLibrary.GetColumnValue(reader, "Param2") = "D" Then
                Periodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.DAY
            ElseIf DataLibrary.GetColumnValue(reader, "Param2") = "M" Then
                Periodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.MONTH
            ElseIf DataLibrary.GetColumnValue(reader, "Param2") = "W" Then
                Periodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.WEEK
            End If
            strPeriodicity = DataLibrary.GetColumnValue(reader, "Param5")
        Loop
        reader.Close()

        strSelect = "SELECT * FROM Scanner " + _
   "WHERE ScannerFormulaName = " + DataLibrary.EncloseStrInQuotes(sFormulaName)
        reader = OleDBLibrary.GetDataReader(strSelect, gsConStr, _
                           Nothing, 0)
        Do While reader.Read = True
            strDesc = DataLibrary.GetColumnValue(reader, "ScannerName")
        Loop
        reader.Close()

        ' Param5 renames the fifth column (index 4), which holds the comparison close, so the
        ' header says what it is compared against.
        If strPeriodicity <> "" Then
            lvResult.Columns.Item(4).Text = "Close: " + strPeriodicity
        End If

        strSelect = "SELECT * FROM ScannerResult " + _
                    "WHERE ScannerFormulaName = " + DataLibrary.EncloseStrInQuotes(sFormulaName) + _
                    " ORDER BY SecurityName"
        reader = OleDBLibrary.GetDataReader(strSelect, gsConStr, _
                           Nothing, 0)
        ' Columns are filled in this order: name, symbol, close, volume, comparison close,
        ' difference and percentage change. Column indexes elsewhere in the form rely on this
        ' order.
        Do While reader.Read = True
            iItem = lvResult.Items.Add(DataLibrary.GetColumnValue(reader, "SecurityName"))
            iItem.Tag = DataLibrary.GetColumnValue(reader, "SecurityFileName")
            iItem.SubItems.Add(DataLibrary.GetColumnValue(reader, "SecuritySymbol"))

            dblClose = Val(DataLibrary.GetColumnValue(reader, "Close"))
            dblClosePrev = Val(DataLibrary.GetColumnValue(reader, "CloseCompare"))
            dblVol = Val(DataLibrary.GetColumnValue(reader, "Volume"))
            dblVolPrev = Val(DataLibrary.GetColumnValue(reader, "VolumeCompare"))
            iItem.SubItems.Add(Format(dblClose, "0.00"))
            iItem.SubItems.Add(Format(dblVol, "0"))
            iItem.SubItems.Add(Format(dblClosePrev, "0.00"))
            iItem.SubItems.Add(Format(dblClose - dblClosePrev, "0.00"))
            'add the percentage diff
            'note that A-B/B = (Avg-OldAvg)/OldAvg; so percentage change can be calculated as...
            dblPrevVal = Math.Abs((dblClosePrev - dblClose) * 100 / (dblClosePrev))
            If dblClose > dblClosePrev Then
                iItem.SubItems.Add(Format(dblPrevVal, "0.00"))
            Else
                iItem.SubItems.Add(Format(dblPrevVal, "-0.00"))
            End If
            ' Runs for every row, so the title below uses the date and time left by the last row
            ' read.
            Call DateLibrary.ConvDateTimeSQLToInternal(DataLibrary.GetColumnValue(reader, "ScannedOn"), sScannedDate, sScannedTime)
        Loop
        reader.Close()
        If sScannedDate = "" Then
            Me.Text += " " + sScannedDate + " " + sScannedTime + "  - " + strDesc
        Else
            Me.Text += " " + sScannedDate + " " + sScannedTime + "  - " + strDesc
        End If
        lvResult.Tag = "0011111"
        'don't allow sorting by number of days since last 7, 14... 
        lvResult.Sort()
        ' Outside admin mode, only the name (widened) and symbol columns stay visible, unless the
        ' formula is "@PERF@". Zero width is also what the copy handler uses to skip a column.
        If gbAdminMode = False Then
            If sFormulaName <> "@PERF@" Then
                lvResult.Columns.Item(0).Width = 600
                lvResult.Columns.Item(2).Width = 0
                lvResult.Columns.Item(3).Width = 0
                lvResult.Columns.Item(4).Width = 0
                lvResult.Columns.Item(5).Width = 0
                lvResult.Columns.Item(6).Width = 0
            End If
        End If

        ' This formula hides the comparison, difference and percentage columns in every mode.
        If sFormulaName = "@@VOLBRK@@" Then
            lvResult.Columns.Item(4).Width = 0
            lvResult.Columns.Item(5).Width = 0
            lvResult.Columns.Item(6).Width = 0
        End If

    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim iItem As ListViewItem
        ' Each selected item opens its own chart. The file name comes from Tag and the symbol from
        ' column 1, with the formula name prefixed by "*".
        For Each iItem In lvResult.SelectedItems
            OpenChart(iItem.Tag, iItem.SubItems.Item(1).Text, True, True, "*" + msFormulaName, False, Periodicity, False)
        Next
    End Sub

    ''' <summary>
    ''' Index of the column last sorted; -1 means none yet, so the first click on any column sorts
    ''' ascending.
    ''' </summary>
    Private sortColumn As Integer = -1

    Private Sub lvResult_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvResult.ColumnClick
        ' A call with no event arguments sorts by the symbol column, ascending.
        If e Is Nothing Then
            sortColumn = 1
            lvResult.Sorting = Windows.Forms.SortOrder.Ascending
            lvResult.Sort()
            lvResult.ListViewItemSorter = New ListViewItemComparer(1, lvResult.Sorting)
        Else
            ' Clicking a new column starts ascending, and clicking the same column again flips the
            ' direction.
            If Not e.Column = sortColumn Then
                sortColumn = e.Column
                lvResult.Sorting = Windows.Forms.SortOrder.Ascending
            Else
                If lvResult.Sorting = Windows.Forms.SortOrder.Ascending Then
                    lvResult.Sorting = Windows.Forms.SortOrder.Descending
                Else
                    lvResult.Sorting = Windows.Forms.SortOrder.Ascending
                End If
            End If
            lvResult.Sort()
            lvResult.ListViewItemSorter = New ListViewItemComparer(e.Column, lvResult.Sorting)
        End If
    End Sub

    ''' <summary>
    ''' Public so the caller can tell, after the dialog closes with Cancel, whether it closed
    ''' because Open All was used.
    ''' </summary>
    Public mbOpenAllClicked As Boolean = False

    Private Sub cmdOpenAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenAll.Click
        Dim iItem As ListViewItem
        ' Opens every listed item, selected or not, with different flags and no formula name, then
        ' closes the dialog.
        For Each iItem In lvResult.Items
            OpenChart(iItem.Tag, iItem.SubItems.Item(1).Text, True, False, "", False, Periodicity, False)
        Next
        mbOpenAllClicked = True
        Call cmdCancel_Click(Nothing, Nothing)
    End Sub

    Private Sub lvResult_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvResult.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The menu is shown only when there are rows to act on.
            If lvResult.Items.Count = 0 Then
                Return
            End If
            Me.ContextMenuStrip1.Show(Me.lvResult, New Point(e.X, e.Y))
        End If
    End Sub

    ''' <summary>
    ''' Builds CSV from the visible columns only, where width is not zero, with a header line
    ''' followed by one line per item.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim cHdr As ColumnHeader
        Dim buffer As String
        Dim lvItem As ListViewItem
        buffer = ""

        Dim i As Integer
        For Each cHdr In lvResult.Columns
            If cHdr.Width <> 0 Then
                If buffer <> "" Then
                    buffer = buffer + ","
                End If
                buffer = buffer + cHdr.Text
            End If
        Next

        buffer = buffer + Environment.NewLine

        For Each lvItem In lvResult.Items
            For i = 0 To lvItem.SubItems.Count - 1
                If lvResult.Columns(i).Width <> 0 Then
                    ' The comma goes before every visible column except index 0, which assumes the
                    ' name column is always visible.
                    If i <> 0 Then
                        buffer = buffer + ","
                    End If
                    buffer = buffer + lvItem.SubItems(i).Text
                End If
            Next
            buffer = buffer + Environment.NewLine
        Next

        If buffer <> "" Then
            ' The text is placed on the clipboard as UTF-8 bytes in the CSV format. Passing True
            ' keeps the data on the clipboard after the application exits.
            Dim ba As Byte() = System.Text.Encoding.UTF8.GetBytes(buffer)
            Dim mem As New System.IO.MemoryStream(ba)
            Dim obj As New DataObject()
            obj.SetData(DataFormats.CommaSeparatedValue, mem)
            Clipboard.SetDataObject(obj, True)
        End If
    End Sub

    Private Sub frmExplorerOutput_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+C runs the same copy as the context menu, but only when the list has items.
        If e.KeyCode = Keys.C And e.Control = True Then
            If lvResult.Items.Count > 0 Then
                Call mnuCopy_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes four header lines: data directory, formula name, periodicity as its number, and
    ''' window title. One tab-separated line per result follows.
    ''' </summary>
    Private Sub cmdSaveResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveResult.Click
        Dim sbuffer As System.IO.StreamWriter
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            sbuffer = New System.IO.StreamWriter(SaveFileDialog1.FileName)
            Dim reader As OleDbDataReader
            Dim iItem As ListViewItem
            Dim sLine As String

            sbuffer.WriteLine(General.CustomerSpecificDataDir())
            sbuffer.WriteLine(msFormulaName)
            sbuffer.WriteLine(Val(Periodicity).ToString)
            sbuffer.WriteLine(Me.Text)
            ' Rows are read again from the database instead of from the list, so raw values and
            ' hidden columns are all saved, unformatted.
            Dim strSelect As String = "SELECT * FROM ScannerResult " + _
                                            "WHERE ScannerFormulaName = " + DataLibrary.EncloseStrInQuotes(msFormulaName) + _
                                            " ORDER BY SecurityName"
            reader = OleDBLibrary.GetDataReader(strSelect, gsConStr, _
                               Nothing, 0)
            Dim buf As String

            Do While reader.Read = True
                sLine = msFormulaName
                sLine += Chr(9) + DataLibrary.GetColumnValue(reader, "SecuritySymbol")
                sLine += Chr(9) + DataLibrary.GetColumnValue(reader, "SecurityName")
                sLine += Chr(9) + DataLibrary.GetColumnValue(reader, "SecurityFileName")
                'there should be no result down every 10 mins, just make up the record length
                sLine += Chr(9)
                sLine += Chr(9) + DataLibrary.GetColumnValue(reader, "Close")
                sLine += Chr(9) + DataLibrary.GetColumnValue(reader, "Volume")
                sLine += Chr(9) + DataLibrary.GetColumnValue(reader, "CloseCompare")
                sLine += Chr(9) + DataLibrary.GetColumnValue(reader, "VolumeCompare")
                sbuffer.WriteLine(sLine)
            Loop
            reader.Close()

            sbuffer.Close()
            MsgBox("Scanner Result saved to file: " + SaveFileDialog1.FileName, MsgBoxStyle.OkOnly, General.LicensedTo)
        End If
    End Sub

    Private Sub mnuAddToFavoutireToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddToFavoutireToolStripMenuItem.Click
        If lvResult.Items.Count > 0 Then
            Dim lvItem As ListViewItem
            ' Each selected item gets its own subfolder dialog, labelled with the stock name. The
            ' item is added only when that dialog returns OK, and every dialog is disposed.
            For Each lvItem In lvResult.SelectedItems
                Dim msName As String = lvItem.Text
                Dim msSymbol As String = lvItem.SubItems.Item(1).Text
                Dim msFilename As String = lvItem.Tag
                Dim frm As New frmFavSubFolders
                frm.lblStock.Text = msName
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    General.AddToFavourite(msName, msSymbol, msFilename, frm.msSubFolder)
                End If
                frm.Dispose()
            Next
        End If
    End Sub

End Class
