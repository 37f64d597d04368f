' Backtests a swing trading signal on NIFTY or BANKNIFTY near-month futures data and lists the
' resulting trades in a list view. DataDownloaded runs the SIGNAL_1001 formula over the bars and
' walks them in order with a small position state machine. It adds rows for entries, square-offs
' on reversal and partial profit bookings, and ends with a row for the latest close. The Execute
' button starts that run, Copy passes the list to CopyListToClipboard, and Close sets DialogResult
' to Cancel. AddToList adds each row and scrolls it into view.
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance

Public Class SwingAssist
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Each row starts with the date text. Callers then append five subitems in the order close,
    ''' action, gain percent, remarks and points, so every row lines up under the same columns.
    ''' </summary>
    Private Function AddToList(ByVal sText As String) As ListViewItem
        Dim lvItem As ListViewItem
        lvItem = lvSignals.Items.Add(sText)
        lvItem.Focused = True
        lvItem.EnsureVisible()
        Return lvItem
    End Function

    Public Sub DataDownloaded()
        Dim lvItem As ListViewItem
        Dim dEntryPrice As Double = 0
        Dim iBookProfitCounter As Integer = 0
        Dim dGLP As Double = 0
        Dim dPts As Double = 0
        Dim iQty As Integer = 0
        lvSignals.Items.Clear()

        PluginManager.Load(FormulaHelper.Root & "Plugins\")
        Dim sScriptName As String

        If rbNifty.Checked = True Then
            sScriptName = "NIFTY"
        Else
            sScriptName = "BANKNIFTY"
        End If
        Dim swingFormula As FormulaBase
        swingFormula = FormulaBase.GetFormulaByName("SIGNAL_1001")

        ' Data comes from the NearMonth folder under gsMainPath, looked up by the chosen symbol.
        ' The first formula output, package(0), holds the signal for each bar: 1 means buy, 2
        ' means sell, and any other value means no signal.
        Dim manager As New MSDataManager(gsMainPath & "\NSEFutures\NearMonth")
        Dim provider As IDataProvider = manager(sScriptName)
        Dim package As FormulaPackage = swingFormula.Run(provider)

        Dim fdSignal As FormulaData = package(package.Count - 1)

        Dim sCurrentEntryExit As String = ""
        ' sCurrentEntryExit holds the open position: empty before the first signal, then B for
        ' long or S for short. Once a position opens it never becomes empty again, because every
        ' later opposite signal reverses the position instead of closing it flat.
        For i As Integer = 0 To provider.Count - 1
            If sCurrentEntryExit = "" Then
                'No active position, so checking for entry position
                If package(0)(i) = 1 Then
                    sCurrentEntryExit = "B"
                    dEntryPrice = provider("CLOSE")(i)
                    iBookProfitCounter = 0
                    lvItem = AddToList(Format(DateTime.FromOADate(provider("DATE")(i)), "dd.MM.yyyy"))
                    lvItem.SubItems.Add(Format(provider("CLOSE")(i), "0.00"))
                    lvItem.SubItems.Add("BUY")
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add("")
                    lvItem.ForeColor = Color.Green

                    ' Each new position starts with 200 units. Partial bookings reduce this, and
                    ' the square-off multiplies its points by whatever quantity remains.
                    iQty = 200
                ElseIf package(0)(i) = 2 Then
                    sCurrentEntryExit = "S"
                    dEntryPrice = provider("CLOSE")(i)
                    iBookProfitCounter = 0
                    lvItem = AddToList(Format(DateTime.FromOADate(provider("DATE")(i)), "dd.MM.yyyy"))
                    lvItem.SubItems.Add(Format(provider("CLOSE")(i), "0.00"))
                    lvItem.SubItems.Add("SELL")
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add("")
                    lvItem.ForeColor = Color.Red

                    iQty = 200
                End If
            Else
                If sCurrentEntryExit = "B" And package(0)(i) = 2 Then
                    ' Current Exit = Square Off and New Entry = Sell
                    dGLP = 0
                    dPts = 0
                    ' For a long, gain is the rise over the entry price. Entry 100 and close 104
                    ' give 4% and 4 points, and with 150 units left the points column shows
                    ' 600.00.
                    dGLP = ((provider("CLOSE")(i) - dEntryPrice) / dEntryPrice) * 100
                    dPts = provider("CLOSE")(i) - dEntryPrice
                    sCurrentEntryExit = "S"
                    dEntryPrice = provider("CLOSE")(i)
                    iBookProfitCounter = 0
                    lvItem = AddToList(Format(DateTime.FromOADate(provider("DATE")(i)), "dd.MM.yyyy"))
                    lvItem.SubItems.Add(Format(provider("CLOSE")(i), "0.00"))
                    lvItem.SubItems.Add("Square Off")
                    ' A zero gain is shown as a blank cell rather than 0.00.
                    If dGLP = 0 Then
                        lvItem.SubItems.Add("") 'GLP
                    Else
                        lvItem.SubItems.Add(Format(dGLP, "0.00")) 'GLP
                    End If
                    lvItem.SubItems.Add("") 'Remarks
                    lvItem.SubItems.Add(Format(dPts * iQty, "0.00")) 'Points
                    lvItem.ForeColor = Color.Red

                    lvItem = AddToList(Format(DateTime.FromOADate(provider("DATE")(i)), "dd.MM.yyyy"))
                    lvItem.SubItems.Add(Format(provider("CLOSE")(i), "0.00"))
                    lvItem.SubItems.Add("SELL")
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add("")
                    lvItem.ForeColor = Color.Red

                    iQty = 200
                ElseIf sCurrentEntryExit = "S" And package(0)(i) = 1 Then
                    ' Current Exit = Square Off and New Entry = Buy
                    dGLP = 0
                    dPts = 0
                    ' For a short, the percentage is taken against the entry price.
                    ' Entry 100 and close 95 give 5%.
                    dGLP = ((dEntryPrice - provider("CLOSE")(i)) / dEntryPrice) * 100
                    dPts = dEntryPrice - provider("CLOSE")(i)
                    sCurrentEntryExit = "B"
                    dEntryPrice = provider("CLOSE")(i)
                    iBookProfitCounter = 0
                    lvItem = AddToList(Format(DateTime.FromOADate(provider("DATE")(i)), "dd.MM.yyyy"))
                    lvItem.SubItems.Add(Format(provider("CLOSE")(i), "0.00"))
                    lvItem.SubItems.Add("Square Off")
                    If dGLP = 0 Then
                        lvItem.SubItems.Add("") 'GLP
                    Else
                        lvItem.SubItems.Add(Format(dGLP, "0.00")) 'GLP
                    End If
                    lvItem.SubItems.Add("") 'Remarks
                    lvItem.SubItems.Add(Format(dPts * iQty, "0.00")) 'Points
                    lvItem.ForeColor = Color.Green

                    lvItem = AddToList(Format(DateTime.FromOADate(provider("DATE")(i)), "dd.MM.yyyy"))
                    lvItem.SubItems.Add(Format(provider("CLOSE")(i), "0.00"))
                    lvItem.SubItems.Add("BUY")
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add("")
                    lvItem.ForeColor = Color.Green

                    iQty = 200
                Else
                    'No change order
                    dGLP = 0
                    dPts = 0
                    ' Only a favourable move counts here. An adverse move leaves dGLP at 0, so no
                    ' booking happens while the position is losing.
                    If sCurrentEntryExit = "B" And dEntryPrice < provider("CLOSE")(i) Then
                        dGLP = ((provider("CLOSE")(i) - dEntryPrice) / dEntryPrice) * 100
                        dPts = provider("CLOSE")(i) - dEntryPrice
                    ElseIf sCurrentEntryExit = "S" And dEntryPrice > provider("CLOSE")(i) Then
                        dGLP = Math.Abs(((provider("CLOSE")(i) - dEntryPrice) / dEntryPrice) * 100)
                        dPts = Math.Abs(provider("CLOSE")(i) - dEntryPrice)
                    End If
                    ' Two profit tiers each book 50 units. The first fires at 2% up to under 5%
                    ' when nothing has been booked yet, and the second at 5% up to under 10% after
                    ' the first. A long entered at 100 with a close of 103 gives 3% and 3 points,
                    ' a row showing 150.00, and 150 units left. A jump from under 2% straight to
                    ' 5% or more books nothing, because the second tier needs the counter at 1.
                    ' Gains of 10% or more match neither tier.
                    If dGLP >= 2 And dGLP < 5 And iBookProfitCounter = 0 Then
                        lvItem = AddToList(Format(DateTime.FromOADate(provider("DATE")(i)), "dd.MM.yyyy"))
                        lvItem.SubItems.Add(Format(provider("CLOSE")(i), "0.00"))
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add(Format(dGLP, "0.00"))
                        lvItem.SubItems.Add("Book 25% Profit")
                        lvItem.SubItems.Add(Format(dPts * 50, "0.00"))

                        iQty = iQty - 50
                        iBookProfitCounter = iBookProfitCounter + 1
                    ElseIf dGLP >= 5 And dGLP < 10 And iBookProfitCounter = 1 Then
                        lvItem = AddToList(Format(DateTime.FromOADate(provider("DATE")(i)), "dd.MM.yyyy"))
                        lvItem.SubItems.Add(Format(provider("CLOSE")(i), "0.00"))
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add(Format(dGLP, "0.00"))
                        lvItem.SubItems.Add("Book 25% Profit")
                        lvItem.SubItems.Add(Format(dPts * 50, "0.00"))

                        iQty = iQty - 50
                        iBookProfitCounter = iBookProfitCounter + 1
                    End If
                End If
            End If
        Next i

        ' After the walk, a blue row shows the last bar's date, with its close in the remarks
        ' column as the current market price.
        lvItem = AddToList(Format(DateTime.FromOADate(provider("DATE")(provider.Count - 1)), "dd.MM.yyyy"))
        lvItem.SubItems.Add("")
        lvItem.SubItems.Add("")
        lvItem.SubItems.Add("")
        lvItem.SubItems.Add("CMP: " & Format(provider("CLOSE")(provider.Count - 1), "0.00"))
        lvItem.SubItems.Add("")
        lvItem.ForeColor = Color.Blue

        ' Selecting the last row, which is the current price row, and focusing the list leaves the
        ' view at the end of the list.
        If lvSignals.Items.Count > 0 Then
            lvSignals.Items(lvSignals.Items.Count - 1).Selected = True
            lvSignals.Focus()
        End If

    End Sub

    Private Sub cmdCopyToClipboard_Click(sender As Object, e As EventArgs) Handles cmdCopyToClipboard.Click
        Call CopyListToClipboard(lvSignals)
    End Sub

    Private Sub cmdExecute_Click(sender As Object, e As EventArgs) Handles cmdExecute.Click
        DataDownloaded()
    End Sub
End Class
