' Keeps a watch list of intraday quotes in the IntraQuote table and shows it in a colour-coded
' list view. IntraFileChangedNotification asks Metastock.GetLastTickInformation_ID for each
' stock's latest tick, writes the values back with UPDATE statements, then calls RefreshList,
' which rebuilds the view from the table. The add, delete and load handlers also change the table
' first and then call RefreshList, so the table is the record and the list view is only a copy.
' The list can be saved to, and loaded from, a tab-separated file whose first line is "PWL" and
' whose second line is the watch list name.
Imports Easychart.Finance.DataObjects
Imports BELRATO
Imports System.Data.OleDb

Public Class frmIntraRate : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Watch list name, shown in the caption and stamped on inserted rows. RefreshList and the load
    ''' handler overwrite it with each row's WatchList value, so the last row read wins.
    ''' </summary>
    Dim msWatchList As String = ""

    Private Sub frmIntraRate_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The setting is a percentage, so "85" gives an opacity of 0.85.
        Me.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100#

        msWatchList = ""

        ' Brings every stored quote up to date and fills the list view before the form is shown.
        IntraFileChangedNotification()

        ' Add and delete are turned off only when neither setting is "1". If either one is active,
        ' both buttons stay enabled.
        If GetKeyValue("IntradayActive", "") <> "1" And GetKeyValue("CommodityIntradayActive", "") <> "1" Then
            cmdAdd.Enabled = False
            cmdDeleteStock.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the view ordered by StockCode. Subitem order is time, code, close, previous close,
    ''' volume, blank, previous day close and percent; the delete and double-click handlers rely on
    ''' the code being at index 1.
    ''' </summary>
    Sub RefreshList()

        Dim lviQuote As ListViewItem
        Dim lbReader As OleDbDataReader
        Dim liCount As Integer
        Dim ldClose As Double
        Dim ldPrev As Double
        Dim ldPrevClose As Double
        Dim ldPercent As Double

        lvQuote.Items.Clear()

        lbReader = GetDataReader("SELECT * FROM IntraQuote ORDER BY StockCode", gsConStr, Nothing, 0)

        While lbReader.Read

            lviQuote = lvQuote.Items.Add(GetColumnValue(lbReader, "DisplayTime"))
            ' If the table is empty this line never runs, so the earlier name stays in the
            ' caption.
            msWatchList = GetColumnValue(lbReader, "WatchList")

            lviQuote.Tag = GetColumnValue(lbReader, "SecurityFilename")
            lviQuote.SubItems.Add(GetColumnValue(lbReader, "StockCode"))

            ldClose = Val(GetColumnValue(lbReader, "CurClose"))
            ldPrev = Val(GetColumnValue(lbReader, "PrevClose"))

            lviQuote.SubItems.Add(Format(ldClose, "0.00"))
            lviQuote.SubItems.Add(Format(ldPrev, "0.00"))
            lviQuote.SubItems.Add(Format(Val(GetColumnValue(lbReader, "Volume")), "0"))
            ' This blank column keeps the previous day close at index 6 and the percent at index
            ' 7, which the colouring below uses.
            lviQuote.SubItems.Add("")

            ldPrevClose = Val(GetColumnValue(lbReader, "PrevDayClose"))
            lviQuote.SubItems.Add(Format(ldPrevClose, "0.00"))

            ' Percent change against the previous day's close. For example, close 10.50 with a
            ' previous day close of 10.00 gives 5.00. Double division does not throw when
            ' ldPrevClose is 0.
            ldPercent = (ldClose - ldPrevClose) / ldPrevClose * 100
            lviQuote.SubItems.Add(Format(ldPercent, "0.00"))

            ' Columns 0 to 4 turn green when the latest close is above the previous tick's close.
            ' Otherwise they turn red, and that includes an unchanged price.
            If ldClose > ldPrev Then
                For liCount = 0 To 4
                    lviQuote.SubItems(liCount).ForeColor = Color.Green
                Next
            Else
                For liCount = 0 To 4
                    lviQuote.SubItems(liCount).ForeColor = Color.Red
                Next
            End If

            ' The ListView applies the per-subitem colours only when this is False; when it is
            ' True every column takes the item's style.
            lviQuote.UseItemStyleForSubItems = False
            ' Columns 6 and 7 compare against the previous day instead, with a black font on a
            ' green or red background. An equal close also gets red.
            If ldClose > ldPrevClose Then
                lviQuote.SubItems(6).ForeColor = Color.Black
                lviQuote.SubItems(6).BackColor = Color.Green
                lviQuote.SubItems(7).ForeColor = Color.Black
                lviQuote.SubItems(7).BackColor = Color.Green
            Else
                lviQuote.SubItems(6).ForeColor = Color.Black
                lviQuote.SubItems(6).BackColor = Color.Red
                lviQuote.SubItems(7).ForeColor = Color.Black
                lviQuote.SubItems(7).BackColor = Color.Red
            End If

        End While
        lbReader.Close()

        Me.Text = "Intra Quote: " & msWatchList

    End Sub
    ''' <summary>
    ''' Refreshes every row in IntraQuote from its latest tick, then redraws the list.
    ''' </summary>
    Sub IntraFileChangedNotification()

        Dim lbReader As OleDbDataReader
        Dim lsStockCode As String
        Dim lsFltName As String
        Dim lsTime As String

        Dim ldClose As Double
        Dim ldVol As Double
        Dim ldPrev As Double
        Dim ldPrevVol As Double
        Dim ldPrevDayClose As Double

        Dim lsSQL As String

        ' Shows "E" while the work runs. Refresh forces the label to repaint, because the loop
        ' holds the UI thread.
        lblStatus.Text = "E"
        lblStatus.Refresh()

        lbReader = GetDataReader("SELECT * FROM IntraQuote", gsConStr, Nothing, 0)
        While lbReader.Read

            lsStockCode = GetColumnValue(lbReader, "StockCode")
            lsFltName = GetColumnValue(lbReader, "SecurityFilename")

            ' The time, close, volume and previous values in the variables passed here are what
            ' get written to the row below.
            Metastock.GetLastTickInformation_ID(lsStockCode, "", lsTime, ldClose, ldVol, True, ldPrev, ldPrevVol, True, ldPrevDayClose, "", 5, -1, -1, -1)

            lsSQL = ""
            BuildSQLForUpdate(lsSQL, "DisplayTime", EncloseStrInQuotes(lsTime))
            ' Invariant culture keeps the decimal point as "." in the SQL text. For example, 10.5
            ' becomes "10.5" and not "10,5" under a comma locale.
            BuildSQLForUpdate(lsSQL, "CurClose", ldClose.ToString(System.Globalization.CultureInfo.InvariantCulture))
            BuildSQLForUpdate(lsSQL, "PrevClose", ldPrev.ToString(System.Globalization.CultureInfo.InvariantCulture))
            BuildSQLForUpdate(lsSQL, "Volume", ldVol.ToString(System.Globalization.CultureInfo.InvariantCulture))
            BuildSQLForUpdate(lsSQL, "PrevVolume", ldPrevVol.ToString(System.Globalization.CultureInfo.InvariantCulture))
            BuildSQLForUpdate(lsSQL, "PrevDayClose", ldPrevDayClose.ToString(System.Globalization.CultureInfo.InvariantCulture))

            ' The WHERE clause matches on StockCode, so every row sharing that code gets the same
            ' values.
            lsSQL = "UPDATE IntraQuote " & lsSQL & " WHERE StockCode = " & EncloseStrInQuotes(lsStockCode)
            FireSQL(lsSQL, Nothing, gsConStr, -1, -1)
        End While
        lbReader.Close()

        RefreshList()

        lblStatus.Text = ""
        lblStatus.Refresh()

    End Sub
    ''' <summary>
    ''' Removes every row whose StockCode matches the selected item's code (subitem 1). Nothing
    ''' happens when no item is selected.
    ''' </summary>
    Private Sub cmdDeleteStock_Click(sender As System.Object, e As System.EventArgs) Handles cmdDeleteStock.Click
        Dim lviQuote As ListViewItem
        Dim lsSQL As String

        lviQuote = GetListViewSelectedItem(lvQuote)

        If lviQuote IsNot Nothing Then
            lsSQL = "DELETE FROM IntraQuote WHERE StockCode = " & EncloseStrInQuotes(lviQuote.SubItems(1).Text)
            FireSQL(lsSQL, Nothing, gsConStr, -1, -1)
            RefreshList()
        End If

    End Sub

    ''' <summary>
    ''' Adds the stock chosen in the intraday dialog, seeded with its latest tick. The existing row
    ''' for that code is deleted first, so the code ends up with a single row.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As System.Object, e As System.EventArgs) Handles cmdAdd.Click
        Dim lfrmOpenIntraday As New frmOpenIntradayChart
        Dim lsFilename As String
        Dim lsStockCode As String
        Dim lsKeyList As String
        Dim lsValueList As String

        Dim lsTime As String
        Dim ldClose As Double
        Dim ldVol As Double
        Dim ldPrev As Double
        Dim ldPrevVol As Double
        Dim ldPrevDayClose As Double
        Dim lsSQL As String
        Dim lsName As String

        lfrmOpenIntraday.mbAllIntraday = True
        ' Paired with ShowDataWindow below, which runs whether the dialog returns OK or is
        ' cancelled.
        HideDataWindow()
        If lfrmOpenIntraday.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lsFilename = ""
            lsStockCode = ""
            lsTime = ""
            lsStockCode = lfrmOpenIntraday.msSelStock

            Metastock.GetLastTickInformation_ID(lsStockCode, "", lsTime, ldClose, ldVol, True,
                                        ldPrev, ldPrevVol, True, ldPrevDayClose, "", 5, -1, -1, -1)

            'First remove this from the table
            lsSQL = "DELETE FROM IntraQuote WHERE StockCode = " & EncloseStrInQuotes(lsStockCode)
            FireSQL(lsSQL, Nothing, gsConStr, -1, -1)

            lsKeyList = ""
            lsValueList = ""
            BuildSQLForInsert(lsKeyList, lsValueList, "StockCode", EncloseStrInQuotes(lsStockCode))
            BuildSQLForInsert(lsKeyList, lsValueList, "SecurityFilename", EncloseStrInQuotes(lsFilename))
            BuildSQLForInsert(lsKeyList, lsValueList, "SecurityName", EncloseStrInQuotes(lsName))
            BuildSQLForInsert(lsKeyList, lsValueList, "DisplayTime", EncloseStrInQuotes(lsTime))
            BuildSQLForInsert(lsKeyList, lsValueList, "CurClose", ldClose.ToString(System.Globalization.CultureInfo.InvariantCulture))
            BuildSQLForInsert(lsKeyList, lsValueList, "PrevClose", ldPrev.ToString(System.Globalization.CultureInfo.InvariantCulture))
            BuildSQLForInsert(lsKeyList, lsValueList, "Volume", ldVol.ToString(System.Globalization.CultureInfo.InvariantCulture))
            BuildSQLForInsert(lsKeyList, lsValueList, "PrevVolume", ldPrevVol.ToString(System.Globalization.CultureInfo.InvariantCulture))
            BuildSQLForInsert(lsKeyList, lsValueList, "PrevDayClose", ldPrevDayClose.ToString(System.Globalization.CultureInfo.InvariantCulture))
            ' The new row takes the current watch list name, so a later save writes it along with
            ' the other rows.
            BuildSQLForInsert(lsKeyList, lsValueList, "WatchList", EncloseStrInQuotes(msWatchList))

            lsSQL = "INSERT INTO IntraQuote " & lsKeyList & " VALUES " & lsValueList
            FireSQL(lsSQL, Nothing, gsConStr, -1, -1)

            RefreshList()
        End If
        lfrmOpenIntraday.Dispose()
        ShowDataWindow()
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Writes "PWL", the name, then one line per table row. An empty list only shows a message. An
    ''' empty name from the InputBox, which is what Cancel returns, stops before any file is
    ''' written.
    ''' </summary>
    Private Sub cmdSaveList_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveList.Click
        Dim lsLine As String
        Dim lswStream As System.IO.StreamWriter
        Dim lbReader As OleDbDataReader

        HideDataWindow()
        If lvQuote.Items.Count = 0 Then
            MsgBox("No stocks in the watch list!", , LicensedTo())
        Else
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                lsLine = InputBox("Enter a name for the watchlist", LicensedTo(), msWatchList)

                If lsLine <> "" Then
                    msWatchList = lsLine

                    Me.Text = "Intra Quote: " & msWatchList

                    ' Renames the list on every row before export, so each saved line carries the
                    ' new name.
                    FireSQL("UPDATE IntraQuote SET WatchList = " & EncloseStrInQuotes(msWatchList), Nothing, gsConStr, -1, -1)

                    lswStream = New System.IO.StreamWriter(SaveFileDialog1.FileName)
                    lswStream.WriteLine("PWL")
                    lswStream.WriteLine(msWatchList)

                    lbReader = GetDataReader("SELECT * FROM IntraQuote ORDER BY StockCode", gsConStr, Nothing, 0)

                    While lbReader.Read

                        ' The field order is fixed at DisplayTime, SecurityFilename, StockCode,
                        ' CurClose, PrevClose, Volume, WatchList, PrevDayClose. cmdLoadList reads
                        ' the fields by these indexes 0 to 7, so both must change together.
                        ' PrevVolume is not written.
                        lsLine = GetColumnValue(lbReader, "DisplayTime")
                        lsLine = lsLine & vbTab & GetColumnValue(lbReader, "SecurityFilename")
                        lsLine = lsLine & vbTab & GetColumnValue(lbReader, "StockCode")
                        lsLine = lsLine & vbTab & GetColumnValue(lbReader, "CurClose")
                        lsLine = lsLine & vbTab & GetColumnValue(lbReader, "PrevClose")
                        lsLine = lsLine & vbTab & GetColumnValue(lbReader, "Volume")
                        lsLine = lsLine & vbTab & GetColumnValue(lbReader, "WatchList")
                        lsLine = lsLine & vbTab & GetColumnValue(lbReader, "PrevDayClose")

                        lswStream.WriteLine(lsLine)

                    End While
                    lbReader.Close()

                    lswStream.Close()

                    MsgBox("Saved!", , LicensedTo())
                End If
            End If
        End If
        ShowDataWindow()

    End Sub

    ''' <summary>
    ''' Replaces the whole table with the rows from a watch list file and then redraws the list.
    ''' </summary>
    Private Sub cmdLoadList_Click(sender As System.Object, e As System.EventArgs) Handles cmdLoadList.Click
        Dim lsLine As String
        Dim lsStrArray() As String
        Dim lsswStream As System.IO.StreamReader
        Dim lsSQL As String
        Dim lsKeyList As String
        Dim lsValueList As String
        Dim liPos As Integer

        liPos = 0

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            lsswStream = New System.IO.StreamReader(OpenFileDialog1.FileName)


            ' A file whose first line is not "PWL" is closed and rejected before the table is
            ' cleared.
            If lsswStream.ReadLine <> "PWL" Then
                lsswStream.Close()
                MsgBox("The specified file is not a valid watchlist file!", , LicensedTo())
                Exit Sub
            End If

            msWatchList = lsswStream.ReadLine

            'Delete everything in the watchlist already
            FireSQL("DELETE FROM IntraQuote", Nothing, gsConStr, -1, -1)

            'And replace with stuff in the file
            While lsswStream.EndOfStream = False
                lsLine = lsswStream.ReadLine

                ' Each line must split into at least 8 tab-separated fields, or the index 7 lookup
                ' throws.
                lsStrArray = lsLine.Split(ControlChars.Tab)

                lsSQL = ""
                lsKeyList = ""
                lsValueList = ""
                BuildSQLForInsert(lsKeyList, lsValueList, "[DisplayTime]", EncloseStrInQuotes(lsStrArray(0)))
                BuildSQLForInsert(lsKeyList, lsValueList, "[SecurityFilename]", EncloseStrInQuotes(lsStrArray(1)))
                BuildSQLForInsert(lsKeyList, lsValueList, "[StockCode]", EncloseStrInQuotes(lsStrArray(2)))
                ' Val reads the leading numeric part of the text and gives 0 for text that is not
                ' numeric.
                BuildSQLForInsert(lsKeyList, lsValueList, "[CurClose]", Val(lsStrArray(3)).ToString)
                BuildSQLForInsert(lsKeyList, lsValueList, "[PrevClose]", Val(lsStrArray(4)).ToString)
                BuildSQLForInsert(lsKeyList, lsValueList, "[Volume]", Val(lsStrArray(5)).ToString)
                BuildSQLForInsert(lsKeyList, lsValueList, "[WatchList]", EncloseStrInQuotes(lsStrArray(6)))
                BuildSQLForInsert(lsKeyList, lsValueList, "[PrevDayClose]", Val(lsStrArray(7)).ToString)

                ' The name from each row's field 6 replaces the one read from the header, so the
                ' last line's value is what the caption shows.
                msWatchList = lsStrArray(6)

                lsSQL = "INSERT INTO IntraQuote " & lsKeyList & " VALUES " & lsValueList
                FireSQL(lsSQL, Nothing, gsConStr, -1, -1)
            End While
            lsswStream.Close()

            MsgBox("Watchlist loaded from file!", , LicensedTo())

            RefreshList()
        End If

    End Sub


    ''' <summary>
    ''' Opens a minute-timeframe chart for the double-clicked stock code. sender is late-bound, so
    ''' SelectedItems is resolved at run time.
    ''' </summary>
    Private Sub lvQuote_DoubleClick(sender As Object, e As System.EventArgs) Handles lvQuote.DoubleClick
        If sender.SelectedItems.Count > 0 Then
            OpenChart("", sender.SelectedItems(0).SubItems(1).Text, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes, True)
        End If
    End Sub

    Private Sub lvQuote_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lvQuote.SelectedIndexChanged

    End Sub
End Class
