' Manages the practical studies stored for stocks, showing them in a list, opening one for
' editing, opening charts, deleting entries and exporting them to an Excel workbook. The form Load
' handler reads every stored practical into mcollPS and rebuilds lvResult, storing each CPractical
' object in its row's Tag. Open, chart and delete work from fixed sub-item positions in those
' rows. Export and delete use the Tag object instead of the displayed text. Opening and deleting
' both end by calling the Load handler again, so the list is rebuilt from the stored data after
' each change.
Imports Easychart.Finance.DataProvider
Imports OfficeOpenXml
Imports System.IO

Public Class frmPraticalSheetMain
    ''' <summary>
    ''' Holds the CPractical objects loaded by the Load handler. Delete removes entries from it by
    ''' key and saves it back, so it must be loaded before delete can do anything.
    ''' </summary>
    Dim mcollPS As Collection

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Opens exactly one selected practical in a modal sheet. With no selection the loop never runs
    ''' and nothing happens.
    ''' </summary>
    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim lvItm As ListViewItem
        If lvResult.SelectedItems.Count > 1 Then
            MsgBox("Select any one entry to Open the Practical Study")
            Return
        End If
        ' Only the first selected item is used, because Exit Sub follows the dialog.
        For Each lvItm In lvResult.SelectedItems
            Dim mfrmPraticalSheet As New frmPraticalSheet
            Dim meTimeFrame As MetaStockTimeFrame
            ' Sub-item 7 holds the one-letter periodicity code written by the Load handler. An
            ' unknown or empty code falls back to Daily.
            Select Case lvItm.SubItems.Item(7).Text
                Case "D"
                    meTimeFrame = MetaStockTimeFrame.Daily
                Case "W"
                    meTimeFrame = MetaStockTimeFrame.Weekly
                Case "M"
                    meTimeFrame = MetaStockTimeFrame.Monthly
                Case "Q"
                    meTimeFrame = MetaStockTimeFrame.Quarterly
                Case "Y"
                    meTimeFrame = MetaStockTimeFrame.Yearly
                Case Else
                    meTimeFrame = MetaStockTimeFrame.Daily
            End Select
            ' The arguments are taken by row position: 1 stock code, 2 stock name, 5 stock file
            ' name, 6 security file path, and 0 the practical date in its stored form.
            mfrmPraticalSheet.Init(lvItm.SubItems.Item(1).Text, lvItm.SubItems.Item(2).Text, lvItm.SubItems.Item(5).Text, lvItm.SubItems.Item(6).Text, Nothing, meTimeFrame, lvItm.SubItems.Item(0).Text)
            mfrmPraticalSheet.ShowDialog()
            mfrmPraticalSheet.Dispose()
            ' The dialog is disposed before the list is rebuilt. The rebuild makes the rows match
            ' the stored practicals after the sheet closes.
            frmPraticalSheetMain_Load(Nothing, Nothing)
            Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds lvResult from the stored practicals. Each row's sub-item order must stay in step
    ''' with the indexes read by the open, chart and sort code.
    ''' </summary>
    Private Sub frmPraticalSheetMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lvItm As ListViewItem
        Dim strVerdict As String
        Dim mobjPS As CPractical
        strVerdict = ""
        ' mcollPS is passed in and iterated right after this call, and each entry is treated as a
        ' CPractical.
        ReadAllPracticals(mcollPS)
        ' Removing the sorter before clearing and adding rows avoids re-sorting after every Add.
        ' The sorter is put back once all rows are added.
        lvResult.ListViewItemSorter = Nothing
        lvResult.Items.Clear()
        For Each mobjPS In mcollPS
            lvItm = lvResult.Items.Add(mobjPS.PracticalDate)
            lvItm.Tag = mobjPS
            lvItm.SubItems.Add(mobjPS.StockCode)
            lvItm.SubItems.Add(mobjPS.StockName)
            ' Val turns a non-numeric close into 0, so it shows as 0.00 rather than failing to
            ' format.
            lvItm.SubItems.Add(Format(Val(mobjPS.StockClose), "0.00"))
            ' Verdict codes: "0" and "-1" mean no verdict, "2" means Buy and "3" means Sell.
            ' strVerdict carries B or S into the pattern column below.
            If mobjPS.Verdict = "0" Or mobjPS.Verdict = "-1" Then
                strVerdict = ""
                lvItm.SubItems.Add("")
            ElseIf mobjPS.Verdict = "2" Then
                strVerdict = "B"
                lvItm.SubItems.Add("Buy")
            ElseIf mobjPS.Verdict = "3" Then
                strVerdict = "S"
                lvItm.SubItems.Add("Sell")
            Else
                strVerdict = ""
            End If
            lvItm.SubItems.Add(mobjPS.StockFilename)
            lvItm.SubItems.Add(mobjPS.SecurityFilePath)
            ' The raw code goes into sub-item 7 for the open and chart handlers to read. The
            ' readable name is added after it.
            lvItm.SubItems.Add(mobjPS.Periodicity)
            If mobjPS.Periodicity = "D" Then
                lvItm.SubItems.Add("Daily")
            ElseIf mobjPS.Periodicity = "W" Then
                lvItm.SubItems.Add("Weekly")
            ElseIf mobjPS.Periodicity = "M" Then
                lvItm.SubItems.Add("Monthly")
            ElseIf mobjPS.Periodicity = "Q" Then
                lvItm.SubItems.Add("Quarterly")
            ElseIf mobjPS.Periodicity = "Y" Then
                lvItm.SubItems.Add("Yearly")
            End If
            ' The price-pattern code PP depends on the verdict and, for Buy, on the periodicity.
            ' For example, PP "3" reads "Rounding Bottom" when Periodicity is "M" but "Up Flag"
            ' for a daily study. A Sell with PP "3" reads "Down Flag".
            If strVerdict = "B" Then
                ' The monthly Buy list has six codes, adding Rounding Bottom and Listing Breakout,
                ' so codes 3 and 4 mean different patterns here than in the non-monthly list.
                If mobjPS.Periodicity = "M" Then
                    If mobjPS.PP = "1" Then
                        lvItm.SubItems.Add("Inverted Head and Shoulder")
                    ElseIf mobjPS.PP = "2" Then
                        lvItm.SubItems.Add("Double Bottom")
                    ElseIf mobjPS.PP = "3" Then
                        lvItm.SubItems.Add("Rounding Bottom")
                    ElseIf mobjPS.PP = "4" Then
                        lvItm.SubItems.Add("Up Flag")
                    ElseIf mobjPS.PP = "5" Then
                        lvItm.SubItems.Add("Trend Change upward Breakout")
                    ElseIf mobjPS.PP = "6" Then
                        lvItm.SubItems.Add("Listing Breakout")
                    Else
                        lvItm.SubItems.Add("")
                    End If

                Else
                    If mobjPS.PP = "1" Then
                        lvItm.SubItems.Add("Inverted Head and Shoulder")
                    ElseIf mobjPS.PP = "2" Then
                        lvItm.SubItems.Add("Double Bottom")
                    ElseIf mobjPS.PP = "3" Then
                        lvItm.SubItems.Add("Up Flag")
                    ElseIf mobjPS.PP = "4" Then
                        lvItm.SubItems.Add("Trend Change upward Breakout")
                    Else
                        lvItm.SubItems.Add("")
                    End If
                End If
            ElseIf strVerdict = "S" Then
                If mobjPS.PP = "1" Then
                    lvItm.SubItems.Add("Head and Shoulder")
                ElseIf mobjPS.PP = "2" Then
                    lvItm.SubItems.Add("Double Top")
                ElseIf mobjPS.PP = "3" Then
                    lvItm.SubItems.Add("Down Flag")
                ElseIf mobjPS.PP = "4" Then
                    lvItm.SubItems.Add("Trend Change downward Breakout")
                Else
                    lvItm.SubItems.Add("")
                End If
            Else
                lvItm.SubItems.Add("")
            End If
            lvItm.SubItems.Add(mobjPS.StopLoss)
            lvItm.SubItems.Add(mobjPS.Target)
            lvItm.SubItems.Add(mobjPS.TargetTime)
            ' Sub-item 13 is the date in YYYYMMDD form. As text this sorts in date order, for
            ' example 20240105 before 20240112, which the comparer below relies on.
            lvItm.SubItems.Add(Metastock.DateFromInternalFormatToYYYYMMDD(mobjPS.PracticalDate))
        Next
        lvResult.Sorting = Windows.Forms.SortOrder.Descending
        ' Sorting descending on column 13 puts the newest practical first.
        lvResult.ListViewItemSorter = New BELRATO.ListViewItemComparer(13, lvResult.Sorting)
        lvResult.Sort()
    End Sub
    ''' <summary>
    ''' Opens a chart for every selected row, using the same periodicity decoding as the open
    ''' handler.
    ''' </summary>
    Private Sub mnuOpenChart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenChart.Click
        Dim lvItm As ListViewItem
        ' The wait cursor covers the whole loop, since several charts may be opened one after
        ' another.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        For Each lvItm In lvResult.SelectedItems
            Dim mdtmTimeFrame As MetaStockTimeFrame
            Select Case lvItm.SubItems(7).Text
                Case "D"
                    mdtmTimeFrame = MetaStockTimeFrame.Daily
                Case "W"
                    mdtmTimeFrame = MetaStockTimeFrame.Weekly
                Case "M"
                    mdtmTimeFrame = MetaStockTimeFrame.Monthly
                Case "Q"
                    mdtmTimeFrame = MetaStockTimeFrame.Quarterly
                Case "Y"
                    mdtmTimeFrame = MetaStockTimeFrame.Yearly
                Case Else
                    mdtmTimeFrame = MetaStockTimeFrame.Daily
            End Select
            ' Sub-item 6 supplies the security file path and sub-item 1 the stock code.
            OpenChart(lvItm.SubItems(6).Text, lvItm.SubItems(1).Text, True, True, "", False, mdtmTimeFrame, False)
        Next
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes the selected practicals from mcollPS, saving and rebuilding the list after each
    ''' removal.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If mcollPS Is Nothing Then Exit Sub
        If mcollPS.Count = 0 Then Exit Sub
        ' Answering No cancels the whole delete. Only the Yes answer continues.
        If MsgBox("Are you sure you wish to delete the Selected Practical studies?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        lvResult.ListViewItemSorter = Nothing
        For Each lvItm As ListViewItem In lvResult.SelectedItems
            Dim objPS As CPractical

            ' The Tag holds the CPractical placed there by the Load handler, so the key is built
            ' from the stored values rather than the displayed text.
            objPS = CType(lvItm.Tag, CPractical)
            Try
                ' The key is "K" followed by the date, stock code and periodicity, for example "K"
                ' & date & "ABC" & "D". It has to match the key under which the collection holds
                ' the entry. A key that is not found makes Remove throw, and the empty Catch skips
                ' that row.
                mcollPS.Remove("K" & objPS.PracticalDate & objPS.StockCode & objPS.Periodicity)
                ' The whole collection is written back after each single removal, so every
                ' successful delete is saved before the next one.
                SaveAllPracticals(mcollPS)
                frmPraticalSheetMain_Load(Nothing, Nothing)
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Writes the selected practicals to a new workbook under gsINIPath and opens it. The export
    ''' has one header row and then one row per selected item, in selection order.
    ''' </summary>
    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        Dim sSaveFilePath As String
        Dim xls As ExcelPackage = Nothing
        Dim oSheet As ExcelWorksheet
        Dim strHeaders As String
        Dim arrHeaders() As String
        Dim arrHeader As String
        Dim startColumn As Integer
        Dim startRow As Integer
        If lvResult.SelectedItems.Count = 0 Then
            MsgBox("Select one or more entries to Export to Excel")
            Return
        End If
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The name carries only hour and minute. An export at 14:05 writes
        ' PracticalSheet1405.xlsx, and a second export in the same minute deletes and replaces
        ' that file.
        sSaveFilePath = "PracticalSheet" & Format(Now, "HHmm") & ".xlsx"
        Try

            If My.Computer.FileSystem.FileExists(gsINIPath & sSaveFilePath) Then
                My.Computer.FileSystem.DeleteFile(gsINIPath & sSaveFilePath)
            End If
            xls = New ExcelPackage
            oSheet = xls.Workbook.Worksheets.Add("Sheet1")
            ' There are 26 headers. Every field block below advances startColumn by exactly one
            ' whether or not it writes a value, so each value stays under its header and unknown
            ' codes leave blank cells.
            strHeaders = "Date,Stock,Periodicity,Close,Candlestick,Volume,Candlestick Pattern,Price Pattern,Moving Average,Stochastic,RSI,MACD,Support1,Support2,Support3,Resistance1,Resistance2,Resistance3,Verdict,Market Condition,Stop Loss,Price Target,Time Target,Risk,Reward,Risk/Reward Ratio"
            arrHeaders = strHeaders.Split(",")
            startColumn = 1
            startRow = 1
            For Each arrHeader In arrHeaders
                oSheet.SetValue(startRow, startColumn, arrHeader)
                startColumn += 1
            Next arrHeader
            startRow += 1
            For Each lvItem As ListViewItem In lvResult.SelectedItems
                Dim objPS As CPractical

                ' Values come from the CPractical in the Tag, so fields not shown in the list,
                ' such as Candlestick, Volume, MA and the supports, can still be exported.
                objPS = CType(lvItem.Tag, CPractical)
                startColumn = 1
                oSheet.SetValue(startRow, startColumn, objPS.PracticalDate)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.StockCode)
                startColumn += 1
                If objPS.Periodicity = "D" Then
                    oSheet.SetValue(startRow, startColumn, "Daily")
                    startColumn += 1
                ElseIf objPS.Periodicity = "W" Then
                    oSheet.SetValue(startRow, startColumn, "Weekly")
                    startColumn += 1
                ElseIf objPS.Periodicity = "M" Then
                    oSheet.SetValue(startRow, startColumn, "Monthly")
                    startColumn += 1
                ElseIf objPS.Periodicity = "Q" Then
                    oSheet.SetValue(startRow, startColumn, "Quarterly")
                    startColumn += 1
                ElseIf objPS.Periodicity = "Y" Then
                    oSheet.SetValue(startRow, startColumn, "Yearly")
                    startColumn += 1
                Else
                    startColumn += 1
                End If
                oSheet.SetValue(startRow, startColumn, objPS.StockClose)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Candlestick)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Volume)
                startColumn += 1
                ' The candlestick-pattern code CP is decoded by verdict. Buy knows four codes and
                ' Sell knows five (Hanging Man is Sell only). With no verdict the cell is left
                ' empty.
                If objPS.Verdict = "2" Then
                    If objPS.CP = "1" Then
                        oSheet.SetValue(startRow, startColumn, "Bullish Piercing")
                        startColumn += 1
                    ElseIf objPS.CP = "2" Then
                        oSheet.SetValue(startRow, startColumn, "Bullish Engulf")
                        startColumn += 1
                    ElseIf objPS.CP = "3" Then
                        oSheet.SetValue(startRow, startColumn, "Hammer at Bottom")
                        startColumn += 1
                    ElseIf objPS.CP = "4" Then
                        oSheet.SetValue(startRow, startColumn, "Morning Star")
                        startColumn += 1
                    Else
                        startColumn += 1
                    End If
                ElseIf objPS.Verdict = "3" Then
                    If objPS.CP = "1" Then
                        oSheet.SetValue(startRow, startColumn, "Bearish Piercing")
                        startColumn += 1
                    ElseIf objPS.CP = "2" Then
                        oSheet.SetValue(startRow, startColumn, "Bearish Engulf")
                        startColumn += 1
                    ElseIf objPS.CP = "3" Then
                        oSheet.SetValue(startRow, startColumn, "Inverted Hammer")
                        startColumn += 1
                    ElseIf objPS.CP = "4" Then
                        oSheet.SetValue(startRow, startColumn, "Evening Star")
                        startColumn += 1
                    ElseIf objPS.CP = "5" Then
                        oSheet.SetValue(startRow, startColumn, "Hanging Man")
                        startColumn += 1
                    Else
                        startColumn += 1
                    End If
                Else
                    startColumn += 1
                End If
                ' This uses the same price-pattern decoding as the list, so code "3" gives
                ' Rounding Bottom only for monthly Buy studies.
                If objPS.Verdict = "2" Then
                    If objPS.Periodicity = "M" Then
                        If objPS.PP = "1" Then
                            oSheet.SetValue(startRow, startColumn, "Inverted Head and Shoulder")
                            startColumn += 1
                        ElseIf objPS.PP = "2" Then
                            oSheet.SetValue(startRow, startColumn, "Double Bottom")
                            startColumn += 1
                        ElseIf objPS.PP = "3" Then
                            oSheet.SetValue(startRow, startColumn, "Rounding Bottom")
                            startColumn += 1
                        ElseIf objPS.PP = "4" Then
                            oSheet.SetValue(startRow, startColumn, "Up Flag")
                            startColumn += 1
                        ElseIf objPS.PP = "5" Then
                            oSheet.SetValue(startRow, startColumn, "Trend Change upward Breakout")
                            startColumn += 1
                        ElseIf objPS.PP = "6" Then
                            oSheet.SetValue(startRow, startColumn, "Listing Breakout")
                            startColumn += 1
                        Else
                            startColumn += 1
                        End If
                    Else
                        If objPS.PP = "1" Then
                            oSheet.SetValue(startRow, startColumn, "Inverted Head and Shoulder")
                            startColumn += 1
                        ElseIf objPS.PP = "2" Then
                            oSheet.SetValue(startRow, startColumn, "Double Bottom")
                            startColumn += 1
                        ElseIf objPS.PP = "3" Then
                            oSheet.SetValue(startRow, startColumn, "Up Flag")
                            startColumn += 1
                        ElseIf objPS.PP = "4" Then
                            oSheet.SetValue(startRow, startColumn, "Trend Change upward Breakout")
                            startColumn += 1
                        Else
                            startColumn += 1
                        End If
                    End If
                ElseIf objPS.Verdict = "3" Then
                    If objPS.PP = "1" Then
                        oSheet.SetValue(startRow, startColumn, "Head and Shoulder")
                        startColumn += 1
                    ElseIf objPS.PP = "2" Then
                        oSheet.SetValue(startRow, startColumn, "Double Top")
                        startColumn += 1
                    ElseIf objPS.PP = "3" Then
                        oSheet.SetValue(startRow, startColumn, "Down Flag")
                        startColumn += 1
                    ElseIf objPS.PP = "4" Then
                        oSheet.SetValue(startRow, startColumn, "Trend Change downward Breakout")
                        startColumn += 1
                    Else
                        startColumn += 1
                    End If
                Else
                    startColumn += 1
                End If
                oSheet.SetValue(startRow, startColumn, objPS.MA)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Stoc)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.RSI)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.MACD)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Support1)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Support2)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Support3)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Resistance1)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Resistance2)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Resistance3)
                startColumn += 1
                ' A verdict outside "2" and "3" leaves the Verdict column blank.
                If objPS.Verdict = "0" Or objPS.Verdict = "-1" Then
                    startColumn += 1
                ElseIf objPS.Verdict = "2" Then
                    oSheet.SetValue(startRow, startColumn, "Buy")
                    startColumn += 1
                ElseIf objPS.Verdict = "3" Then
                    oSheet.SetValue(startRow, startColumn, "Sell")
                    startColumn += 1
                Else
                    startColumn += 1
                End If
                ' Any market-condition value other than "N", including empty, is exported as
                ' Volatile.
                If objPS.MC = "N" Then
                    oSheet.SetValue(startRow, startColumn, "Normal")
                    startColumn += 1
                Else
                    oSheet.SetValue(startRow, startColumn, "Volatile")
                    startColumn += 1
                End If
                oSheet.SetValue(startRow, startColumn, objPS.StopLoss)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Target)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.TargetTime)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Risk)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.Reward)
                startColumn += 1
                oSheet.SetValue(startRow, startColumn, objPS.RR)
                startColumn += 1

                startRow += 1
            Next
            ' The workbook is written in one step. A failure here or earlier is reported by the
            ' Catch block.
            xls.SaveAs(New FileInfo(gsINIPath & sSaveFilePath))
            oSheet = Nothing
            ' Setting xls to Nothing after disposing keeps the Finally block from disposing it a
            ' second time on the success path.
            xls.Dispose()
            xls = Nothing
            If File.Exists(gsINIPath & sSaveFilePath) Then
                ' Process.Start opens the saved file with whatever program the system associates
                ' with .xlsx files.
                System.Diagnostics.Process.Start(gsINIPath & sSaveFilePath)
            End If
        Catch ex As Exception
            MsgBox("Error exporting data: " & ex.Message)
        Finally
            ' If an exception is thrown before the normal dispose, the package is released here.
            If xls IsNot Nothing Then xls.Dispose()
        End Try
        ' The cursor is reset after the Try block, so it is restored on both success and a
        ' reported error.
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
End Class
