' Shows commodity signals in a ListView, backed by a tab-separated file under the INI path. On
' load the user may first download fresh data from a web service. The download decompresses an XML
' payload, fills the list and rewrites the file through Save. FillList then always clears the list
' and rebuilds it from that file, adding a computed change-percent column, so the rows on screen
' come from the file rather than straight from the download. Column clicks and the end of
' DownloadCT sort the list, and the Open button charts the selected rows.
Imports System.IO
Imports BELRATO
Imports Microsoft.VisualBasic
Imports System.Text

Public Class CTMainClient
    ''' <summary>
    ''' Column last sorted by a header click; -1 means no column yet, so the first click on any
    ''' column sorts ascending.
    ''' </summary>
    Private sortColumn As Integer = -1

    ''' <summary>
    ''' Rebuilds the list from the stored file: eight stored fields per row plus a ninth, computed
    ''' change-percent column.
    ''' </summary>
    Public Sub FillList()
        lvCTStocks.Items.Clear()

        Try
            Dim lsStock As String
            Dim oitmX As ListViewItem
            Dim lrStream As StreamReader
            lrStream = New StreamReader(Main.gsINIPath & "StockAssist.txt")
            Dim dCMP, dSignalPrice, dChangePercent As Double

            ' Peek returns -1 at end of file, which ends the loop.
            While (lrStream.Peek() > 0)
                lsStock = lrStream.ReadLine()

                If Trim(lsStock) <> "" Then
                    Dim lsFields() As String
                    lsFields = lsStock.Split(vbTab)

                    ' Save ends each record with a tab after eight values, so Split yields nine
                    ' parts with the last one empty; lines with any other count are skipped, and
                    ' only the first eight parts are shown.
                    If lsFields.Length = 9 Then
                        oitmX = lvCTStocks.Items.Add(lsFields(0))

                        oitmX.SubItems.Add(lsFields(1))
                        oitmX.SubItems.Add(lsFields(2))
                        oitmX.SubItems.Add(lsFields(3))
                        oitmX.SubItems.Add(lsFields(4))
                        oitmX.SubItems.Add(lsFields(5))
                        oitmX.SubItems.Add(lsFields(6))
                        oitmX.SubItems.Add(lsFields(7))

                        ' Val takes the leading number and gives 0 for non-numeric text, which the
                        ' dCMP <= 0 checks below treat as no current price.
                        dSignalPrice = Val(oitmX.SubItems(colSignalPrice.Index).Text)
                        dCMP = Val(oitmX.SubItems(colCMP.Index).Text)

                        If oitmX.SubItems(colSignal.Index).Text = "S" Then
                            oitmX.ForeColor = Color.Red
                        ElseIf oitmX.SubItems(colSignal.Index).Text = "B" Then
                            oitmX.ForeColor = Color.Green
                        Else
                            oitmX.ForeColor = Color.Black
                        End If

                        ' The change is positive when the price moved the signal's way. Example:
                        ' signal price 100, CMP 90 gives |(90-100)/100*100| = 10, so an S row
                        ' shows "10.00" and a B row would show "-10.00".
                        If oitmX.SubItems(colSignal.Index).Text = "S" Then
                            If dCMP <= 0 Then
                                oitmX.SubItems.Add("")
                            Else
                                dChangePercent = Math.Abs((dCMP - dSignalPrice) / dSignalPrice * 100)

                                If dCMP < dSignalPrice Then
                                    oitmX.SubItems.Add(Format(dChangePercent, "0.00"))
                                Else
                                    oitmX.SubItems.Add("-" & (Format(dChangePercent, "0.00")))
                                End If
                            End If
                        ElseIf oitmX.SubItems(colSignal.Index).Text = "B" Then
                            If dCMP <= 0 Then
                                oitmX.SubItems.Add("")
                            Else
                                dChangePercent = Math.Abs((dCMP - dSignalPrice) / dSignalPrice * 100)

                                If dCMP > dSignalPrice Then
                                    oitmX.SubItems.Add(Format(dChangePercent, "0.00"))
                                Else
                                    oitmX.SubItems.Add("-" & (Format(dChangePercent, "0.00")))
                                End If
                            End If
                        Else
                            ' Every accepted row gets a ninth column, blank when the signal is
                            ' neither S nor B or there is no current price.
                            oitmX.SubItems.Add("")
                        End If
                    End If
                End If
            End While

            ' Reached only when the read completes; any error ends the read silently, keeping the
            ' rows added so far.
            lrStream.Close()
            lrStream.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the file with one line per row, fields in column order, in the layout FillList
    ''' reads back.
    ''' </summary>
    Private Sub Save()
        Dim swFile As New StreamWriter(Main.gsINIPath & "StockAssist.txt", False)
        Dim lsRecord, lsStockPath As String
        For Each oitmX As ListViewItem In lvCTStocks.Items
            lsStockPath = oitmX.Text
            lsRecord = ""
            lsRecord = lsRecord & oitmX.SubItems(colCode.Index).Text & vbTab
            lsRecord = lsRecord & oitmX.SubItems(colName.Index).Text & vbTab
            lsRecord = lsRecord & oitmX.SubItems(colPath.Index).Text & vbTab
            lsRecord = lsRecord & oitmX.SubItems(colSignal.Index).Text & vbTab
            lsRecord = lsRecord & oitmX.SubItems(colSignalGenOn.Index).Text & vbTab
            lsRecord = lsRecord & oitmX.SubItems(colSignalPrice.Index).Text & vbTab
            lsRecord = lsRecord & oitmX.SubItems(colCMP.Index).Text & vbTab
            lsRecord = lsRecord & oitmX.SubItems(colCMPDate.Index).Text & vbTab
            swFile.WriteLine(lsRecord)
        Next

        swFile.Close()
        swFile.Dispose()
    End Sub

    Private Sub DownloadCT()
        Dim objX As com.briverel.www.Service
        objX = New com.briverel.www.Service

        Dim lsError As String
        lsError = ""

        ' Starts True so rows are loaded only if the service call clears it; the same call also
        ' fills lsError.
        Dim lbSuspended As Boolean = True

        Dim lbytStationActivity() As Byte

        Dim lbytStationActivityUnzipped() As Byte

        ' Removes the custom comparer before rows are added; the Sort at the end of this method
        ' reorders the finished list.
        lvCTStocks.ListViewItemSorter = Nothing

        Try
            ' A failure to reach the service is handled by the Catch below.
            lbytStationActivity = objX.GetCommodityAssist(lbSuspended, lsError)

            If lbSuspended = False Then

                ' Lets the form process pending messages before the payload is decompressed.
                Application.DoEvents()

                lbytStationActivityUnzipped = General.Decompress(lbytStationActivity)

                Dim lds As DataSet
                lds = New DataSet

                ' The data is UTF-8 text.
                lds.ReadXml(New StringReader(System.Text.Encoding.UTF8.GetString(lbytStationActivityUnzipped)))

                Dim ldt As DataTable
                ' Every table in the dataset contributes rows, each mapped by column name into the
                ' same eight list columns FillList uses.
                For Each ldt In lds.Tables
                    Dim ldr As DataRow
                    Dim oitmX As ListViewItem

                    For Each ldr In ldt.Rows

                        oitmX = lvCTStocks.Items.Add(DataLibrary.GetColumnValue(ldr, "StockCode"))

                        oitmX.SubItems.Add(DataLibrary.GetColumnValue(ldr, "StockName"))
                        oitmX.SubItems.Add(DataLibrary.GetColumnValue(ldr, "StockFilePath"))
                        oitmX.SubItems.Add(DataLibrary.GetColumnValue(ldr, "CurrentSignal"))
                        oitmX.SubItems.Add(DataLibrary.GetColumnValue(ldr, "SignalGeneratedOn"))
                        oitmX.SubItems.Add(DataLibrary.GetColumnValue(ldr, "PriceOnSignalDate"))
                        oitmX.SubItems.Add(DataLibrary.GetColumnValue(ldr, "CMP"))
                        oitmX.SubItems.Add(DataLibrary.GetColumnValue(ldr, "CurrentDate"))

                        If oitmX.SubItems(colSignal.Index).Text = "S" Then
                            oitmX.ForeColor = Color.Red
                        ElseIf oitmX.SubItems(colSignal.Index).Text = "B" Then
                            oitmX.ForeColor = Color.Green
                        Else
                            oitmX.ForeColor = Color.Black
                        End If
                    Next
                Next
                Save()
            End If

        Catch ex As Exception
            ' The error text is shown to the user, and the sort below still runs.
            MsgBox(ex.Message)
        End Try

        ' The file is rewritten above only after a complete read, so a suspension or failed read
        ' keeps the rows already stored.
        lvCTStocks.Sort()
    End Sub

    Private Sub CTMainClient_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Clears the shared reference to this form once it is disposed.
        gfrmCTClient = Nothing
    End Sub

    Private Sub CTMainClient_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lvCTStocks.Tag = "000021121"
        Dim ldlgResult As DialogResult
        ldlgResult = MsgBox("Connect to the internet and press 'OK' to download commodity assist data or 'Cancel' to display commodity assist data without updating the new signal", MsgBoxStyle.OkCancel, LicensedTo())
        ' The download is optional, but FillList always runs afterwards and clears the list.
        ' Cancel therefore shows the stored file, and OK shows the file Save has just written, now
        ' with the change column.
        If ldlgResult <> DialogResult.Cancel Then
            DownloadCT()
        End If
        FillList()

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Dispose()
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim lsStockCode, lsStockFilePath As String
        For Each litmStock As ListViewItem In lvCTStocks.SelectedItems
            lsStockCode = litmStock.Text
            ' The third column holds the stored path, which is joined to the main path before the
            ' chart is opened.
            lsStockFilePath = Main.gsMainPath & litmStock.SubItems(2).Text
            General.OpenChart(lsStockFilePath, lsStockCode, True, True, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, False)
        Next
    End Sub

    Private Sub lvCTStocks_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvCTStocks.ColumnClick
        ' Without click arguments the list is sorted ascending on column 1.
        If e Is Nothing Then
            sortColumn = 1
            lvCTStocks.Sorting = SortOrder.Ascending
            lvCTStocks.Sort()
            lvCTStocks.ListViewItemSorter = New ListViewItemComparer(1, lvCTStocks.Sorting)
            Return
        End If
        ' Clicking the same column again flips the direction; a different column starts ascending.
        If e.Column = sortColumn Then
            If lvCTStocks.Sorting = SortOrder.Ascending Then
                lvCTStocks.Sorting = SortOrder.Descending
            Else
                lvCTStocks.Sorting = SortOrder.Ascending
            End If
        Else
            sortColumn = e.Column
            lvCTStocks.Sorting = SortOrder.Ascending
        End If
        ' This Sort uses the comparer left by the previous click; the comparer for the new column
        ' and direction is stored just after and governs later sorts, including the one in
        ' DownloadCT.
        lvCTStocks.Sort()

        lvCTStocks.ListViewItemSorter = New ListViewItemComparer(e.Column, lvCTStocks.Sorting)
    End Sub
End Class
