' Lists one stock group's saved pivot levels for a chosen date and replays that day's intraday
' records to show whether each stock's pivot-based trade would have opened, and how it would have
' closed. Load fills the group list and prepares the registration object; cmdLoad builds one row
' per stock with fourteen columns; cmdCalcPerformance then walks those rows and hands each to
' ProcessStock. ProcessStock reads the pivot and levels back out of the row's columns and writes
' its results into the six blank columns, so the column order set in cmdLoad must match the
' indexes ProcessStock uses.
Imports BELRATO

Public Class PivotPointPerformance
    ''' <summary>
    ''' Created and given registration info in the Load handler; if creation fails, Load exits
    ''' before the registration info is set.
    ''' </summary>
    Public Registration As METALIBLib.MLRegistration
    Private Sub cmdLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoad.Click
        Dim li As ListViewItem
        Dim rsTbl As OleDbDataReader
        Dim sSQL As String
        Dim cnData As OleDbConnection = Nothing
        Dim iRecCount As Integer = 0

        lvGroupItems.Items.Clear()
        ' CMPDate is matched as quoted text against the date box, which Load fills as dd.MM.yyyy,
        ' so stored dates must use that same text form.
        sSQL = "SELECT * FROM PivotPoints WHERE GroupName = " & DataLibrary.EncloseStrInQuotes(cboGroups.Text) & " AND " & _
                "CMPDate = " & DataLibrary.EncloseStrInQuotes(txtFirstDate.Text)
        rsTbl = OleDBLibrary.GetDataReader(sSQL, Main.gsPPConstr, cnData, iRecCount)
        Do While rsTbl.Read
            li = lvGroupItems.Items.Add(DataLibrary.GetColumnValue(rsTbl, "StockCode"))
            li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "StockName"))
            li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "ClosingPrice"))
            ' Val turns non-numeric text into 0. A pivot above the close marks the row "B"; for
            ' example, pivot 105 against close 100 gives a green buy row.
            Dim dVal As Double = Val(DataLibrary.GetColumnValue(rsTbl, "PivotPoint"))
            If dVal > Val(DataLibrary.GetColumnValue(rsTbl, "ClosingPrice")) Then
                li.ForeColor = Color.Green
                li.SubItems.Add("B")
                ' Columns 4 to 7 are pivot, stop-loss, target 1 and target 2. For a buy that is
                ' pivot, S1, R1, R2.
                li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "PivotPoint"))
                li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "S1"))
                li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "R1"))
                li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "R2"))
            Else
                li.ForeColor = Color.Red
                li.SubItems.Add("S")
                ' For a sell the same columns hold pivot, R1 as stop-loss, S1 as target 1 and S2
                ' as target 2, so ProcessStock can use one set of indexes for both sides.
                li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "PivotPoint"))
                li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "R1"))
                li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "S1"))
                li.SubItems.Add(DataLibrary.GetColumnValue(rsTbl, "S2"))
            End If
            ' Six empty columns, indexes 8 to 13, are reserved for ProcessStock's results: entry
            ' status, entry price, entry time, exit reason, exit price and exit time.
            li.SubItems.Add("")
            li.SubItems.Add("")
            li.SubItems.Add("")
            li.SubItems.Add("")
            li.SubItems.Add("")
            li.SubItems.Add("")
        Loop
        rsTbl.Close()
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Setting DialogResult closes the form when it is shown as a dialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub PivotPointPerformance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim vList As Object, vItem As String
        ' This dd.MM.yyyy text is the format ProcessStock converts back into a date.
        txtFirstDate.Text = Format$(Now, "dd.MM.yyyy")
        General.FillPPStockGroups(vList)
        If vList IsNot Nothing Then
            For Each vItem In vList
                ' Blank group names are skipped, so they never appear in the combo box.
                If vItem.Trim.Length > 0 Then cboGroups.Items.Add(vItem)
            Next
        End If
        Try
            Registration = New METALIBLib.MLRegistration
        Catch Ex As Exception
            MsgBox("This installation has invalid version of Metalib! Aborting data downloading operation.")
            Exit Sub
        End Try
        Registration.SetRegistrationInfo("REGISTERED USER", "YOUR-METALIB-KEY")
    End Sub
    Private Sub cmdCalcPerformance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalcPerformance.Click
        Dim li As ListViewItem
        Dim pbRetVal As Boolean

        Cursor.Current = Cursors.WaitCursor
        ' Disabled so the list cannot be cleared and reloaded while it is being walked.
        cmdLoad.Enabled = False
        lvGroupItems.BeginUpdate()
        For Each li In lvGroupItems.Items
            lblStatus.Text = "Processing: " & li.Text
            lblStatus.Refresh()
            ' Lets the status label repaint between stocks while the loop keeps the UI thread
            ' busy.
            Application.DoEvents()
            pbRetVal = ProcessStock(li)
        Next
        lvGroupItems.EndUpdate()
        cmdLoad.Enabled = True
        lblStatus.Text = "..."
        Cursor.Current = Cursors.Default

    End Sub
    Private Function ProcessStock(ByRef li As ListViewItem) As Boolean
        Dim sScripName As String
        Dim mlIntraday As METALIBLib.MLReader
        Dim sFirstDate As String
        Dim bPriceReached As Boolean
        Dim bExecuted As Boolean
        Dim bFirstFile As Boolean

        ' The row text is the stock code, used as the symbol to open in the intraday store.
        sScripName = li.Text
        If Trim(sScripName) = "" Then Exit Function
        mlIntraday = New METALIBLib.MLReader
        ' The date text becomes a yyyyMMdd string so that Val can compare it numerically with
        ' iSeDate.
        sFirstDate = Format(DateLibrary.ConvertDateInternalToVB(txtFirstDate.Text, ""), "yyyyMMdd")
        bPriceReached = False
        bExecuted = False
        bFirstFile = True

        ' This stays as the result if no record ever crosses the pivot.
        li.SubItems(8).Text = "No Trade"
        ' Errors from the reader do not throw; instead Err.Number is checked after opening the
        ' security and after seeking.
        On Error Resume Next
        mlIntraday.OpenDirectory(Main.gsIntraday)
        mlIntraday.OpenSecurityBySymbol(sScripName)
        If Err.Number <> 0 Then
            li.SubItems(8).Text = "N: Err"
            mlIntraday.CloseSecurity()
            mlIntraday.CloseDirectory()
            Return False
        End If
        mlIntraday.SeekToDate(sFirstDate)
        If Err.Number <> 0 Then
            li.ForeColor = Color.Black
            li.SubItems(8).Text = "N: No date"
            mlIntraday.CloseSecurity()
            mlIntraday.CloseDirectory()
            Return False
        Else
            ' Reads forward from the seek point, but only records whose date equals the chosen day
            ' are evaluated.
            Do While mlIntraday.iSeRecordsLeft > 0
                mlIntraday.ReadDay()
                If mlIntraday.iSeDate = Val(sFirstDate) Then
                    ' The first record of the day rejects the trade if price has already moved
                    ' past the pivot. For a buy with pivot 105, a first close of 106 ends with "N:
                    ' op>buy price 106".
                    If bFirstFile Then
                        If li.SubItems(3).Text = "B" Then
                            If mlIntraday.dSeClose > Val(li.SubItems(4).Text) Then
                                li.ForeColor = Color.Black
                                li.SubItems(8).Text = "N: op>buy price " & mlIntraday.dSeClose.ToString
                                mlIntraday.CloseSecurity()
                                mlIntraday.CloseDirectory()
                                Return False
                            End If
                        Else
                            If mlIntraday.dSeClose < Val(li.SubItems(4).Text) Then
                                li.ForeColor = Color.Black
                                li.SubItems(8).Text = "N: op<sell price " & mlIntraday.dSeClose.ToString
                                mlIntraday.CloseSecurity()
                                mlIntraday.CloseDirectory()
                                Return False
                            End If
                        End If
                        bFirstFile = False
                    End If
                    ' Get the buy/sell price first
                    If Not bExecuted Then
                        If mlIntraday.iSeTime < 152500 Then
                            ' A buy enters when the close rises above the pivot; a sell enters
                            ' when it falls below.
                            If li.SubItems(3).Text = "B" Then
                                If mlIntraday.dSeClose > Val(li.SubItems(4).Text) Then
                                    bExecuted = True
                                    li.SubItems(8).Text = "Y"
                                    li.SubItems(9).Text = mlIntraday.dSeClose.ToString
                                    li.SubItems(10).Text = RetTime(mlIntraday.iSeTime)
                                    bPriceReached = True
                                End If
                            Else
                                If mlIntraday.dSeClose < Val(li.SubItems(4).Text) Then
                                    bExecuted = True
                                    li.SubItems(8).Text = "Y"
                                    li.SubItems(9).Text = mlIntraday.dSeClose.ToString
                                    li.SubItems(10).Text = RetTime(mlIntraday.iSeTime)
                                    bPriceReached = True
                                End If
                            End If
                        End If
                    Else
                        ' Check for the Target1, Target2 and Stoploss
                        If mlIntraday.iSeTime < 152500 Then
                            If li.SubItems(3).Text = "B" Then
                                If mlIntraday.dSeClose >= Val(li.SubItems(7).Text) Then
                                    li.SubItems(11).Text = "C T2"
                                    li.SubItems(12).Text = mlIntraday.dSeClose.ToString
                                    li.SubItems(13).Text = RetTime(mlIntraday.iSeTime)
                                    Exit Do
                                ElseIf mlIntraday.dSeClose >= Val(li.SubItems(6).Text) Then
                                    li.SubItems(11).Text = "C T1"
                                    li.SubItems(12).Text = mlIntraday.dSeClose.ToString
                                    li.SubItems(13).Text = RetTime(mlIntraday.iSeTime)
                                    Exit Do
                                ElseIf mlIntraday.dSeClose <= Val(li.SubItems(5).Text) Then
                                    li.SubItems(11).Text = "C SL"
                                    li.SubItems(12).Text = mlIntraday.dSeClose.ToString
                                    li.SubItems(13).Text = RetTime(mlIntraday.iSeTime)
                                    Exit Do
                                End If
                            Else
                                ' For a sell, the comparisons are reversed: targets are hit at or
                                ' below S2 and S1, and the stop-loss at or above R1.
                                If mlIntraday.dSeClose <= Val(li.SubItems(7).Text) Then
                                    li.SubItems(11).Text = "C T2"
                                    li.SubItems(12).Text = mlIntraday.dSeClose.ToString
                                    li.SubItems(13).Text = RetTime(mlIntraday.iSeTime)
                                    Exit Do
                                ElseIf mlIntraday.dSeClose <= Val(li.SubItems(6).Text) Then
                                    li.SubItems(11).Text = "C T1"
                                    li.SubItems(12).Text = mlIntraday.dSeClose.ToString
                                    li.SubItems(13).Text = RetTime(mlIntraday.iSeTime)
                                    Exit Do
                                ElseIf mlIntraday.dSeClose >= Val(li.SubItems(5).Text) Then
                                    li.SubItems(11).Text = "C SL"
                                    li.SubItems(12).Text = mlIntraday.dSeClose.ToString
                                    li.SubItems(13).Text = RetTime(mlIntraday.iSeTime)
                                    Exit Do
                                End If
                            End If
                        Else
                            ' At or after 152500 each record overwrites the "FC" close, without
                            ' leaving the loop, so the last record of the day keeps its price and
                            ' time.
                            If li.SubItems(3).Text = "B" Then
                                li.SubItems(11).Text = "FC"
                                li.SubItems(12).Text = mlIntraday.dSeClose.ToString
                                li.SubItems(13).Text = RetTime(mlIntraday.iSeTime)
                            Else
                                li.SubItems(11).Text = "FC"
                                li.SubItems(12).Text = mlIntraday.dSeClose.ToString
                                li.SubItems(13).Text = RetTime(mlIntraday.iSeTime)
                            End If
                        End If
                    End If
                End If
            Loop
        End If
        ' Rows where no entry happened are turned black, so only executed trades keep their green
        ' or red colour.
        If Not bPriceReached Then
            li.ForeColor = Color.Black
        End If
        mlIntraday.CloseSecurity()
        mlIntraday.CloseDirectory()
        Return True
    End Function
    Private Function RetTime(ByVal iTime As Integer) As String
        ' The time is read as HHMMSS. A five-digit value such as 93000 gets a leading zero to
        ' become "093000", and the result is "09:30".
        Dim sTime As String = iTime.ToString
        If sTime.Length <> 6 Then
            sTime = "0" & sTime
        End If
        Return sTime.Substring(0, 2) & ":" & sTime.Substring(2, 2)
    End Function

    Private Sub cmdCopy2Clip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy2Clip.Click
        ' Copies the list's current contents, including any computed result columns, to the
        ' clipboard.
        General.CopyListToClipboard(lvGroupItems)
    End Sub
End Class
