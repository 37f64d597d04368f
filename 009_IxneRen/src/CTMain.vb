Imports BELRATO
Imports Easychart.Finance.DataProvider
Public Class CTMain

    ''' <summary>
    ''' Not read or written anywhere in this class.
    ''' </summary>
    Private mbSignal As Boolean

    ''' <summary>
    ''' Deletes only the first selected row, and only after the user confirms. It then rewrites
    ''' st.txt so the deletion survives the next FillList.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim li As ListViewItem

        li = ListViewLibrary.GetListViewSelectedItem(lvCTStocks)
        If li Is Nothing Then
            Exit Sub
        End If
        If MsgBox("Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        li.Remove()
        Save()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdd.Click
        Dim f As frmOpenSearch

        ' The search dialog is limited to commodities. The data window stays hidden while the
        ' dialog is open and is shown again however the dialog closes.
        f = New frmOpenSearch
        HideDataWindow()
        f.mbOnlyCommodities = True
        f.ShowDialog()
        If f.DialogResult = DialogResult.OK Then
            AddNewStock(f.msSelectedStockSymbol, f.msSelectedStockName, f.msSelectedStockFilename)
            ' Rerun reloads the list from st.txt. That works only because AddNewStock has already
            ' saved the new row, so the row is kept and gets its first signal straight away.
            cmdRerun_Click(Nothing, Nothing)
            Save()
        End If
        f.Dispose()
        ShowDataWindow()
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Rejects an exact duplicate by comparing each row's Tag with code#name#path. For example,
    ''' code GOLD, name Gold and path C:\D give the tag "GOLD#Gold#C:\D".
    ''' </summary>
    Private Sub AddNewStock(ByVal sCode As String, ByVal sName As String, ByVal sPath As String)
        Dim li As ListViewItem

        For Each li In lvCTStocks.Items
            If li.Tag = sCode & "#" & sName & "#" & sPath Then
                MsgBox("Commodity already added")
                Exit Sub
            End If
        Next
        li = lvCTStocks.Items.Add(sCode)
        li.SubItems.Add(sName)
        li.SubItems.Add(sPath)
        li.Tag = li.Text & "#" & li.SubItems(1).Text & "#" & li.SubItems(2).Text
        ' Five empty cells complete the eight columns that Save writes, so RunTS and Save can
        ' index every column without going out of range.
        li.SubItems.Add("")
        li.SubItems.Add("")
        li.SubItems.Add("")
        li.SubItems.Add("")
        li.SubItems.Add("")
        Save()
    End Sub

    ''' <summary>
    ''' sSignal, sClose, sDateStr and dCmpPct are filled by the explorer run. The row li is updated
    ''' in place.
    ''' </summary>
    Private Sub RunTS(ByVal sCode As String, ByVal sName As String, ByVal sPath As String, ByRef li As ListViewItem)
        Dim cExplorer As CExplorer
        Dim sSignal As String
        Dim sClose As String
        Dim sDateStr As String
        Dim dCmpPct As Double
        Dim dLastSignalPct As Double
        Dim sOldSignal As String

        cExplorer = New CExplorer
        sSignal = ""
        sClose = ""
        sDateStr = ""
        dCmpPct = 0
        dLastSignalPct = 0
        sOldSignal = li.SubItems(colSignal.Index).Text
        ' Runs the SIGNAL_1001 exploration on daily bars from the stock's data file. An empty
        ' sSignal means no signal was produced on this run.
        cExplorer.ExecuteExplorerForParticularStock("SIGNAL_1001", MetaStockTimeFrame.Daily, sPath, sCode, sSignal, sClose, sDateStr, dCmpPct)
        cExplorer = Nothing

        ' A new signal overwrites the signal, its price and its date. Without one, the earlier
        ' signal stays and only the current price and date move forward. Val("") is 0, so a
        ' missing close is shown as "0.00".
        If sSignal <> "" Then
            li.SubItems(colSignal.Index).Text = sSignal
            li.SubItems(colSignalPrice.Index).Text = Format(Val(sClose), "0.00")
            li.SubItems(colSignalGenOn.Index).Text = sDateStr
            li.SubItems(colCMPDate.Index).Text = sDateStr
            li.SubItems(colCMP.Index).Text = Format(Val(sClose), "0.00")
        Else
            li.SubItems(colCMPDate.Index).Text = sDateStr
            li.SubItems(colCMP.Index).Text = Format(Val(sClose), "0.00")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the tab-separated st.txt. Any exception is swallowed, so a missing or
    ''' unreadable file just leaves the list empty.
    ''' </summary>
    Public Sub FillList()
        Dim li As ListViewItem
        Dim sr As System.IO.StreamReader
        Dim srline As System.String
        Dim sTemp As System.String
        Dim sTokens() As String

        lvCTStocks.Items.Clear()
        Try
            sr = New System.IO.StreamReader(gsINIPath & "st.txt")
            ' Peek returns -1 at end of file, which ends the loop.
            Do While sr.Peek > 0
                srline = sr.ReadLine()
                sTemp = Trim(srline)
                If sTemp = "" Then
                    Continue Do
                End If
                sTokens = srline.Split(vbTab)
                ' Save ends every line with a tab, so eight fields split into nine tokens, the
                ' last one empty. Lines with any other count are skipped. Tokens 0 to 7 are added
                ' in column order: code, name, path, signal, signal date, signal price, current
                ' price, current date.
                If sTokens.Length = 9 Then
                    li = lvCTStocks.Items.Add(sTokens(0))
                    li.SubItems.Add(sTokens(1))
                    li.SubItems.Add(sTokens(2))
                    li.SubItems.Add(sTokens(3))
                    li.SubItems.Add(sTokens(4))
                    li.SubItems.Add(sTokens(5))
                    li.SubItems.Add(sTokens(6))
                    li.SubItems.Add(sTokens(7))
                    ' Rows are coloured here only, so a newly computed signal shows its colour
                    ' only after the list is reloaded.
                    If li.SubItems(colSignal.Index).Text = "S" Then
                        li.ForeColor = Color.Red
                    ElseIf li.SubItems(colSignal.Index).Text = "B" Then
                        li.ForeColor = Color.Green
                    Else
                        li.ForeColor = Color.Black
                    End If
                End If
            Loop
            sr.Close()
            sr.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each time the form loads, the list is refreshed and the signals are recomputed.
    ''' </summary>
    Private Sub CTMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdRerun_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Hiding rather than closing keeps the form instance and its list.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Reloads from file, recomputes every row, saves, then reloads again. The second FillList
    ''' applies the colours for the new signals.
    ''' </summary>
    Public Sub cmdRerun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim li As ListViewItem

        FillList()
        For Each li In lvCTStocks.Items
            RunTS(li.Text, li.SubItems(1).Text, li.SubItems(2).Text, li)
        Next
        Save()
        FillList()
    End Sub

    Private Sub Save()
        Dim srfw As System.IO.StreamWriter
        Dim li As ListViewItem
        Dim sTemp As String
        Dim sDataLine As String
        Dim sFile As String

        sFile = ""

        ' The file is overwritten, not appended to, so it always matches the list exactly.
        srfw = New System.IO.StreamWriter(gsINIPath & "st.txt", False)
        For Each li In lvCTStocks.Items
            sTemp = li.Text

            sDataLine = ""
            ' The column order here must match the token order that FillList expects.
            sDataLine = sDataLine & (li.SubItems(colCode.Index).Text) & vbTab
            sDataLine = sDataLine & (li.SubItems(colName.Index).Text) & vbTab
            sDataLine = sDataLine & (li.SubItems(colPath.Index).Text) & vbTab
            sDataLine = sDataLine & (li.SubItems(colSignal.Index).Text) & vbTab
            sDataLine = sDataLine & (li.SubItems(colSignalGenOn.Index).Text) & vbTab
            sDataLine = sDataLine & (li.SubItems(colSignalPrice.Index).Text) & vbTab
            sDataLine = sDataLine & (li.SubItems(colCMP.Index).Text) & vbTab
            sDataLine = sDataLine & (li.SubItems(colCMPDate.Index).Text) & vbTab
            srfw.WriteLine(sDataLine)
        Next
        srfw.Close()
        srfw.Dispose()
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim sItem As System.String
        Dim sStockFilePath As System.String

        ' Opens a chart on minute bars for each selected row, using its stored data-file path.
        For Each li As ListViewItem In lvCTStocks.SelectedItems
            sItem = li.Text
            sStockFilePath = li.SubItems(2).Text
            OpenChart(sStockFilePath, sItem, True, True, "", False, MetaStockTimeFrame.Minutes, False)
        Next

    End Sub

    Private Sub cmdUpload_Click(sender As Object, e As EventArgs) Handles cmdUpload.Click
        Dim li As ListViewItem
        Dim sSQL As System.String
        Dim sFieldList As System.String
        Dim sValueList As System.String
        Dim sPath As String

        Try
            ' Every row of CommodityTrader is cleared before the upload. If the clear fails,
            ' nothing is inserted.
            sSQL = "DELETE FROM [CommodityTrader] "
            BELRATO.SQLDbLibrary.FireSQL(sSQL, Nothing, gsPTNewServercon, -1, -1)
        Catch ex As Exception
            MsgBox("Upload failed: " & ex.Message)
            Exit Sub
        End Try

        For Each li In lvCTStocks.Items
            sPath = li.SubItems(colPath.Index).Text
            sPath = sPath.ToUpper
            ' Turns the path into one relative to gsMainPath by removing that prefix without
            ' regard to case. For example, main path C:\DATA\ and path c:\data\mcx\gold give
            ' MCX\GOLD. The stored path is left upper-cased.
            sPath = sPath.Replace(gsMainPath.ToUpper, "")
            sFieldList = ""
            sValueList = ""
            ' Each call adds one column name and its quoted value to the two lists, and the INSERT
            ' statement below is built from them.
            DataLibrary.BuildSQLForInsert(sFieldList, sValueList, "StockCode", DataLibrary.EncloseStrInQuotes(li.SubItems(colCode.Index).Text))
            DataLibrary.BuildSQLForInsert(sFieldList, sValueList, "StockName", DataLibrary.EncloseStrInQuotes(li.SubItems(colName.Index).Text))
            DataLibrary.BuildSQLForInsert(sFieldList, sValueList, "StockFilePath", DataLibrary.EncloseStrInQuotes(sPath))
            DataLibrary.BuildSQLForInsert(sFieldList, sValueList, "CurrentSignal", DataLibrary.EncloseStrInQuotes(li.SubItems(colSignal.Index).Text))
            DataLibrary.BuildSQLForInsert(sFieldList, sValueList, "SignalGeneratedOn", DataLibrary.EncloseStrInQuotes(li.SubItems(colSignalGenOn.Index).Text))
            DataLibrary.BuildSQLForInsert(sFieldList, sValueList, "PriceOnSignalDate", DataLibrary.EncloseStrInQuotes(li.SubItems(colSignalPrice.Index).Text))
            DataLibrary.BuildSQLForInsert(sFieldList, sValueList, "CurrentDate", DataLibrary.EncloseStrInQuotes(li.SubItems(colCMPDate.Index).Text))
            DataLibrary.BuildSQLForInsert(sFieldList, sValueList, "CMP", DataLibrary.EncloseStrInQuotes(li.SubItems(colCMP.Index).Text))

            sSQL = "INSERT INTO [CommodityTrader] " & sFieldList & " VALUES " & sValueList
            ' The first failed insert stops the upload. Rows already inserted stay in the table,
            ' and the rest are not sent.
            Try
                BELRATO.SQLDbLibrary.FireSQL(sSQL, Nothing, gsPTNewServercon, -1, -1)
            Catch ex As Exception
                MsgBox("Upload failed: " & ex.Message)
                Exit Sub
            End Try
        Next
        MsgBox("Uploaded")
    End Sub

End Class
