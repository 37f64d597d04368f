' Lets the user build named stock groups from stocks listed by exchange. Group names come from
' General.FillStockGroups and exchanges from the QuickSearch table. Choosing an exchange fills
' lvExchangeStocks, and choosing a group loads its members into lvGroupItems through
' Metastock.GetStocksInGroup. Moving stocks between the two lists changes only the screen.
' GroupMaster is written as soon as a group is added or deleted, while GroupDetail for an existing
' group is rewritten only by Save, and Button1 writes the same statements to a text file instead
' of running them.
Imports BELRATO
Imports System.IO
Imports System.Data.OleDb
Public Class frmDefineGroups

    Public Sub Initialise()

        ' Left unassigned before the call; if it is still Nothing afterwards, no groups are
        ' listed.
        Dim ocolGroups As Object
        '
        General.FillStockGroups(ocolGroups)
        If ocolGroups IsNot Nothing Then
            For Each sGroup As String In ocolGroups
                ' Blank or whitespace-only names are skipped, so they never show as choices.
                If sGroup.Trim.Length > 0 Then
                    cboGroups.Items.Add(sGroup)
                End If
            Next
        End If
        '
        Dim con As OleDbConnection

        ' A return of 0 from OpenConnection is taken as success; the query itself is given
        ' gsConStr, not con.
        If OpenConnection(con, gsConStr) = 0 Then
            Dim dt2 As DataTable

            dt2 = BELRATO.OleDBLibrary.GetDataTable("SELECT DISTINCT Exchange FROM QuickSearch ORDER BY Exchange", "QS", gsConStr, Nothing, 0)
            '
            cboExchange.DataSource = dt2
            cboExchange.DisplayMember = "Exchange"
            cboExchange.ValueMember = "Exchange"
            '
            con.Close()
        End If
        ' Runs whether or not the connection opened.
        con = Nothing
        '
        cboExchange.SelectedIndex = -1
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        '
        Dim sInput, sSQL As String
        '
        sInput = InputBox("Enter stock group name:", "Group Name")
        '
        If sInput = "" Then
            ' InputBox returns an empty string both on Cancel and on empty input, so both leave
            ' without a change.
            Exit Sub
        End If
        '
        If cboGroups.FindStringExact(sInput) = -1 Then
            ' FindStringExact ignores case, so an existing "ABC" also blocks "abc". The second
            ' column is always written as '0', and the combo gains the name right after FireSQL
            ' without checking its result.
            sSQL = "INSERT INTO GroupMaster VALUES (" & EncloseStrInQuotes(sInput) & ",'0')"
            FireSQL(sSQL, Nothing, gsConStr, -1, -1)
            cboGroups.Items.Add(sInput)
        Else
            MsgBox("Specified group name already exist.")
        End If
        '
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        '
        If cboGroups.SelectedIndex = -1 Then
            MsgBox("Please select the group to be deleted.")
            Exit Sub
        End If
        '
        FireSQL("DELETE FROM GroupMaster WHERE GroupName = " & EncloseStrInQuotes(cboGroups.Text), Nothing, gsConStr, -1, -1)
        ' The group's GroupDetail rows go as well, so no members outlive their group.
        FireSQL("DELETE FROM GroupDetail WHERE GroupName = " & EncloseStrInQuotes(cboGroups.Text), Nothing, gsConStr, -1, -1)
        cboGroups.Items.Remove(cboGroups.SelectedItem)
        ' Cleared because the deleted group's members no longer belong to any selection.
        lvGroupItems.Items.Clear()
    End Sub

    Private Sub cboGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroups.SelectedIndexChanged
        GroupChanged()
    End Sub

    ''' <summary>
    ''' Rebuilds the member list from the database for the group text, discarding any unsaved
    ''' additions or removals. Symbol, Name and Path fill the same three columns as
    ''' lvExchangeStocks, which is why cloned exchange items fit here.
    ''' </summary>
    Private Sub GroupChanged()
        Dim dt1 As DataTable
        Dim oRow As DataRow
        Dim oItem As ListViewItem
        '
        dt1 = Metastock.GetStocksInGroup(cboGroups.Text)
        lvGroupItems.Items.Clear()
        '
        For Each oRow In dt1.Rows()
            oItem = lvGroupItems.Items.Add(GetColumnValue(oRow, "Symbol"))
            oItem.SubItems.Add(GetColumnValue(oRow, "Name"))
            oItem.SubItems.Add(GetColumnValue(oRow, "Path"))
        Next
        lblCountRight.Text = dt1.Rows.Count.ToString
    End Sub

    Private Sub cboExchange_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboExchange.SelectedIndexChanged
        '
        Dim con As OleDbConnection
        Dim dt1 As DataTable
        Dim sPath As String
        Dim oitem As ListViewItem
        Dim oRow As DataRow
        '
        Cursor.Current = Cursors.WaitCursor
        lvExchangeStocks.Items.Clear()
        '
        If OpenConnection(con, gsConStr) = 0 Then
            ' sPath first holds the query text and is reused below for each relative path.
            sPath = "SELECT * FROM QuickSearch WHERE Exchange = " & EncloseStrInQuotes(cboExchange.Text) & " ORDER BY StockName, FilePath"
            dt1 = BELRATO.OleDBLibrary.GetDataTable(sPath, "QS", gsConStr, Nothing, 0)
            '
            For Each oRow In dt1.Rows
                ' Strips the main-path prefix by length: with gsMainPath "C:\Data\" (8 chars) and
                ' FilePath "C:\Data\ASX\A\", the column shows "ASX\A\". A FilePath shorter than
                ' gsMainPath makes Substring throw.
                sPath = GetColumnValue(oRow, "FilePath").Substring(gsMainPath.Length)
                oitem = lvExchangeStocks.Items.Add(GetColumnValue(oRow, "StockCode"))
                oitem.SubItems.Add(GetColumnValue(oRow, "StockName"))
                oitem.SubItems.Add(sPath)
            Next
            '
            con.Close()
        End If
        '
        con = Nothing
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdAddStocks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddStocks.Click
        '
        Dim objItem, objItem2 As ListViewItem
        '
        If cboGroups.SelectedIndex = -1 Then
            MsgBox("Please choose a stock group.")
            Exit Sub
        End If
        '
        For Each objItem In lvExchangeStocks.SelectedItems
            ' The Count check skips the search on an empty list; the search matches whole item
            ' text only, not subitems or prefixes.
            objItem2 = If(lvGroupItems.Items.Count = 0, Nothing, lvGroupItems.FindItemWithText(objItem.Text, False, 0, False))
            If objItem2 IsNot Nothing Then
                ' FindItemWithText ignores case, so finding "abc" for "ABC" does not count as
                ' already present.
                If objItem2.Text <> objItem.Text Then
                    objItem2 = Nothing
                End If
            End If
            '
            If objItem2 Is Nothing Then
                ' A ListViewItem can belong to only one ListView, so a copy is added and the
                ' exchange list keeps its own item.
                lvGroupItems.Items.Add(objItem.Clone)
            End If
        Next
        lblCountRight.Text = lvGroupItems.Items.Count.ToString

    End Sub

    ''' <summary>
    ''' Removes the selected members from the screen only; the database changes on Save.
    ''' </summary>
    Private Sub cmdRemoveStocks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveStocks.Click
        Dim intLp As Integer
        '
        If cboGroups.SelectedIndex = -1 Then
            MsgBox("Please choose a stock group.")
            Exit Sub
        End If
        '
        If lvGroupItems.SelectedItems.Count <> 0 Then
            ' Walks backwards because each removal shrinks SelectedItems: with three selected,
            ' indexes 2, 1, 0 are removed in turn, while a forward loop would skip items.
            For intLp = lvGroupItems.SelectedItems.Count - 1 To 0 Step -1
                lvGroupItems.Items.Remove(lvGroupItems.SelectedItems.Item(intLp))
            Next
        End If
        '
        lblCountRight.Text = lvGroupItems.Items.Count.ToString


    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim sSQL As String
        Dim objItem As ListViewItem
        '
        If cboGroups.SelectedIndex = -1 Then
            MsgBox("Please choose a stock group.")
            Exit Sub
        End If
        '
        Cursor.Current = Cursors.WaitCursor

        '
        FireSQL("DELETE FROM GroupDetail WHERE GroupName = " & EncloseStrInQuotes(cboGroups.Text), Nothing, gsConStr, -1, -1)
        ' The group's detail rows are deleted first and then one row per listed item is inserted,
        ' in the order group, code, name, path; an empty list leaves the group with no members.
        For Each objItem In lvGroupItems.Items
            sSQL = "INSERT INTO GroupDetail VALUES (" & _
                    EncloseStrInQuotes(cboGroups.Text) & "," & _
                    EncloseStrInQuotes(objItem.Text) & "," & _
                    EncloseStrInQuotes(objItem.SubItems(1).Text) & "," & _
                    EncloseStrInQuotes(objItem.SubItems(2).Text) & ")"
            FireSQL(sSQL, Nothing, gsConStr, -1, -1)
        Next
        '
        Cursor.Current = Cursors.Default
        MsgBox("Saved.")
    End Sub

    Private Sub lvExchangeStocks_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvExchangeStocks.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' The handler ignores its arguments, so Nothing is safe to pass here.
            cmdAddStocks_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub lvGroupItems_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvGroupItems.KeyUp
        If e.KeyCode = Keys.Enter Then
            cmdRemoveStocks_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub lvGroupItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvGroupItems.SelectedIndexChanged

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        If MsgBox("Are you sure you wish to cancel?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Setting DialogResult closes the form when it is shown with ShowDialog; answering No
            ' keeps it open.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Writes, without running them, the statements that would recreate the chosen group: delete
    ''' master, delete detail, insert master, then one detail insert per listed item.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sSQL As String
        Dim objItem As ListViewItem
        '
        If cboGroups.SelectedIndex = -1 Then
            MsgBox("Please choose a stock group.")
            Exit Sub
        End If
        '
        Cursor.Current = Cursors.WaitCursor
        Dim sFileNum As String = InputBox("Filenum:", "Filenum", "0")
        If sFileNum = "" Then
            ' The cursor is restored here because the method ends before the normal reset.
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        ' The file is C:\group plus the typed number plus .txt; e.g. "3" gives C:\group3.txt, and
        ' an existing file is overwritten.
        Dim swr As New StreamWriter("C:\group" & sFileNum & ".txt")
        '
        sSQL = "DELETE FROM GroupMaster WHERE GroupName = " & EncloseStrInQuotes(cboGroups.Text)
        swr.WriteLine(sSQL)
        sSQL = "DELETE FROM GroupDetail WHERE GroupName = " & EncloseStrInQuotes(cboGroups.Text)
        swr.WriteLine(sSQL)
        sSQL = "INSERT INTO GroupMaster VALUES (" & EncloseStrInQuotes(cboGroups.Text) & ", '0')"
        swr.WriteLine(sSQL)
        For Each objItem In lvGroupItems.Items
            sSQL = "INSERT INTO GroupDetail VALUES (" & _
                    EncloseStrInQuotes(cboGroups.Text) & "," & _
                    EncloseStrInQuotes(objItem.Text) & "," & _
                    EncloseStrInQuotes(objItem.SubItems(1).Text) & "," & _
                    EncloseStrInQuotes(objItem.SubItems(2).Text) & ")"
            swr.WriteLine(sSQL)
        Next
        swr.Close()
        '
        Cursor.Current = Cursors.Default
        MsgBox("Exported.")
    End Sub

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Passes e on so its KeyCode is Enter, which adds the selected exchange stocks to the
            ' group; the box is then emptied for the next search.
            lvExchangeStocks_KeyUp(Nothing, e)
            e.Handled = True
            TextBox1.Text = ""
            Exit Sub
        End If
        '
        Dim objItem As ListViewItem
        '
        objItem = If(lvExchangeStocks.Items.Count = 0, Nothing, lvExchangeStocks.FindItemWithText(TextBox1.Text, True, 0))
        '
        If objItem IsNot Nothing Then
            ' The old selection is cleared first so that only the first item whose text or subitem
            ' starts with the typed text stays selected, and Enter then adds just that stock.
            lvExchangeStocks.SelectedItems.Clear()
            objItem.Selected = True
            objItem.EnsureVisible()
        End If
    End Sub
End Class
