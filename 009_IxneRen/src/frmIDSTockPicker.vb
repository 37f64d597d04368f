' Builds two intraday stock screens for the day and lists them in list views. One screen reads
' each symbol's last tick up to a chosen time, sorts the results and keeps the top N. The other
' compares each symbol's latest price with the previous close and splits the symbols into gainers
' and losers by a percentage threshold. Both read symbols from the same database table and show
' progress in a status label. Column clicks toggle sort order per list, and open buttons launch
' intraday charts for the selected rows.
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports BELRATO.DateLibrary
Imports BELRATO.ListViewLibrary
Imports BELRATO.DataLibrary
Imports BELRATO

Imports Newtonsoft.Json.JsonConvert
Public Class frmIDSTockPicker

#Region " Windows Form Designer generated code "

   
#End Region

   ''' <summary>
   ''' Last sorted column for each list (stocks, gainers, losers). The value -1 matches no column,
   ''' so the first click on any header sorts ascending.
   ''' </summary>
   Private sortColumn As Integer = -1
   Private sortColumnG As Integer = -1
   Private sortColumnL As Integer = -1

   ''' <summary>
   ''' Fills lvStocks with at most txtNrItems entries, taken from the tick data read up to the time
   ''' in txtSumTime on the date in txtDate.
   ''' </summary>
   Private Sub TopVolumeQuery()
      Const CycleBase As MetaStockTimeFrame = MetaStockTimeFrame.Intraday

      Dim sStockCode, sLastDate, sLastTime As String
      Dim dLastValue, dLastVolume As Double
      Dim sStockName As String
      Dim li As ListViewItem
      Dim aStockData As CStockData
      Dim sPath As String
      Dim arSortedStocks As New ArrayList
      Dim nrItems As Integer
      Dim dummy As Double
      Dim dummy2 As Double
      Dim myDate As String
      Dim sCurrentTime As String

      sPath = GetKeyValue("IntradayPath", "")

      Cursor.Current = Cursors.WaitCursor

      lvStocks.Tag = "001"
      ' Removing the sorter before filling keeps the rows in the order the loop inserts them, not
      ' re-sorted on each add.
      lvStocks.ListViewItemSorter = Nothing

      lvStocks.Items.Clear()

      Dim dbMngr As DBDataManager
      Dim myRow As DataRow
      Dim data As DataTable

      dbMngr = New DBDataManager
      data = dbMngr.GetTable("")

      Dim minutes As String
      myDate = txtDate.Text
      Dim date1 As DateTime = ConvertDateInternalToVB(CStr(myDate), "10:00")
      Dim date2 As DateTime = ConvertDateInternalToVB(CStr(myDate), txtSumTime.Text)
      minutes = CStr(DateDiff(DateInterval.Minute, date1, date2))
      sCurrentTime = txtSumTime.Text

      For Each myRow In data.Rows
         sStockCode = RemoveUnPrintableChars(GetColumnValue(myRow, "Symbol"))
         lblStatus.Text = sStockCode
         lblStatus.Refresh()
         ' Symbols for which the call leaves dummy at -1 are left out of the ranking.
         Call GetLastTickInformation_Custom(sPath, sStockCode, myDate, sCurrentTime, dLastValue, dummy, True, dLastVolume, dummy2, False, 0, sLastTime)
         If Not dummy = -1 Then
            sLastDate = sCurrentTime
            aStockData = New CStockData(sStockCode, sLastTime, dummy, sPath)
            arSortedStocks.Add(aStockData)
         End If
      Next

      ' Sort relies on CStockData's own comparison. Reverse turns that order descending, so the
      ' first items added are the highest.
      arSortedStocks.Sort()
      arSortedStocks.Reverse()

      ' nrItems counts one ahead of the rows added. With txtNrItems "10", the tenth add makes it
      ' 11 and exits, leaving 10 rows. If the text is empty or not a number, Val gives 0, so only
      ' one row is shown.
      nrItems = 1
      For Each aStockData In arSortedStocks
         li = lvStocks.Items.Add(aStockData.sStockCode)
         li.SubItems.Add(aStockData.sStockName)
         li.SubItems.Add(aStockData.dVolume.ToString)
         li.SubItems.Add(aStockData.sStockPath)

         nrItems = nrItems + 1
         If nrItems > Val(txtNrItems.Text) Then
            Exit For
         End If
      Next

      Cursor.Current = Cursors.Default
   End Sub

   ''' <summary>
   ''' For each symbol, loads the last five days of data and compares the latest value with the
   ''' second-to-last close. The symbol goes into lvGainers if the price rose and into lvLoosers
   ''' otherwise.
   ''' </summary>
   Private Sub GainLoosePreviousDay()
      Const CycleBase As MetaStockTimeFrame = MetaStockTimeFrame.Intraday

      Dim sStockCode As String
      Dim li As ListViewItem
      Dim sPath As String

      sPath = GetKeyValue("IntradayPath", "")

      Easychart.Finance.PluginManager.Load(FormulaHelper.Root + "Plugins\")

      lvGainers.Tag = "00111"
      lvGainers.ListViewItemSorter = Nothing
      lvGainers.Items.Clear()

      lvLoosers.Tag = "00111"
      lvLoosers.ListViewItemSorter = Nothing
      lvLoosers.Items.Clear()

      Dim dbMngr As DBDataManager
      Dim myRow As DataRow
      Dim data As DataTable

      dbMngr = New DBDataManager
      data = dbMngr.GetTable("")

      Dim dlastVal, dRealDiff, dPreviousLast As Double
      Dim bAdd As Boolean

      bAdd = False
      ' Set once before the loop so that symbols with no recent data can be skipped cheaply.
      dbMngr.DoNotLoadFullDataIfNoDataInLast5Days = True

      For Each myRow In data.Rows
         Try
            sStockCode = RemoveUnPrintableChars(GetColumnValue(myRow, "Symbol"))
            lblStatus.Text = sStockCode
            lblStatus.Refresh()
            ' Lets the form repaint and respond while the loop over all symbols runs.
            Application.DoEvents()
            dbMngr.FromDate = Date.Now.AddDays(-5)
            dbMngr.TillDate = Date.Now
            Dim dataprovider As IDataProvider = dbMngr(sStockCode)
            If Not dataprovider Is Nothing Then
               ' The previous close is read before the cycle is changed below, so it comes from
               ' the provider's default cycle.
               dPreviousLast = dataprovider.Item("CLOSE")(dataprovider.Count - 2)
               ' A threshold of zero or less switches to 5-minute bars and uses the last close. A
               ' positive threshold uses the last bar's open instead.
               If Val(txtGLPercent.Text) <= 0 Then
                  dataprovider.DataCycle.CycleBase = DataCycleBase.MINUTE
                  dataprovider.DataCycle.Repeat = 5
                  dlastVal = dataprovider.Item("CLOSE")(dataprovider.Count - 1)
               Else
                  dlastVal = dataprovider.Item("OPEN")(dataprovider.Count - 1)
               End If

               bAdd = False
               ' Example with a threshold of 1.5: previous 50 and last 51 give 0.02, which is
               ' 2.00%, so the symbol becomes a gainer. Last 49 gives -2.00%, with an absolute
               ' value of 2, so it becomes a loser. An unchanged price falls into the loser branch
               ' with 0%, and it is added only when the threshold is zero or less.
               If dlastVal > dPreviousLast Then
                  dRealDiff = (dlastVal - dPreviousLast) / dPreviousLast
                  If Val(txtGLPercent.Text) > 0 Then
                     If dRealDiff * 100 >= Val(txtGLPercent.Text) Then
                        bAdd = True
                     End If
                  Else
                     bAdd = True
                  End If
                  If bAdd Then
                     li = lvGainers.Items.Add(sStockCode)
                     li.ForeColor = Color.Green
                  End If
               Else
                  dRealDiff = (dlastVal - dPreviousLast) / dPreviousLast
                  If Val(txtGLPercent.Text) > 0 Then
                     If Math.Abs(dRealDiff * 100) >= Val(txtGLPercent.Text) Then
                        bAdd = True
                     End If
                  Else
                     bAdd = True
                  End If
                  If bAdd Then
                     li = lvLoosers.Items.Add(sStockCode)
                     li.ForeColor = Color.Red
                  End If
               End If
               ' Row layout: path, last value, previous close, percentage change, last volume.
               If bAdd Then
                  li.SubItems.Add(sPath)
                  li.SubItems.Add(Format(dlastVal, "0.00"))
                  li.SubItems.Add(Format(dPreviousLast, "0.00"))
                  li.SubItems.Add(Format(dRealDiff * 100, "0.00"))
                  li.SubItems.Add(Format(dataprovider.Item("VOLUME")(dataprovider.Count - 1), "0"))
               End If
            End If

         Catch ex As Exception

         End Try
      Next

      lblStatus.Text = ""
      lblStatus.Refresh()

   End Sub

   ''' <summary>
   ''' Runs whichever screen the radio buttons select. If neither is checked, nothing happens.
   ''' </summary>
   Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
      If rbIDTopVolume.Checked Then
         Call TopVolumeQuery()
      ElseIf rbGLPrevious.Checked Then
         Call GainLoosePreviousDay()
      End If
   End Sub

   Private Sub frmIDSTockPicker_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
      ' Clears the shared form reference once this instance is disposed.
      gfrmISP = Nothing
   End Sub

   Private Sub frmIDSTockPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' Defaults to today, formatted dd.MM.yyyy, and a cutoff time of 10:15.
      txtDate.Text = Format(Now(), "dd.MM.yyyy")
      txtSumTime.Text = "10:15"

      ' Search stays enabled only if at least one of the two intraday settings is "1".
      If Not GetKeyValue("IntradayActive", "") = "1" And Not GetKeyValue("CommodityIntradayActive", "") = "1" Then
         cmdSearch.Enabled = False
      End If
   End Sub

   Private Sub lvStocks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvStocks.SelectedIndexChanged

   End Sub

   ''' <summary>
   ''' Clicking a new column sorts ascending. Clicking the same column again flips the order.
   ''' Passing Nothing resets the sort to column 1 ascending. CInt of the SortOrder is 1 for
   ''' ascending and 2 for descending, and assigning the comparer re-sorts with it.
   ''' </summary>
   Private Sub lvStocks_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvStocks.ColumnClick
      If e Is Nothing Then
         sortColumn = 1
         lvStocks.Sorting = SortOrder.Ascending
         lvStocks.Sort()
         lvStocks.ListViewItemSorter = New ListViewItemComparer(1, CInt(lvStocks.Sorting))
         Exit Sub
      End If

      If Not e.Column = sortColumn Then
         sortColumn = e.Column
         lvStocks.Sorting = SortOrder.Ascending
      Else
         If lvStocks.Sorting = SortOrder.Ascending Then
            lvStocks.Sorting = SortOrder.Descending
         Else
            lvStocks.Sorting = SortOrder.Ascending
         End If
      End If

      lvStocks.Sort()

      lvStocks.ListViewItemSorter = New ListViewItemComparer(e.Column, CInt(lvStocks.Sorting))
   End Sub

   Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
      Dim li As ListViewItem

      li = GetListViewSelectedItem(lvStocks)

      If Not li Is Nothing Then
         ' The symbol is read from the subitem at colStockCode's index, so this depends on the
         ' column layout set up in TopVolumeQuery.
         Call OpenChart("", li.SubItems(colStockCode.Index).Text, True, False, "", False, MetaStockTimeFrame.Intraday, True)
      End If
   End Sub

   ''' <summary>
   ''' Same toggle logic as lvStocks, tracked in sortColumnG.
   ''' </summary>
   Private Sub lvGainers_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvGainers.ColumnClick
      If e Is Nothing Then
         sortColumnG = 1
         lvGainers.Sorting = SortOrder.Ascending
         lvGainers.Sort()
         lvGainers.ListViewItemSorter = New ListViewItemComparer(1, CInt(lvGainers.Sorting))
         Exit Sub
      End If

      If Not e.Column = sortColumnG Then
         sortColumnG = e.Column
         lvGainers.Sorting = SortOrder.Ascending
      Else
         If lvGainers.Sorting = SortOrder.Ascending Then
            lvGainers.Sorting = SortOrder.Descending
         Else
            lvGainers.Sorting = SortOrder.Ascending
         End If
      End If

      lvGainers.Sort()

      lvGainers.ListViewItemSorter = New ListViewItemComparer(e.Column, CInt(lvGainers.Sorting))
   End Sub

   Private Sub lvGainers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvGainers.SelectedIndexChanged

   End Sub

   ''' <summary>
   ''' Same toggle logic as lvStocks, tracked in sortColumnL.
   ''' </summary>
   Private Sub lvLoosers_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvLoosers.ColumnClick
      If e Is Nothing Then
         sortColumnL = 1
         lvLoosers.Sorting = SortOrder.Ascending
         lvLoosers.Sort()
         lvLoosers.ListViewItemSorter = New ListViewItemComparer(1, CInt(lvLoosers.Sorting))
         Exit Sub
      End If

      If Not e.Column = sortColumnL Then
         sortColumnL = e.Column
         lvLoosers.Sorting = SortOrder.Ascending
      Else
         If lvLoosers.Sorting = SortOrder.Ascending Then
            lvLoosers.Sorting = SortOrder.Descending
         Else
            lvLoosers.Sorting = SortOrder.Ascending
         End If
      End If

      lvLoosers.Sort()

      lvLoosers.ListViewItemSorter = New ListViewItemComparer(e.Column, CInt(lvLoosers.Sorting))
   End Sub

   Private Sub lvLoosers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvLoosers.SelectedIndexChanged

   End Sub

   Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
      Dim li As ListViewItem

      li = GetListViewSelectedItem(lvGainers)

      ' Opens an intraday chart for each selected gainer, using the item text, which holds the
      ' symbol.
      For Each li In lvGainers.SelectedItems
         Call OpenChart("", li.Text, True, False, "", False, MetaStockTimeFrame.Intraday, True)
      Next
   End Sub

   Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
      Dim li As ListViewItem

      li = GetListViewSelectedItem(lvLoosers)

      ' Opens an intraday chart for each selected loser.
      For Each li In lvLoosers.SelectedItems
         Call OpenChart("", li.Text, True, False, "", False, MetaStockTimeFrame.Intraday, True)
      Next
   End Sub

   Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
      ' Disposing raises Disposed, which clears the shared form reference.
      Me.Dispose()
   End Sub

   Private Sub cmdPerformance_Click(sender As Object, e As EventArgs) Handles cmdPerformance.Click
      ' Opens an external performance document through LaunchURL.
      LaunchURL("http://www.chartvendor.example/marketdata/CashPickProPerformance.pdf")
   End Sub
End Class
