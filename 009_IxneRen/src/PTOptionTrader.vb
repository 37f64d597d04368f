' Scans today's 15-minute bars of a pair of NIFTY call (CE) and put (PE) option contracts, turns
' the output of two named formulas into entry and exit signals, and shows them in a buy grid and a
' sell grid. DataDownloaded picks strikes from the 09:20 NIFTY_SPOT value, resolves the contract
' symbols, runs the formulas and replays the bars through a small position state machine that only
' ever edits the newest row, at index 0. When that row changes, UploadOptionTrader replaces the
' matching database table with the grid contents and a sound plays. The symbols found by
' DataDownloaded stay in fields that the square-off and chart buttons read, so Start must run
' before them.
Imports System.Data.SqlClient
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports BELRATO.GeneralLibrary
Imports BELRATO.DataLibrary
Imports BELRATO.SQLDbLibrary

Public Class PTOptionTrader
    ''' <summary>
    ''' Strikes chosen by the last DataDownloaded run. They are shared by both the buy and sell
    ''' passes and copied into each new signal row.
    ''' </summary>
    Dim dPE, dCE As Double
    ''' <summary>
    ''' Cut-off as zero-padded "HH:mm" text. Plain string comparison orders such times correctly, so
    ''' "15:30" &gt;= "15:15" is true. No entry opens at or after it, and any open position is
    ''' closed on the first bar that reaches it.
    ''' </summary>
    Dim sEndTime As String = "15:15"

    ''' <summary>
    ''' Holds a date, time and close for the CE side and the PE side together, one set of fields per
    ''' option type.
    ''' </summary>
    Public Class ProcessData
        Public CETickDate As String
        Public CETickTime As String
        Public CEClose As Double

        Public PETickDate As String
        Public PETickTime As String
        Public PEClose As Double
    End Class

    ''' <summary>
    ''' Puts a new row at the top of the buy or sell grid, so Items(0) is always the most recent
    ''' signal. The rest of the code relies on this when it updates or squares off the open
    ''' position. The Count = 0 branch only makes the first row an Add rather than an Insert at 0.
    ''' </summary>
    Private Function AddToList(ByVal sText As String, ByVal bBuy As Boolean) As ListViewItem
        If bBuy = True Then
            If lvBuySignals.Items.Count = 0 Then
                Return lvBuySignals.Items.Add(sText)
            Else
                Return lvBuySignals.Items.Insert(0, sText)
            End If
        Else
            If lvSellSignals.Items.Count = 0 Then
                Return lvSellSignals.Items.Add(sText)
            Else
                Return lvSellSignals.Items.Insert(0, sText)
            End If

        End If

    End Function
    ''' <summary>
    ''' Rebuilds one grid from today's bars: bBuy True fills the buy grid, False the sell grid. It
    ''' exits early without touching the grid if the spot value is missing. It stops with a message
    ''' if either contract has no data under its expiry-day or previous-day symbol.
    ''' </summary>
    Public Sub DataDownloaded(ByVal bBuy As Boolean)
        Dim dNiftySpot As Double

        Dim oCollDates As New Collection
        Dim oProcessData As ProcessData = Nothing
        Dim iLstViewColNumber As Integer = 1
        Dim iLstViewColPerformance As Integer = 2
        Dim lvTargetList As ListView = Nothing

        ' The formulas' first output line is compared with these numbers. On the buy pass a value
        ' of 1 opens a trade and 2 closes it; on the sell pass the two roles swap, so the same
        ' formula drives both grids.
        If bBuy = True Then
            iLstViewColNumber = 1
            iLstViewColPerformance = 2
            lvTargetList = lvBuySignals
        Else
            iLstViewColNumber = 2
            iLstViewColPerformance = 1
            lvTargetList = lvSellSignals
        End If

        ' The 09:20 spot of the current day fixes the strikes. If no tick is found, dNiftySpot
        ' stays 0 and the method leaves at the next check.
        GetSpecifyTickValue("NIFTY_SPOT", Format(Now, "yyyyMMdd"), "09:20", dNiftySpot)

        If dNiftySpot <= 0 Then
            Exit Sub
        End If

        Dim sValue As String
        Dim iRemainder As Integer
        ' The strike choice depends on the last two whole digits of the spot. For example, 22437.8
        ' truncates to "22437", giving 37 and the first branch, with CE and PE on the same strike.
        ' 22452 gives 52 and the second branch, where PE sits 100 below CE. 22475 gives 75 and the
        ' third branch.
        sValue = Math.Truncate(dNiftySpot).ToString
        iRemainder = sValue.Substring(sValue.Length - 2)
        If iRemainder < 40 Then
            dCE = RoundToNearest100(dNiftySpot, False)
            dPE = dCE
        ElseIf iRemainder < 60 Then
            dCE = RoundToNearest100(dNiftySpot, True)
            dPE = dCE - 100
        Else
            dCE = RoundToNearest100(Val(sValue), True)
            dPE = dCE
        End If

        lblCE.Text = "CE:" & dCE.ToString
        lblPE.Text = "PE:" & dPE.ToString
        lblSpot.Text = "Spot: " & dNiftySpot.ToString

        ' BeginUpdate stops the grid from repainting while it is cleared and refilled. Each exit
        ' path below must call EndUpdate first, which is why the error returns call it before
        ' leaving.
        lvTargetList.BeginUpdate()
        lvTargetList.Items.Clear()

        Dim oProvider As Easychart.Finance.DataProvider.IDataProvider = Nothing
        Dim oIDCon As DBDataManager = New DBDataManager
        Dim oIDConPE As DBDataManager = New DBDataManager
        PluginManager.Load(FormulaHelper.Root & "Plugins\")

        ' Contract symbols are "NIFTY-", then the expiry date formatted ddMMMyyyy, then the strike
        ' and the option type. The expiry comes from GetLastThursdayOfMonth for the current month.
        Dim dtThurOfMonth As DateTime = GetLastThursdayOfMonth(Now.Year, Now.Month)
        Dim sCEStock As String = "NIFTY-" & Format(dtThurOfMonth, "ddMMMyyyy") & "-" & dCE.ToString & "-CE"
        Dim sPEStock As String = "NIFTY-" & Format(dtThurOfMonth, "ddMMMyyyy") & "-" & dPE.ToString & "-PE"
        ' This lookup only tests whether data exists under the symbol. If nothing is returned, the
        ' symbol is rebuilt with the day before that Thursday and tried once more.
        oProvider = oIDCon.Item(sCEStock)
        If oProvider Is Nothing Then
            sCEStock = "NIFTY-" & Format(dtThurOfMonth.AddDays(-1), "ddMMMyyyy") & "-" & dCE.ToString & "-CE"
            oProvider = oIDCon.Item(sCEStock)
            If oProvider Is Nothing Then
                lvTargetList.EndUpdate()
                MsgBox("Stock data not available: " & sCEStock)
                Exit Sub
            End If
        End If

        oProvider = Nothing

        oProvider = oIDConPE.Item(sPEStock)
        If oProvider Is Nothing Then
            sPEStock = "NIFTY-" & Format(dtThurOfMonth.AddDays(-1), "ddMMMyyyy") & "-" & dPE.ToString & "-PE"
            oProvider = oIDConPE.Item(sPEStock)
            If oProvider Is Nothing Then
                lvTargetList.EndUpdate()
                MsgBox("Stock data not available: " & sPEStock)
                Exit Sub
            End If
        End If

        ' Kept for cmdSquareOff_Click and cmdOpen_Click, which need the resolved symbols after
        ' this method returns.
        msCEStock = sCEStock
        msPEStock = sPEStock

        ' SIGNAL_1001 supplies the bar-by-bar entry and exit values. SIGNALCONT_1001 is consulted
        ' only on the 09:30 bar, when the main formula gives no entry there.
        Dim oFormula As FormulaBase = FormulaBase.GetFormulaByName("SIGNAL_1001")
        Dim oFmlaCont As FormulaBase = FormulaBase.GetFormulaByName("SIGNALCONT_1001")

        Dim oCEprov, oPEprov As DataProvider.IDataProvider

        ' The providers are fetched again and switched to 15-minute bars before the formulas run,
        ' so the formula outputs line up bar for bar with the provider's DATE and CLOSE series.
        oCEprov = oIDCon.Item(sCEStock)
        oPEprov = oIDConPE.Item(sPEStock)
        If oCEprov IsNot Nothing Then
            oCEprov.DataCycle.CycleBase = DataCycleBase.MINUTE
            oCEprov.DataCycle.Repeat = 15
        End If
        If oPEprov IsNot Nothing Then
            oPEprov.DataCycle.CycleBase = DataCycleBase.MINUTE
            oPEprov.DataCycle.Repeat = 15
        End If

        Dim oFd, oFdCf, oFdPE, oFdCfPE As FormulaData
        Dim dtDate As Date

        Dim oPackageCE As FormulaPackage = oFormula.Run(oCEprov)
        oFd = oPackageCE(oPackageCE.Count - 1)
        Dim oPackageCECont As FormulaPackage = oFmlaCont.Run(oCEprov)
        oFdCf = oPackageCECont(oPackageCECont.Count - 1)

        Dim oPackagePE As FormulaPackage = oFormula.Run(oPEprov)
        oFdPE = oPackagePE(oPackagePE.Count - 1)
        Dim oPackagePECont As FormulaPackage = oFmlaCont.Run(oPEprov)
        oFdCfPE = oPackagePECont(oPackagePECont.Count - 1)

        Dim x As Integer
        Dim iCETickStartPosition, iPETickStartPosition As Integer

        Dim iPETickCount As Integer

        iCETickStartPosition = -1

        ' Finds the bar stamped today at 09:30 by matching formatted text. If the series has no
        ' such bar, the position stays -1 and no signals are produced.
        For x = 0 To oCEprov.Count - 1
            dtDate = Date.FromOADate(oCEprov("DATE")(x))
            If Format(dtDate, "dd.MM.yyyy HH:mm") = Format(Now, "dd.MM.yyyy") & " 09:30" Then
                iCETickStartPosition = x
                Exit For
            End If
        Next

        iPETickStartPosition = -1

        For x = 0 To oPEprov.Count - 1
            dtDate = Date.FromOADate(oPEprov("DATE")(x))
            If Format(dtDate, "dd.MM.yyyy HH:mm") = Format(Now, "dd.MM.yyyy") & " 09:30" Then
                iPETickStartPosition = x
                Exit For
            End If
        Next

        ' Starts one before the PE 09:30 bar because it is incremented at the top of each pass.
        ' The PE index therefore advances in step with the CE index x, which assumes both series
        ' have a bar at each same time after 09:30.
        iPETickCount = iPETickStartPosition - 1

        Dim sSignalOn As String = ""

        Dim oListViewItem As ListViewItem

        ' All bar times and row data below come from the CE series; the PE series is read only
        ' through iPETickCount.
        If iCETickStartPosition <> -1 And iPETickStartPosition <> -1 Then
            For x = iCETickStartPosition To oCEprov.Count - 1
                iPETickCount = iPETickCount + 1

                If Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm") = "14:00" Then
                    Debug.Print("a")
                End If

                ' Only bars on a quarter-hour mark, or at or past the cut-off, are evaluated. With
                ' the 15-minute cycle set above, this normally means every bar.
                If Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm").EndsWith("15") Or _
                    Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm").EndsWith("30") Or _
                    Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm").EndsWith("45") Or _
                    Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm").EndsWith("00") Or _
                    Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm") >= sEndTime Then

                    'a position closed on this bar is followed by a check for a new signal on the same bar
                    Do
                        ' sSignalOn is the position state: "" means flat, "CB" means a CE trade is
                        ' open and "PB" means a PE trade is open. When both sides signal on the
                        ' same bar, CE is checked first and wins.
                        If sSignalOn = "" Then
                            If oPackageCE(0)(x) = iLstViewColNumber And Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm") < sEndTime Then
                                sSignalOn = "CB"
                                ' Row layout: time as the item text, then strike, option type,
                                ' BUY/SELL, entry close and the quantity from txtQuantity. Six
                                ' empty cells follow, which the target and square-off steps fill
                                ' later through the col*.Index columns.
                                oListViewItem = AddToList(Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm"), bBuy)
                                ' Turning off the item style lets single cells such as the target
                                ' and square-off prices get their own green or red colour.
                                oListViewItem.UseItemStyleForSubItems = False
                                oListViewItem.SubItems.Add(dCE.ToString)
                                oListViewItem.SubItems.Add("CE")
                                If iLstViewColNumber = 1 Then
                                    oListViewItem.SubItems.Add("BUY")
                                Else
                                    oListViewItem.SubItems.Add("SELL")
                                End If
                                oListViewItem.SubItems.Add(oCEprov("CLOSE")(x))
                                oListViewItem.SubItems.Add(txtQuantity.Text)
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                            ElseIf oPackagePE(0)(iPETickCount) = iLstViewColNumber And Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm") < sEndTime Then
                                sSignalOn = "PB"
                                oListViewItem = AddToList(Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm"), bBuy)
                                oListViewItem.UseItemStyleForSubItems = False
                                oListViewItem.SubItems.Add(dPE.ToString)
                                oListViewItem.SubItems.Add("PE")
                                If iLstViewColNumber = 1 Then
                                    oListViewItem.SubItems.Add("BUY")
                                Else
                                    oListViewItem.SubItems.Add("SELL")
                                End If
                                oListViewItem.SubItems.Add(oPEprov("CLOSE")(iPETickCount))
                                oListViewItem.SubItems.Add(txtQuantity.Text)
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                                oListViewItem.SubItems.Add("")
                            End If
                            '09:30
                            If Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm") = "09:30" Then
                                If sSignalOn = "" Then
                                    If oPackageCECont(0)(x) = iLstViewColNumber And Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm") < sEndTime Then
                                        sSignalOn = "CB"
                                        oListViewItem = AddToList(Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm"), bBuy)
                                        oListViewItem.UseItemStyleForSubItems = False
                                        oListViewItem.SubItems.Add(dCE.ToString)
                                        oListViewItem.SubItems.Add("CE")
                                        If iLstViewColNumber = 1 Then
                                            oListViewItem.SubItems.Add("BUY")
                                        Else
                                            oListViewItem.SubItems.Add("SELL")
                                        End If
                                        oListViewItem.SubItems.Add(oCEprov("CLOSE")(x))
                                        oListViewItem.SubItems.Add(txtQuantity.Text)
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                    ElseIf oPackagePECont(0)(iPETickCount) = iLstViewColNumber And Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm") < sEndTime Then
                                        sSignalOn = "PB"
                                        oListViewItem = AddToList(Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm"), bBuy)
                                        oListViewItem.UseItemStyleForSubItems = False
                                        oListViewItem.SubItems.Add(dPE.ToString)
                                        oListViewItem.SubItems.Add("PE")
                                        If iLstViewColNumber = 1 Then
                                            oListViewItem.SubItems.Add("BUY")
                                        Else
                                            oListViewItem.SubItems.Add("SELL")
                                        End If
                                        oListViewItem.SubItems.Add(oPEprov("CLOSE")(iPETickCount))
                                        oListViewItem.SubItems.Add(txtQuantity.Text)
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                        oListViewItem.SubItems.Add("")
                                    End If
                                End If
                            End If
                            ' Leaving here ends the work for this bar. The exit branches below do
                            ' not leave, so after a close the loop runs once more with sSignalOn
                            ' empty and can open a new trade on the same bar.
                            Exit Do
                        ElseIf sSignalOn = "CB" And (oPackageCE(0)(x) = iLstViewColPerformance Or Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm") >= sEndTime) Then
                            sSignalOn = ""
                            Dim oLI As ListViewItem = lvTargetList.Items(0)
                            oLI.SubItems(colSqOffTime.Index).Text = Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm")
                            oLI.SubItems(colSqOffPrice.Index).Text = oCEprov("CLOSE")(x)
                            ' Colour shows profit for the side taken. On the buy grid a square-off
                            ' price above the entry is green; on the sell grid a price below the
                            ' entry is green. An equal price leaves the colour unchanged.
                            If iLstViewColNumber = 1 Then
                                If Val(oLI.SubItems(colSqOffPrice.Index).Text) > oLI.SubItems(colPrice.Index).Text Then
                                    oLI.SubItems(colSqOffPrice.Index).ForeColor = Color.Green
                                ElseIf Val(oLI.SubItems(colSqOffPrice.Index).Text) < oLI.SubItems(colPrice.Index).Text Then
                                    oLI.SubItems(colSqOffPrice.Index).ForeColor = Color.Red
                                End If

                            Else
                                If Val(oLI.SubItems(colSqOffPrice.Index).Text) < oLI.SubItems(colPrice.Index).Text Then
                                    oLI.SubItems(colSqOffPrice.Index).ForeColor = Color.Green
                                ElseIf Val(oLI.SubItems(colSqOffPrice.Index).Text) > oLI.SubItems(colPrice.Index).Text Then
                                    oLI.SubItems(colSqOffPrice.Index).ForeColor = Color.Red
                                End If
                            End If
                        ElseIf sSignalOn = "PB" And (oPackagePE(0)(iPETickCount) = iLstViewColPerformance Or Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm") >= sEndTime) Then
                            sSignalOn = ""
                            Dim oLI As ListViewItem = lvTargetList.Items(0)
                            oLI.SubItems(colSqOffTime.Index).Text = Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm")
                            oLI.SubItems(colSqOffPrice.Index).Text = oPEprov("CLOSE")(iPETickCount)
                            If iLstViewColNumber = 1 Then
                                If Val(oLI.SubItems(colSqOffPrice.Index).Text) > oLI.SubItems(colPrice.Index).Text Then
                                    oLI.SubItems(colSqOffPrice.Index).ForeColor = Color.Green
                                ElseIf Val(oLI.SubItems(colSqOffPrice.Index).Text) < oLI.SubItems(colPrice.Index).Text Then
                                    oLI.SubItems(colSqOffPrice.Index).ForeColor = Color.Red
                                End If
                            Else
                                If Val(oLI.SubItems(colSqOffPrice.Index).Text) < oLI.SubItems(colPrice.Index).Text Then
                                    oLI.SubItems(colSqOffPrice.Index).ForeColor = Color.Green
                                ElseIf Val(oLI.SubItems(colSqOffPrice.Index).Text) > oLI.SubItems(colPrice.Index).Text Then
                                    oLI.SubItems(colSqOffPrice.Index).ForeColor = Color.Red
                                End If
                            End If
                        Else
                            ' This branch is reached while a trade is open and no exit fired on
                            ' this bar. It checks price targets only until the second target cell
                            ' is filled, so each row records at most one hit per target.
                            If lvTargetList.Items(0).SubItems(col25P2.Index).Text = "" Then
                                Dim dLivePricePosition As Double = 0
                                Dim bCalculate As Boolean = True
                                Dim CurrentTime As String = ""

                                If sSignalOn = "CB" Then
                                    dLivePricePosition = oCEprov("CLOSE")(x)
                                    CurrentTime = Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm")
                                ElseIf sSignalOn = "PB" Then
                                    dLivePricePosition = oPEprov("CLOSE")(iPETickCount)
                                    CurrentTime = Format(Date.FromOADate(oCEprov("DATE")(x)), "HH:mm")
                                Else
                                    bCalculate = False
                                End If
                                If bCalculate Then
                                    Dim dPrice As Double = Val(lvTargetList.Items(0).SubItems(colPrice.Index).Text)
                                    ' Targets are tested in order. The first uses 5 percent from
                                    ' the entry price and the second uses 10 percent, and the
                                    ' second is only checked after the first cell has a value. On
                                    ' the buy grid the live close must reach AddPercent of the
                                    ' entry; on the sell grid it must fall to SubstractPercent of
                                    ' the entry.
                                    If lvTargetList.Items(0).SubItems(col25P1.Index).Text = "" Then
                                        If iLstViewColNumber = 1 Then
                                            dPrice = AddPercent(dPrice, 5)
                                            If dLivePricePosition >= dPrice Then
                                                lvTargetList.Items(0).SubItems(col25P1.Index).Text = Format(dLivePricePosition, "0.00")
                                                lvTargetList.Items(0).SubItems(col25P1Time.Index).Text = CurrentTime
                                                If Val(lvTargetList.Items(0).SubItems(col25P1.Index).Text) > lvTargetList.Items(0).SubItems(colPrice.Index).Text Then
                                                    lvTargetList.Items(0).SubItems(col25P1.Index).ForeColor = Color.Green
                                                ElseIf Val(lvTargetList.Items(0).SubItems(col25P1.Index).Text) < lvTargetList.Items(0).SubItems(colPrice.Index).Text Then
                                                    lvTargetList.Items(0).SubItems(col25P1.Index).ForeColor = Color.Red
                                                End If
                                            End If
                                        Else
                                            dPrice = SubstractPercent(dPrice, 5)
                                            If dLivePricePosition <= dPrice Then
                                                lvTargetList.Items(0).SubItems(col25P1.Index).Text = Format(dLivePricePosition, "0.00")
                                                lvTargetList.Items(0).SubItems(col25P1Time.Index).Text = CurrentTime
                                                If Val(lvTargetList.Items(0).SubItems(col25P1.Index).Text) < lvTargetList.Items(0).SubItems(colPrice.Index).Text Then
                                                    lvTargetList.Items(0).SubItems(col25P1.Index).ForeColor = Color.Green
                                                ElseIf Val(lvTargetList.Items(0).SubItems(col25P1.Index).Text) > lvTargetList.Items(0).SubItems(colPrice.Index).Text Then
                                                    lvTargetList.Items(0).SubItems(col25P1.Index).ForeColor = Color.Red
                                                End If
                                            End If
                                        End If
                                    Else
                                        If iLstViewColNumber = 1 Then
                                            dPrice = AddPercent(dPrice, 10)
                                            If dLivePricePosition >= dPrice Then
                                                lvTargetList.Items(0).SubItems(col25P2.Index).Text = Format(dLivePricePosition, "0.00")
                                                lvTargetList.Items(0).SubItems(col25P2Time.Index).Text = CurrentTime
                                                If Val(lvTargetList.Items(0).SubItems(col25P2.Index).Text) > lvTargetList.Items(0).SubItems(colPrice.Index).Text Then
                                                    lvTargetList.Items(0).SubItems(col25P2.Index).ForeColor = Color.Green
                                                ElseIf Val(lvTargetList.Items(0).SubItems(col25P2.Index).Text) < lvTargetList.Items(0).SubItems(colPrice.Index).Text Then
                                                    lvTargetList.Items(0).SubItems(col25P2.Index).ForeColor = Color.Red
                                                End If
                                            End If
                                        Else
                                            dPrice = SubstractPercent(dPrice, 10)
                                            If dLivePricePosition <= dPrice Then
                                                lvTargetList.Items(0).SubItems(col25P2.Index).Text = Format(dLivePricePosition, "0.00")
                                                lvTargetList.Items(0).SubItems(col25P2Time.Index).Text = CurrentTime
                                                If Val(lvTargetList.Items(0).SubItems(col25P2.Index).Text) < lvTargetList.Items(0).SubItems(colPrice.Index).Text Then
                                                    lvTargetList.Items(0).SubItems(col25P2.Index).ForeColor = Color.Green
                                                ElseIf Val(lvTargetList.Items(0).SubItems(col25P2.Index).Text) > lvTargetList.Items(0).SubItems(colPrice.Index).Text Then
                                                    lvTargetList.Items(0).SubItems(col25P2.Index).ForeColor = Color.Red
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            Exit Do
                        End If
                    Loop

                End If
            Next

        End If

        lvTargetList.EndUpdate()

        ' A fingerprint of the newest row is built by joining the trimmed text of its visible
        ' cells. Columns with width 0 are skipped, so changes in hidden cells do not count.
        If lvTargetList.Items.Count > 0 Then
            Dim sNewTriggerData As String = ""
            Dim oLstItem As ListViewItem = lvTargetList.Items(0)

            For x = 0 To oLstItem.SubItems.Count - 1
                If lvTargetList.Columns(x).Width <> 0 Then
                    sNewTriggerData = sNewTriggerData & Trim(oLstItem.SubItems(x).Text)
                End If
            Next

            If bBuy = True Then
                ' Uploads and plays a sound only when the newest row differs from the last one
                ' seen for this grid. Repeated runs with no new change stay silent.
                If sNewTriggerData <> msLastLineBuy Then
                    msLastLineBuy = sNewTriggerData
                    UploadOptionTrader(sCEStock, sPEStock, bBuy)
                    Try
                        Dim oSound As String
                        oSound = Main.gsINIPath & "OptionTrader.WAV"
                        ' A failure to play the sound is swallowed so it cannot stop the refresh.
                        PlaySound(oSound, 0, &H20000)
                    Catch ex As Exception
                    End Try

                End If
            Else
                If sNewTriggerData <> msLastLineSell Then
                    msLastLineSell = sNewTriggerData
                    UploadOptionTrader(sCEStock, sPEStock, bBuy)
                    Try
                        Dim oSound As String
                        oSound = Main.gsINIPath & "OptionTrader.WAV"
                        PlaySound(oSound, 0, &H20000)
                    Catch ex As Exception
                    End Try

                End If
            End If

        End If

        ' Shows when the grids were last rebuilt.
        lblTime.Text = Format(Now, "HH:mm")

    End Sub

    ''' <summary>
    ''' The resolved contract symbols and the last fingerprint for each grid. They persist between
    ''' calls, so one run can tell whether the newest row changed since the previous run.
    ''' </summary>
    Dim msCEStock As String = ""
    Dim msPEStock As String = ""
    Dim msLastLineBuy As String = ""
    Dim msLastLineSell As String = ""

    ''' <summary>
    ''' Replaces the whole OptionTrader or OptionTraderSell table with the rows of the matching
    ''' grid, using a single transaction. It does nothing unless OptionTraderUpload.txt exists under
    ''' gsINIPath.
    ''' </summary>
    Private Sub UploadOptionTrader(ByVal sCEStock As String, ByVal sPEStock As String, ByVal bBuy As Boolean)
        If My.Computer.FileSystem.FileExists(gsINIPath & "OptionTraderUpload.txt") = False Then
            Exit Sub
        End If

        Dim sql As String = ""

        Dim sSQLFields As String
        Dim sSQLInsertValues As String
        Dim oListItem As ListViewItem

        Dim oTransaction As SqlTransaction = Nothing

        Dim scon As New SqlConnection
        Dim lvTargetList As ListView = Nothing

        If bBuy = True Then
            lvTargetList = lvBuySignals
        Else
            lvTargetList = lvSellSignals
        End If

        scon = New SqlConnection
        scon.ConnectionString = gsPTNewServerCon
        ' Opening the connection sits outside the Try, so a failure here reaches the caller and
        ' the stored fingerprint is not reset.
        scon.Open()
        Try
            oTransaction = scon.BeginTransaction()

            If bBuy = True Then
                ' Every row is deleted first and then each grid row is inserted again. The table
                ' therefore always mirrors the grid, including rows that were already squared off.
                sql = "DELETE FROM OptionTrader "
            Else
                sql = "DELETE FROM OptionTraderSell "
            End If

            Dim oCmd As New SqlCommand(sql, scon, oTransaction)
            oCmd.ExecuteNonQuery()

            For Each oListItem In lvTargetList.Items
                sSQLFields = ""
                sSQLInsertValues = ""

                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OTTime", EncloseStrInQuotes(oListItem.SubItems(colTime.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OTStrikePrice", EncloseStrInQuotes(oListItem.SubItems(colStrikePrice.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OTOptionType", EncloseStrInQuotes(oListItem.SubItems(colOptionType.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OTSignal", EncloseStrInQuotes(oListItem.SubItems(colSignal.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OTPrice", EncloseStrInQuotes(oListItem.SubItems(colPrice.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OT50PPrice", EncloseStrInQuotes(oListItem.SubItems(col25P1.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OT50PTime", EncloseStrInQuotes(oListItem.SubItems(col25P1Time.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OT25PPrice", EncloseStrInQuotes(oListItem.SubItems(col25P2.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OT25PTime", EncloseStrInQuotes(oListItem.SubItems(col25P2Time.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OTSqTime", EncloseStrInQuotes(oListItem.SubItems(colSqOffTime.Index).Text))
                BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OTSqPrice", EncloseStrInQuotes(oListItem.SubItems(colSqOffPrice.Index).Text))

                ' OTFullName stores the full contract symbol of the row's own side, chosen by its
                ' option type cell.
                If oListItem.SubItems(colOptionType.Index).Text = "CE" Then
                    BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OTFullName", EncloseStrInQuotes(sCEStock))
                Else
                    BuildSQLForInsert(sSQLFields, sSQLInsertValues, "OTFullName", EncloseStrInQuotes(sPEStock))
                End If

                If bBuy = True Then
                    sql = "INSERT INTO OptionTrader " & sSQLFields & " VALUES " & sSQLInsertValues
                Else
                    sql = "INSERT INTO OptionTraderSell " & sSQLFields & " VALUES " & sSQLInsertValues
                End If

                oCmd = New SqlCommand(sql, scon, oTransaction)
                oCmd.ExecuteNonQuery()
            Next

            oTransaction.Commit()
            scon.Close()

        Catch ex As Exception
            If bBuy = True Then
                msLastLineBuy = ""
            Else
                msLastLineSell = ""
            End If
            MsgBox("Upload failed: " & ex.Message)
            If Not (oTransaction Is Nothing) Then
                oTransaction.Rollback()
            End If
        Finally
            scon.Close()
        End Try

        oTransaction = Nothing
        scon = Nothing

    End Sub

    ''' <summary>
    ''' A button caption of "Stop" means it is running. Stopping only unlocks the quantity and
    ''' clears the strike labels. Starting locks the quantity, because it is copied into new rows,
    ''' then fills the buy grid and then the sell grid once.
    ''' </summary>
    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        If cmdStart.Text = "Stop" Then
            txtQuantity.Enabled = True
            cmdStart.Text = "Start"
            lblPE.Text = ""
            lblCE.Text = ""

        Else

            txtQuantity.Enabled = False
            cmdStart.Text = "Stop"
            DataDownloaded(True)
            DataDownloaded(False)

        End If
    End Sub

    ''' <summary>
    ''' Squares off the selected buy-grid row by hand, using the last tick of the contract matching
    ''' the row's option type. It relies on msCEStock and msPEStock from a previous Start. It
    ''' refuses a row that already has a square-off time.
    ''' </summary>
    Private Sub cmdSquareOff_Click(sender As Object, e As EventArgs) Handles cmdSquareOff.Click
        Dim oLI As ListViewItem
        Dim dPrice As Double = 0
        Dim sTickTime As String = ""
        oLI = BELRATO.ListViewLibrary.GetListViewSelectedItem(lvBuySignals)

        If Not (oLI Is Nothing) Then
            If oLI.SubItems(colSqOffTime.Index).Text <> "" Then
                MsgBox("Position already squared off")
                Exit Sub
            End If

            If oLI.SubItems(colOptionType.Index).Text = "PE" Then
                ' Fills sTickTime and dPrice with the latest tick of the put contract, which are
                ' then written into the row's square-off cells.
                GetLastTickInformation_ID(msPEStock, "", sTickTime, dPrice, 0, False, 0, 0, False, 0, "", 5, -1, -1, -1)
            Else
                GetLastTickInformation_ID(msCEStock, "", sTickTime, dPrice, 0, False, 0, 0, False, 0, "", 5, -1, -1, -1)
            End If

            oLI.SubItems(colSqOffTime.Index).Text = sTickTime
            oLI.SubItems(colSqOffPrice.Index).Text = dPrice


        End If
    End Sub

    ''' <summary>
    ''' Opens daily charts for both resolved contracts and then closes this form by setting its
    ''' DialogResult. It needs both symbols, which DataDownloaded sets only after both contracts are
    ''' found.
    ''' </summary>
    Private Sub cmdOpen_Click(sender As Object, e As EventArgs) Handles cmdOpen.Click
        If msCEStock <> "" And msPEStock <> "" Then
            OpenChart("", msCEStock, True, True, "", False, MetaStockTimeFrame.Daily, True)
            OpenChart("", msPEStock, True, True, "", False, MetaStockTimeFrame.Daily, True)

            Me.DialogResult = DialogResult.Cancel
        Else
            MsgBox("Option strike prices not determined. Cannot open charts")
        End If

    End Sub

    Private Sub cmdCopyToClipboard_Click(sender As Object, e As EventArgs) Handles cmdCopyToClipboard.Click
        CopyListToClipboard(lvBuySignals)
    End Sub

    Private Sub cmdPerformance_Click(sender As Object, e As EventArgs) Handles cmdPerformance.Click
        LaunchURL("http://www.tradingdesk.example/marketdata/PT Option Trader Performance.pdf")
    End Sub

    ''' <summary>
    ''' The delete-signals button appears only when the upload marker file exists, the same
    ''' condition that enables uploads. The load also removes RTDATA rows that have a zero in any of
    ''' their open, high, low or close fields.
    ''' </summary>
    Private Sub PTOptionTrader_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Computer.FileSystem.FileExists(gsINIPath & "OptionTraderUpload.txt") = True Then
            cmdDeleteExistingSignals.Visible = True
        End If

        BELRATO.OleDBLibrary.FireSQL("DELETE FROM RTDATA WHERE openrate = 0 or highrate = 0 or closerate = 0 or lowrate = 0", Nothing, gsIDConStr, -1, -1)
    End Sub

    ''' <summary>
    ''' Empties both signal tables. Each delete has its own Try, so a failure on the first still
    ''' lets the second run, and errors are not reported.
    ''' </summary>
    Private Sub cmdDeleteExistingSignals_Click(sender As Object, e As EventArgs) Handles cmdDeleteExistingSignals.Click
        Dim sql As String = "DELETE FROM OptionTrader "

        Try
            FireSQL(sql, Nothing, gsPTNewServerCon, -1, -1)
        Catch ex As Exception
        End Try

        sql = "DELETE FROM OptionTraderSell "
        Try
            FireSQL(sql, Nothing, gsPTNewServerCon, -1, -1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the sell grid, just as the other copy button copies the buy grid.
    ''' </summary>
    Private Sub cmdCopyToClipboardSell_Click(sender As Object, e As EventArgs) Handles cmdCopyToClipboardSell.Click
        CopyListToClipboard(lvSellSignals)
    End Sub
End Class
