' Lists the stocks of a chosen group with pivot levels from each stock's latest daily bar, lets
' the user edit per-stock remarks, and writes the rows to two databases. Choosing a group runs
' GroupChanged, which fills one list row per stock and sets each row's Tag to "1" for complete
' data or "0" for failed data. Save and Upload then insert only the rows tagged "1". Save replaces
' the group's rows for the entered date in the local OleDb store, which GetPPRemarks later reads.
' Upload replaces every row of the group on the second connection.
Imports BELRATO
Imports Easychart.Finance
Imports Easychart.Finance.Objects

Public Class frmPivotPoint
    Private Sub PivotPoint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim oGroups As Object
        Dim sGroup As String

        ' Defaults the date to today in the same dd.MM.yyyy form that is later stored in CMPDate
        ' and used by Save's delete filter.
        txtFirstDate.Text = Format(Now, "dd.MM.yyyy")
        ' The helper fills oGroups through its argument and may leave it Nothing, which is why the
        ' next line checks it. Blank group names are not added to the combo.
        Call General.FillStockGroups(oGroups)
        If Not oGroups Is Nothing Then
            For Each sGroup In oGroups
                If sGroup.Trim.Length > 0 Then
                    cboGroups.Items.Add(sGroup)
                End If
            Next
        End If
    End Sub

    Private Sub cboGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGroups.SelectedIndexChanged
        Call GroupChanged()
    End Sub
    ''' <summary>
    ''' Returns the remark from the row with the highest SerID for this group and stock, or "" when
    ''' there is none. GroupChanged calls it for every row, so recalculating a group brings back the
    ''' remarks saved earlier.
    ''' </summary>
    Private Function GetPPRemarks(ByVal sCode As String) As String
        Dim oReader As OleDbDataReader, sSQL As String
        Dim sRet As String


        sSQL = "SELECT Remarks FROM PivotPoints WHERE GroupName = " & DataLibrary.EncloseStrInQuotes(cboGroups.Text)
        sSQL = sSQL & " AND StockCode = " & DataLibrary.EncloseStrInQuotes(sCode) & " ORDER BY SerID DESC"

        oReader = OleDBLibrary.GetDataReader(sSQL, Main.gsPPConstr, Nothing, 0)
        If oReader.Read Then
            sRet = DataLibrary.GetColumnValue(oReader, "Remarks")
        Else
            sRet = ""
        End If
        oReader.Close()

        Return sRet
    End Function
    ''' <summary>
    ''' Rebuilds the list for the selected group. Columns are filled in a fixed order that Save and
    ''' Upload read back by index: 0 symbol, 1 name, 2 path, 3 close, 4 S2, 5 S1, 6 pivot, 7 R1, 8
    ''' R2, 9 bar date, then the remark.
    ''' </summary>
    Private Sub GroupChanged()
        Dim dt As DataTable
        Dim dr As DataRow
        Dim lstItem As ListViewItem
        Dim oDM As Easychart.Finance.DataProvider.DataManagerBase
        Dim oDP As DataProvider.IDataProvider

        dt = Metastock.GetStocksInGroup(cboGroups.Text)
        lvGroupItems.Items.Clear()
        For Each dr In dt.Rows
            lstItem = lvGroupItems.Items.Add(DataLibrary.GetColumnValue(dr, "Symbol"))
            lstItem.Tag = "1"
            lstItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "Name"))
            lstItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "Path"))
            ' A separate data manager is opened for each stock, at the main path joined with that
            ' row's path.
            oDM = New DataProvider.MSDataManager(Main.gsMainPath & DataLibrary.GetColumnValue(dr, "Path"))
            Try
                oDP = oDM(DataLibrary.GetColumnValue(dr, "Symbol"))
                If Not oDP Is Nothing Then
                    If oDP.Count <> 0 Then
                        ' The last bar (Count - 1) is the latest day, and every level below comes
                        ' from it.
                        Dim closePrice As Double = oDP("CLOSE")(oDP.Count - 1)
                        Dim highPrice As Double = oDP("HIGH")(oDP.Count - 1)
                        Dim lowPrice As Double = oDP("LOW")(oDP.Count - 1)
                        ' For example, with high 110, low 90 and close 100, the pivot is 100. S2 =
                        ' 100 - 20 = 80, S1 = 2*100 - 110 = 90, R1 = 2*100 - 90 = 110, and R2 =
                        ' 100 + 20 = 120.
                        Dim pivotPoint As Double = (highPrice + lowPrice + closePrice) / 3

                        lstItem.SubItems.Add(Format(closePrice, "0.00"))
                        lstItem.SubItems.Add(Format(pivotPoint - (highPrice - lowPrice), "0.00"))
                        lstItem.SubItems.Add(Format(2 * pivotPoint - highPrice, "0.00"))
                        lstItem.SubItems.Add(Format(pivotPoint, "0.00"))
                        lstItem.SubItems.Add(Format(2 * pivotPoint - lowPrice, "0.00"))
                        lstItem.SubItems.Add(Format(pivotPoint + (highPrice - lowPrice), "0.00"))
                        ' The DATE series holds OLE Automation date numbers, so it is converted
                        ' before formatting.
                        lstItem.SubItems.Add(Format(Date.FromOADate(oDP("DATE")(oDP.Count - 1)), "dd.MM.yyyy"))
                        lstItem.SubItems.Add(GetPPRemarks(lstItem.Text))

                        ' done keeps the open-versus-close colouring from overriding a gap colour
                        ' already set on the row.
                        Dim done As Boolean = False
                        '1) Market gap down 3% from last day's close
                        'IF TODAY'S OPEN < LAST DAY'S CLOSE
                        If oDP.Count < 2 Then
                            ' A single bar has no previous close, so there is no gap to test.
                        ElseIf oDP("OPEN")(oDP.Count - 1) < oDP("CLOSE")(oDP.Count - 2) Then

                            'AND TODAY'S OPEN <= CLOSE - (+3%)(LAST DAY'S CLOSE)
                            Dim openPlus3percentOfPreviousClose As Double = oDP("CLOSE")(oDP.Count - 2) + (-0.03 * oDP("CLOSE")(oDP.Count - 2))
                            ' For a previous close of 100, the threshold is 97, so an open of 96
                            ' turns the row red. An open that equals the previous close falls
                            ' through to the gap-up branch.
                            If oDP("OPEN")(oDP.Count - 1) <= openPlus3percentOfPreviousClose Then
                                lstItem.BackColor = Color.Red
                                done = True
                            End If

                            '2) Market gap up 3% from last day's close
                            'IF TODAY'S OPEN >= LAST DAY'S CLOSE
                        Else
                            'AND TODAY'S OPEN >= CLOSE + (+3%)(LAST DAY'S CLOSE)
                            Dim openPlus3percentOfPreviousClose As Double = oDP("CLOSE")(oDP.Count - 2) + (0.03 * oDP("CLOSE")(oDP.Count - 2))
                            ' For a previous close of 100, an open of 103 or more turns the row
                            ' green.
                            If oDP("OPEN")(oDP.Count - 1) >= openPlus3percentOfPreviousClose Then
                                lstItem.BackColor = Color.Green
                                done = True
                            End If
                        End If

                        ' This check runs only when no gap colour was set. It compares the latest
                        ' bar's close with that same bar's open.
                        If Not done Then
                            '3) Day close diverged 3% from Open
                            'IF CLOSE > OPEN
                            If oDP("OPEN")(oDP.Count - 1) < closePrice Then
                                'AND CLOSE >= OPEN + (+3%)(OPEN)
                                Dim openPlus3percentOfOpen As Double = oDP("OPEN")(oDP.Count - 1) + (0.03 * oDP("OPEN")(oDP.Count - 1))
                                ' For an open of 50, a close of 51.5 or more marks the row pink.
                                If closePrice >= openPlus3percentOfOpen Then
                                    lstItem.BackColor = Color.Pink
                                End If

                                '4) Day close diverged 3% from Open
                                'IF CLOSE <= OPEN
                            Else
                                'AND CLOSE <= OPEN + (-3%)(OPEN)
                                Dim openPlus3percentOfOpen As Double = oDP("OPEN")(oDP.Count - 1) - (0.03 * oDP("OPEN")(oDP.Count - 1))
                                ' Here close is at most the open. For an open of 50, a close of
                                ' 48.5 or less also marks the row pink.
                                If closePrice <= openPlus3percentOfOpen Then
                                    lstItem.BackColor = Color.Pink
                                    done = True
                                End If
                            End If
                        End If
                    Else
                        ' Rows tagged "0" are skipped by Save and Upload. The "Error" texts would
                        ' not parse as prices in SqlPrice.
                        lstItem.Tag = "0"
                        lstItem.SubItems.Add("Error")
                        lstItem.SubItems.Add("Error")
                        lstItem.SubItems.Add("Error")
                        lstItem.SubItems.Add("Error")
                        lstItem.SubItems.Add("Error")
                        lstItem.SubItems.Add("Error")
                        lstItem.SubItems.Add("Error")
                        ' The final empty text fills the remark column, so the remark buttons can
                        ' still index into it.
                        lstItem.SubItems.Add("")
                    End If
                Else
                    lstItem.Tag = "0"
                    lstItem.SubItems.Add("Error")
                    lstItem.SubItems.Add("Error")
                    lstItem.SubItems.Add("Error")
                    lstItem.SubItems.Add("Error")
                    lstItem.SubItems.Add("Error")
                    lstItem.SubItems.Add("Error")
                    lstItem.SubItems.Add("Error")
                    lstItem.SubItems.Add("")
                End If

                oDP = Nothing
            Catch ex As Exception
                Debug.Print("A")
                ' A row that failed before its remark column was added is tagged "0" so that it is
                ' not saved. A row that failed after that point keeps its tag.
                If lstItem.SubItems.Count <= colRemarks.Index Then lstItem.Tag = "0"
            End Try
        Next
        ' The message appears once the whole group has been processed, whether or not any rows
        ' failed.
        MsgBox("Processed")
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdUpload_Click(sender As Object, e As EventArgs) Handles cmdUpload.Click
        Dim lstItem As ListViewItem
        Dim sFields As String, sValues As String, sSQL As String
        Dim bFailed As Boolean

        Cursor.Current = Cursors.WaitCursor

        If txtFirstDate.Text = "" Then
            MsgBox("Enter date!")
            Exit Sub
        End If

        Try
            ' The delete covers every row of the group, for any date. If it fails, the method
            ' returns before inserting anything.
            sSQL = "DELETE FROM PivotPoints WHERE GroupName = " & DataLibrary.EncloseStrInQuotes(cboGroups.Text)
            SQLDbLibrary.FireSQL(sSQL, Nothing, Main.gsPTNewServercon, -1, -1)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Try
            ' A failed insert only sets bFailed, and the loop goes on with the next row. An error
            ' outside the inserts ends the loop.
            For Each lstItem In lvGroupItems.Items
                If lstItem.Tag = "1" Then
                    lblStatus.Text = "Uploading: " & lstItem.Text
                    lblStatus.Refresh()
                    sFields = ""
                    sValues = ""
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "GroupName", DataLibrary.EncloseStrInQuotes(cboGroups.Text))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "StockCode", DataLibrary.EncloseStrInQuotes(lstItem.Text))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "StockName", DataLibrary.EncloseStrInQuotes(lstItem.SubItems.Item(1).Text))
                    ' Price columns go in unquoted, as the list's "0.00" text in the invariant form.
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "ClosingPrice", SqlPrice(lstItem, 3))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "S2", SqlPrice(lstItem, 4))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "S1", SqlPrice(lstItem, 5))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "PivotPoint", SqlPrice(lstItem, 6))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "R1", SqlPrice(lstItem, 7))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "R2", SqlPrice(lstItem, 8))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "CMPDate", DataLibrary.EncloseStrInQuotes(txtFirstDate.Text))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "Remarks", DataLibrary.EncloseStrInQuotes(lstItem.SubItems.Item(colRemarks.Index).Text))
                    sSQL = "INSERT INTO PivotPoints" & sFields & " VALUES " & sValues
                    Try
                        SQLDbLibrary.FireSQL(sSQL, Nothing, Main.gsPTNewServercon, -1, -1)
                    Catch ex As Exception
                        bFailed = True
                    End Try
                End If
            Next
        Catch ex As Exception
            bFailed = True
        End Try
        lblStatus.Text = ""
        Try
            ' This affects every row in the table, not only this group's rows, and runs even when
            ' some inserts failed.
            SQLDbLibrary.FireSQL("UPDATE PivotPoints set Remarks = ' ' WHERE Remarks IS NULL", Nothing, Main.gsPTNewServercon, -1, -1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Cursor.Current = Cursors.Default
        If bFailed Then
            MsgBox("Some items were not uploaded!")
        Else
            MsgBox("Uploaded!")
        End If
    End Sub


    ''' <summary>
    ''' The price column's "0.00" text, written in the current culture, in the invariant form that SQL takes.
    ''' </summary>
    Private Shared Function SqlPrice(ByVal lstItem As ListViewItem, ByVal nColumn As Integer) As String
        ' The text was formatted in the current culture, so it is parsed with that culture. It is
        ' then rewritten with a dot decimal, giving for example "12.50" instead of "12,50".
        Return Double.Parse(lstItem.SubItems.Item(nColumn).Text).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim lstItem As ListViewItem
        Dim sFields As String, sValues As String, sSQL As String
        Dim bFailed As Boolean

        Cursor.Current = Cursors.WaitCursor

        If txtFirstDate.Text = "" Then
            MsgBox("Enter date!")
            Exit Sub
        End If
        Try
            ' Only this group's rows for the entered date are replaced, so rows for other dates
            ' stay in the local store for GetPPRemarks.
            sSQL = "DELETE FROM PivotPoints WHERE GroupName = " & DataLibrary.EncloseStrInQuotes(cboGroups.Text) &
            " AND CMPDate = " & DataLibrary.EncloseStrInQuotes(txtFirstDate.Text)
            OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsPPConstr, -1, -1)

            For Each lstItem In lvGroupItems.Items
                If lstItem.Tag = "1" Then
                    lblStatus.Text = "Saving: " & lstItem.Text
                    lblStatus.Refresh()
                    sFields = ""
                    sValues = ""
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "GroupName", DataLibrary.EncloseStrInQuotes(cboGroups.Text))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "StockCode", DataLibrary.EncloseStrInQuotes(lstItem.Text))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "StockName", DataLibrary.EncloseStrInQuotes(lstItem.SubItems.Item(1).Text))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "ClosingPrice", SqlPrice(lstItem, 3))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "S2", SqlPrice(lstItem, 4))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "S1", SqlPrice(lstItem, 5))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "PivotPoint", SqlPrice(lstItem, 6))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "R1", SqlPrice(lstItem, 7))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "R2", SqlPrice(lstItem, 8))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "CMPDate", DataLibrary.EncloseStrInQuotes(txtFirstDate.Text))
                    DataLibrary.BuildSQLForInsert(sFields, sValues, "Remarks", DataLibrary.EncloseStrInQuotes(lstItem.SubItems.Item(colRemarks.Index).Text))
                    sSQL = "INSERT INTO PivotPoints" & sFields & " VALUES " & sValues
                    ' The result of FireSQL only triggers a debug print. Failures are caught only
                    ' when the call throws.
                    If OleDBLibrary.FireSQL(sSQL, Nothing, Main.gsPPConstr, -1, -1) Then
                        Debug.Print("A")
                    End If
                End If
            Next
        Catch ex As Exception
            bFailed = True
            MsgBox(ex.Message)
        End Try
        lblStatus.Text = ""
        Cursor.Current = Cursors.Default
        If Not bFailed Then MsgBox("Saved!")
    End Sub

    Private Sub cmdAddRemark_Click(sender As Object, e As EventArgs) Handles cmdAddRemark.Click
        Dim lstItem As ListViewItem
        Dim sNewText As String

        lstItem = BELRATO.ListViewLibrary.GetListViewSelectedItem(lvGroupItems)
        If lstItem Is Nothing Then
            MsgBox("Select a item to set remark")
        Else
            ' The input box is prefilled with the current remark. The edit changes only the list
            ' until Save or Upload writes it.
            sNewText = Easychart.Finance.Win.InputBox.ShowInputBox("Remark", lstItem.SubItems.Item(colRemarks.Index).Text)
            lstItem.SubItems.Item(colRemarks.Index).Text = sNewText
        End If
    End Sub

    Private Sub cmdClearRemark_Click(sender As Object, e As EventArgs) Handles cmdClearRemark.Click
        Dim lstItem As ListViewItem

        lstItem = BELRATO.ListViewLibrary.GetListViewSelectedItem(lvGroupItems)
        If lstItem Is Nothing Then
            MsgBox("Select a item to clear remark")
        Else
            ' Clearing leaves an empty remark, which is then saved as an empty quoted string.
            lstItem.SubItems.Item(colRemarks.Index).Text = ""
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim lstItem As ListViewItem

        lstItem = BELRATO.ListViewLibrary.GetListViewSelectedItem(lvGroupItems)
        If lstItem Is Nothing Then
            MsgBox("Select a item to open stock")
        Else
            ' The chart is opened from the row's path column joined with the main path, in the
            ' daily timeframe.
            Call General.OpenChartModal(Main.gsMainPath & lstItem.SubItems.Item(2).Text, lstItem.Text, True, False, False, False, DataProvider.MetaStockTimeFrame.Daily, False)
        End If
    End Sub
End Class
