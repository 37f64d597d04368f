' Lists stocks whose trading volume on the latest day rose against the day before, with both
' closes, both volumes and a signed percent change. Execute and the Execute button clear the list
' and fill it by one of two paths, chosen by rb1. Method1 reads daily bars per symbol from a data
' manager. Method2 aggregates RTDATA ticks for the last earlier tick date and for today, then
' matches today's totals to existing rows by symbol. Afterwards, rows with a negative change are
' removed and the rest stay sorted on the change column, descending.
Imports BELRATO
Imports BELRATO.DataLibrary
Imports BELRATO.OleDBLibrary

Public Class VolumeBreakout

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' The form is disposed before the global reference is cleared, so the next open of this
        ' screen creates a new form.
        Me.Dispose()
        gfrmMain.mfrmStockAction = Nothing
    End Sub

    Public Sub Execute()
        ' Passes Nothing for sender and e because the handler reads neither, so outside code can
        ' trigger a refresh.
        Call cmdExecute_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecute.Click
        lblExecTime.Text = "Last Tick: " & Format(Now, "HH:mm:ss")
        lvVolBreak.BeginUpdate()
        lvVolBreak.Items.Clear()
        If rb1.Checked Then
            Method1()
        Else
            Method2()
        End If
        Dim li As ListViewItem
        ' Rows are gathered first and removed afterwards, because removing items while iterating
        ' Items in For Each would break the enumeration; Collection is 1-based, hence the loop
        ' from 1.
        Dim coll As New Collection
        For Each li In lvVolBreak.Items
            ' Column 5 holds texts such as "-25.00", which Val turns into -25 and removes; an
            ' empty column 5 gives 0 and the row stays.
            If Val(li.SubItems(5).Text) < 0 Then coll.Add(li)
        Next
        For idx As Integer = 1 To coll.Count
            lvVolBreak.Items.Remove(coll(idx))
        Next
        lvVolBreak.EndUpdate()
    End Sub

    Private Sub Method2()
        ' Tick dates are yyyyMMdd strings, so ordering them as text matches date order, and TOP 1
        ' DESC picks the latest date before today.
        Dim strDailySql As String = "SELECT TOP 1 TickDate FROM RTDATA WHERE tickdate < " & EncloseStrInQuotes(Format(Now, "yyyyMMdd"))
        strDailySql = strDailySql & " ORDER BY TickDate DESC"
        Dim drDaily As OleDbDataReader
        drDaily = GetDataReader(strDailySql, gsIDConStr)
        Dim strYesterDate As String
        ' With no earlier date in RTDATA, the list stays empty.
        If drDaily.Read Then
            strYesterDate = GetColumnValue(drDaily, "TickDate")
        Else
            drDaily.Close()
            Exit Sub
        End If
        drDaily.Close()
        strDailySql = "SELECT TickDate, Stock, "
        strDailySql = strDailySql & "Last(CLOSERATE) AS ClosingPrice, "
        strDailySql = strDailySql & "Sum(RTDATA.StockVolume) AS VolumeSum"
        strDailySql = strDailySql & " FROM RTDATA GROUP BY RTDATA.TickDate, RTDATA.Stock "
        strDailySql = strDailySql & "HAVING tickdate = " & EncloseStrInQuotes(strYesterDate)
        drDaily = GetDataReader(strDailySql, gsIDConStr)
        Dim lvAdd As ListViewItem
        While drDaily.Read
            ' Skipping zero-volume stocks keeps the divisor in the percent calculation below
            ' non-zero.
            If Val(GetColumnValue(drDaily, "VolumeSum")) > 0 Then
                lvAdd = lvVolBreak.Items.Add(GetColumnValue(drDaily, "Stock"))
                lvAdd.SubItems.Add(Format(Val(GetColumnValue(drDaily, "ClosingPrice")), "0.00"))
                ' Today's close and today's volume start as 0.00 placeholders that the second
                ' query overwrites.
                lvAdd.SubItems.Add(Format(0, "0.00"))
                lvAdd.SubItems.Add(Format(Val(GetColumnValue(drDaily, "VolumeSum")), "0.00"))
                lvAdd.SubItems.Add(Format(0, "0.00"))
                lvAdd.SubItems.Add("")
            End If
        End While
        drDaily.Close()
        strDailySql = "SELECT TickDate, Stock, "
        strDailySql = strDailySql & "Last(CLOSERATE) AS ClosingPrice, "
        strDailySql = strDailySql & "Sum(RTDATA.StockVolume) AS VolumeSum"
        strDailySql = strDailySql & " FROM RTDATA GROUP BY RTDATA.TickDate, RTDATA.Stock "
        strDailySql = strDailySql & "HAVING tickdate = " & EncloseStrInQuotes(Format(Now, "yyyyMMdd"))
        drDaily = GetDataReader(strDailySql, gsIDConStr)
        Dim lvItem As ListViewItem
        While drDaily.Read
            ' Stocks traded today but absent yesterday find no row and are ignored; yesterday's
            ' stocks with no trade today keep an empty change column.
            lvItem = GetMatchingItem(GetColumnValue(drDaily, "Stock"))
            If lvItem IsNot Nothing Then
                lvItem.SubItems(2).Text = Format(Val(GetColumnValue(drDaily, "ClosingPrice")), "0.00")
                lvItem.SubItems(4).Text = Format(Val(GetColumnValue(drDaily, "VolumeSum")), "0.00")
                ' Example: yesterday 200, today 300 gives 100 - 150 = -50, and because 200 is not
                ' greater than 300 the text becomes "+50.00"; yesterday 400, today 300 gives 25,
                ' shown as "-25.00".
                Dim dChange As Double = 100 - 100 * Val(lvItem.SubItems(4).Text) / Val(lvItem.SubItems(3).Text)
                If Val(lvItem.SubItems(3).Text) > Val(lvItem.SubItems(4).Text) Then
                    lvItem.SubItems(5).Text = "-" & Format(Math.Abs(dChange), "0.00")
                Else
                    lvItem.SubItems(5).Text = "+" & Format(Math.Abs(dChange), "0.00")
                End If
            End If
        End While
        drDaily.Close()
        Me.lvVolBreak.Sorting = SortOrder.Descending
        ' The sorter is detached right after sorting, so items added on the next run are not
        ' re-sorted as they are inserted.
        Me.lvVolBreak.ListViewItemSorter = New ListViewItemComparer(5, Me.lvVolBreak.Sorting)
        Me.lvVolBreak.Sort()
        Me.lvVolBreak.ListViewItemSorter = Nothing
    End Sub

    ''' <summary>
    ''' FindItemWithText matches by prefix, so searching "AB" may first hit "ABC"; the loop keeps
    ''' searching from the next index until the text is equal, and returns Nothing once it reaches
    ''' the end of the list.
    ''' </summary>
    Private Function GetMatchingItem(ByVal sStr As String) As ListViewItem
        Dim lvNew As ListViewItem = Nothing
        If lvVolBreak.Items.Count = 0 Then Return Nothing
        While True
            If lvNew Is Nothing Then
                lvNew = lvVolBreak.FindItemWithText(sStr, False, 0)
            Else
                If lvNew.Index + 1 >= lvVolBreak.Items.Count Then Return Nothing
                lvNew = lvVolBreak.FindItemWithText(sStr, False, lvNew.Index + 1)
            End If
            If lvNew Is Nothing Then Return Nothing
            If lvNew.Text = sStr Then Return lvNew
        End While
    End Function

    Private Sub Method1()
        Dim objDBDataMgr As New DBDataManager
        Dim DrStockScrip As DataRow
        Dim ctrlDbl As Double
        Dim strName As String
        Dim li1 As ListViewItem
        Dim dtStocks As DataTable
        dtStocks = objDBDataMgr.GetTable("")
        For Each DrStockScrip In dtStocks.Rows
            Try
                strName = General.RemoveUnPrintableChars(GetColumnValue(DrStockScrip, "Symbol"))
                Dim objDataProvider As Easychart.Finance.DataProvider.IDataProvider = objDBDataMgr(strName)
                ' A daily cycle with repeat 1 makes the last two entries the last two days,
                ' Count-2 being the previous day and Count-1 the latest.
                objDataProvider.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.DAY
                objDataProvider.DataCycle.Repeat = 1
                ' A symbol with fewer than two bars makes the index invalid; the exception is
                ' caught below and the symbol is skipped.
                Dim iVolume1 As Double = objDataProvider("VOLUME")(objDataProvider.Count - 2)
                Dim iVolume0 As Double = objDataProvider("VOLUME")(objDataProvider.Count - 1)
                ' Requiring both volumes to be non-zero keeps the division in the change
                ' calculation from dividing by zero.
                If (iVolume0 <> 0) And (iVolume1 <> 0) Then
                    li1 = lvVolBreak.Items.Add(strName)
                    li1.SubItems.Add(Format(objDataProvider("CLOSE")(objDataProvider.Count - 2), "0.00"))
                    li1.SubItems.Add(Format(objDataProvider("CLOSE")(objDataProvider.Count - 1), "0.00"))
                    li1.SubItems.Add(Format(objDataProvider("VOLUME")(objDataProvider.Count - 2), "0.00"))
                    li1.SubItems.Add(Format(objDataProvider("VOLUME")(objDataProvider.Count - 1), "0.00"))
                    ctrlDbl = 100 - (100 * objDataProvider("VOLUME")(objDataProvider.Count - 1) / objDataProvider("VOLUME")(objDataProvider.Count - 2))
                    If objDataProvider("VOLUME")(objDataProvider.Count - 2) > objDataProvider("VOLUME")(objDataProvider.Count - 1) Then
                        ' Red marks falling volume and green marks rising or equal volume; the red
                        ' rows are removed again by the negative-change filter.
                        li1.ForeColor = Drawing.Color.Red
                        li1.SubItems.Add("-" & Format(Math.Abs(ctrlDbl), "0.00"))
                    Else
                        li1.ForeColor = Drawing.Color.Green
                        li1.SubItems.Add("+" & Format(Math.Abs(ctrlDbl), "0.00"))
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        dtStocks.Dispose()

        Me.lvVolBreak.Sorting = SortOrder.Descending
        Me.lvVolBreak.ListViewItemSorter = New ListViewItemComparer(5, Me.lvVolBreak.Sorting)
        Me.lvVolBreak.Sort()
        Me.lvVolBreak.ListViewItemSorter = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim lvItem As ListViewItem
        For Each lvItem In lvVolBreak.Items
            If lvItem.Selected Then
                ' Opens a daily chart for every selected row, so a multi-selection opens several
                ' charts.
                General.OpenChart("", lvItem.Text, True, True, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.DDay, True)
            End If
        Next
    End Sub

    Private Sub cmdCopy2Clip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy2Clip.Click
        General.CopyListToClipboard(lvVolBreak)
    End Sub

    Private Sub lvVolBreak_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvVolBreak.DoubleClick
        Button1_Click(Nothing, Nothing)
    End Sub

    Private Sub VolumeBreakout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the Execute button is hidden; Execute can still be called from outside the form.
        If gbAdminMode = False Then
            cmdExecute.Visible = False
        End If
    End Sub
End Class
