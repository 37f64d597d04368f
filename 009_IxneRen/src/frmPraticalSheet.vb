' Builds or edits a trading sheet for one security at one chart timeframe. A new sheet is scored
' from the chart's last bar and a set of plugin formulas; an existing sheet found in the shared
' collection is copied back onto the form. Init must run before the form is used: it loads
' mcollPS, chooses new or existing mode and writes the three summary lines. The verdict box, the
' two radio buttons and the target box then all route through DoVerdictCalc, which derives stop
' loss, risk, reward and the ratio from the text boxes. cmdSave copies every box into objPS and
' passes the whole collection to SaveAllPracticals; cmdDelete removes the record and passes the
' collection the same way.
Option Strict Off
Imports Microsoft.VisualBasic
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider

Public Class frmPraticalSheet
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Identity of the security given to Init; it is copied into a new record on its first save and
    ''' used in the summary lines.
    ''' </summary>
    Public SecuritySymbol As String
    Public SecurityName As String
    Public SecurityFilename As String
    Public SecurityFilePath As String
    ''' <summary>
    ''' Set from the caller in Init. For an existing sheet it is overwritten from the stored
    ''' one-letter code, so the summary lines follow the saved sheet.
    ''' </summary>
    Public ChartDataPeriodicity As MetaStockTimeFrame
    ''' <summary>
    ''' Values of the last bar, read in Init only for a new sheet. D holds the date as an OLE
    ''' Automation serial number, which is turned back into a date with Date.FromOADate. For an
    ''' existing sheet they stay zero.
    ''' </summary>
    Public O As Double
    Public H As Double
    Public L As Double
    Public C As Double
    Public V As Double
    Public D As Double
    ''' <summary>
    ''' Set only when the provider has at least two records; with one record it keeps its earlier
    ''' value.
    ''' </summary>
    Public PC As Double ' this is yesterdays close

    ''' <summary>
    ''' All saved sheets. Init hands it to ReadAllPracticals before it is searched, and save and
    ''' delete hand it to SaveAllPracticals.
    ''' </summary>
    Dim mcollPS As Collection
    ''' <summary>
    ''' The sheet being edited. Nothing means a new sheet, which cmdSave creates and adds to mcollPS
    ''' on its first save.
    ''' </summary>
    Dim objPS As CPractical = Nothing

#End Region


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes a form shown with ShowDialog. Save and delete also end
        ' through this handler, so the caller gets Cancel in every case.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Sub Init(ByVal sSecuritySymbol As String, ByVal sSecurityName As String, ByVal sSecurityFilename As String, ByVal sSecurityFilePath As String, ByRef chart As Easychart.Finance.Win.ChartWinControl, ByVal cdp As MetaStockTimeFrame, ByVal sLastDate As String)
        '
        ' load array
        '
        ReadAllPracticals(mcollPS)
        ' Setting the index raises cboVerdict_SelectedIndexChanged, so DoVerdictCalc runs here
        ' before any identifiers or prices are in place.
        cboVerdict.SelectedIndex = 0 ' throw cbo
        '
        ' get identifiers
        '
        Me.SecuritySymbol = sSecuritySymbol
        Me.SecurityName = sSecurityName
        Me.SecurityFilename = sSecurityFilename
        Me.SecurityFilePath = sSecurityFilePath
        '
        ' set text boxes - useful for save later
        '
        txtStock.Text = Me.SecuritySymbol + ": " + Me.SecurityName
        Me.ChartDataPeriodicity = cdp
        ' One-letter code used in the lookup and stored in the record; a timeframe outside the
        ' five listed leaves it empty.
        Dim sPeriodicity As String = ""
        If ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Daily Then
            sPeriodicity = "D"
        ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Weekly Then
            sPeriodicity = "W"
        ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Monthly Then
            sPeriodicity = "M"
        ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Quarterly Then
            sPeriodicity = "Q"
        ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Yearly Then
            sPeriodicity = "Y"
        End If

        ' The search uses the identifiers, the periodicity code and sLastDate. Nothing sends
        ' control to the new-sheet path below; anything else sends it to the path that reloads
        ' stored values.
        objPS = GetObjectFromCollection(mcollPS, SecuritySymbol, SecurityName, SecurityFilename, SecurityFilePath, sPeriodicity, sLastDate)
        If objPS Is Nothing Then
            ' The title suffix shows the mode: N for a new sheet, E for an existing one.
            Me.Text = Me.Text + ": N"
            '
            ' get the last days data
            ' need 1 year data in order to calculate SMA(IP,200) correctly
            '
            Dim dp As Easychart.Finance.DataProvider.IDataProvider
            Dim sFormulaName As String = ""
            dp = chart.Chart.DataProvider
            ' Only daily and weekly switch the chart's data cycle and the provider's cycle base;
            ' the other timeframes change only the labels.
            If ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Daily Then
                chart.CurrentDataCycle = Easychart.Finance.DataCycle.Day
                dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.DAY
                txtPeriodicity.Text = "Daily"
            ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Weekly Then
                chart.CurrentDataCycle = DataCycle.Week
                dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.WEEK
                txtPeriodicity.Text = "Weekly"
                lblPHelp.Text = "Analyze Weekly Chart On Weekly Closing"
            ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Monthly Then
                txtPeriodicity.Text = "Monthly"
                lblPHelp.Text = "Analyze Monthly  Chart On Monthly  Closing"
            ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Quarterly Then
                txtPeriodicity.Text = "Quarterly"
            ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Yearly Then
                txtPeriodicity.Text = "Yearly"
            End If

            ' Plugins are loaded here so that the formula lookups by name further down can find
            ' them.
            Easychart.Finance.PluginManager.Load(Easychart.Finance.FormulaHelper.Root + "Plugins\")

            If dp IsNot Nothing Then
                ' An empty provider skips scoring entirely, and the viability test further down
                ' then reads whatever the text boxes already hold.
                If dp.Count <> 0 Then
                    '
                    ' get values for last record
                    '
                    Dim ipOpen As FormulaData
                    Dim ipShort As FormulaData
                    Dim ipLong As FormulaData
                    Dim nCountBuy As Integer = 0
                    Dim nCountSell As Integer = 0
                    ' Index Count - 1 is the latest bar; every value below comes from that bar,
                    ' except PC, which comes from the bar before it.
                    D = dp("DATE")(dp.Count - 1)
                    txtDate.Text = Format(Date.FromOADate(D), "dd.MM.yyyy")
                    O = dp("OPEN")(dp.Count - 1)
                    H = dp("HIGH")(dp.Count - 1)
                    L = dp("LOW")(dp.Count - 1)
                    C = dp("CLOSE")(dp.Count - 1)
                    If dp.Count > 1 Then
                        PC = dp("CLOSE")(dp.Count - 2)
                    End If
                    V = dp("VOLUME")(dp.Count - 1)
                    txtClose.Text = Format(C, "0.00")
                    '
                    ' candlestick
                    ' candle body at least 0.5% of the open (or close)
                    '
                    Dim bDiff5Open As Boolean = False
                    Dim dPercentBP As Double = 0.5
                    Dim dDiff As Double
                    If O < C Then
                        dDiff = C - O
                        If dDiff >= ((dPercentBP / 100) * O) Then
                            bDiff5Open = True
                        End If
                    Else
                        dDiff = O - C
                        If dDiff >= ((dPercentBP / 100) * C) Then
                            bDiff5Open = True
                        End If
                    End If
                    ' Midpoint of the body. It becomes the first support on a rising candle and
                    ' the first resistance on a falling one.
                    Dim dMedian As Double = (C + O) / 2
                    Dim bCandlePutThrust As Boolean
                    ' Open below close picks the buy branch for every check that follows, even
                    ' when the body was too small and the candle itself reads Indecision.
                    bCandlePutThrust = IIf(O < C, True, False)
                    If bCandlePutThrust And bDiff5Open Then
                        txtCS.Text = "Buy"
                        nCountBuy += 1
                    ElseIf Not bCandlePutThrust And bDiff5Open Then
                        txtCS.Text = "Sell"
                        nCountSell += 1
                    Else
                        Me.lblIndecision.Visible = True
                        txtCS.Text = "Indecision"
                    End If
                    '
                    ' volume
                    '
                    If bCandlePutThrust Then
                        '
                        ' 1) volume is more than last 3 days
                        '
                        If VolumeIsMore(V, dp) Then
                            ' The volume test alone decides whether the sheet can go on, together
                            ' with the candle.
                            txtVolume.Text = "Buy"
                            nCountBuy += 1
                        Else
                            txtVolume.Text = "Indecision"
                        End If
                        '
                        ' 2) Moving average
                        '
                        sFormulaName = "Scanner.E5"
                        ' Each formula runs over the whole provider, and only the last output
                        ' series of its package is kept. The three series are then compared
                        ' pairwise by PosCross over the final bars.
                        Dim fDB As FormulaBase = FormulaBase.GetFormulaByName(sFormulaName)
                        Dim fP As FormulaPackage = fDB.Run(dp)
                        ipOpen = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.E13"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        ipShort = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.E26"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        ipLong = fP.Item(fP.Count - 1)
                        ' Buy when the first series crossed above the second, or the second
                        ' crossed above the third, inside the window that PosCross scans.
                        If PosCross(5, ipOpen, ipShort) Or PosCross(5, ipShort, ipLong) Then
                            txtMA.Text = "Buy"
                            nCountBuy += 1
                        Else
                            txtMA.Text = "Indecision"
                        End If

                        '3) Stochastics
                        sFormulaName = "Scanner.STRED"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        ' Stochastics, RSI and MACD each pair a red series with a second series.
                        ' On the buy side, a recent upward crossing of red over the other series
                        ' gives Buy.
                        Dim fdRED As FormulaData = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.STDASH"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        Dim fdDASH As FormulaData = fP.Item(fP.Count - 1)
                        If PosCross(5, fdRED, fdDASH) Then
                            txtStoc.Text = "Buy"
                            nCountBuy += 1
                        Else
                            txtStoc.Text = "Indecision"
                        End If

                        '4) RSI
                        sFormulaName = "Scanner.RSIRED"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        fdRED = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.RSIBLACK"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        fdDASH = fP.Item(fP.Count - 1)
                        If PosCross(5, fdRED, fdDASH) Then
                            txtRSI.Text = "Buy"
                            nCountBuy += 1
                        Else
                            txtRSI.Text = "Indecision"
                        End If

                        '5) MACD
                        sFormulaName = "Scanner.MACDRED"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        fdRED = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.MACDDASH"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        fdDASH = fP.Item(fP.Count - 1)
                        If PosCross(5, fdRED, fdDASH) Then
                            txtMACD.Text = "Buy"
                            nCountBuy += 1
                        Else
                            txtMACD.Text = "Indecision"
                        End If

                        '
                        ' 3) support 1
                        '
                        txtSupport1.Text = Format(dMedian, "0.00")
                        '
                        ' 4) support 2
                        '
                        txtSupport2.Text = Format(O, "0.00")
                        '
                        ' 5) support 3
                        '
                        If O <> L Then
                            ' When the open equals the low the third support stays blank; CalcSL
                            ' then falls back to the second support, which holds the open.
                            txtSupport3.Text = Format(L, "0.00")
                        Else
                            txtSupport3.Text = ""
                        End If
                        '
                        ' 6) resistance 1
                        '
                        txtResistance1.Text = Format(H, "0.00")

                    Else
                        '
                        ' candle is sell
                        '
                        '
                        ' 1) volume is more than last 3 days
                        '
                        If VolumeIsMore(V, dp) Then
                            ' On the sell side the same volume test gives Sell instead of Buy.
                            txtVolume.Text = "Sell"
                            nCountSell += 1
                        Else
                            txtVolume.Text = "Indecision"
                        End If
                        '
                        ' 2) Moving average
                        '
                        sFormulaName = "Scanner.E5"
                        ' Runs the same formulas as the buy branch; only the order of the
                        ' arguments to PosCross is reversed.
                        Dim fDB As FormulaBase = FormulaBase.GetFormulaByName(sFormulaName)
                        Dim fP As FormulaPackage = fDB.Run(dp)
                        ipOpen = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.E13"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        ipShort = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.E26"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        ipLong = fP.Item(fP.Count - 1)
                        ' Arguments are swapped relative to the buy branch, so True means the
                        ' faster series fell below the slower one.
                        If PosCross(5, ipShort, ipOpen) Or PosCross(5, ipLong, ipShort) Then
                            txtMA.Text = "Sell"
                            nCountBuy += 1
                        Else
                            txtMA.Text = "Indecision"
                        End If

                        '3) Stochastics
                        sFormulaName = "Scanner.STRED"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        Dim fdRED As FormulaData = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.STDASH"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        Dim fdDASH As FormulaData = fP.Item(fP.Count - 1)
                        If PosCross(5, fdDASH, fdRED) Then
                            txtStoc.Text = "Sell"
                            nCountSell += 1
                        Else
                            txtStoc.Text = "Indecision"
                        End If

                        '4) RSI
                        sFormulaName = "Scanner.RSIRED"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        fdRED = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.RSIBLACK"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        fdDASH = fP.Item(fP.Count - 1)
                        If PosCross(5, fdDASH, fdRED) Then
                            txtRSI.Text = "Sell"
                            nCountSell += 1
                        Else
                            txtRSI.Text = "Indecision"
                        End If

                        '5) MACD
                        sFormulaName = "Scanner.MACDRED"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        fdRED = fP.Item(fP.Count - 1)
                        sFormulaName = "Scanner.MACDDASH"
                        fDB = FormulaBase.GetFormulaByName(sFormulaName)
                        fP = fDB.Run(dp)
                        fdDASH = fP.Item(fP.Count - 1)
                        If PosCross(5, fdDASH, fdRED) Then
                            txtMACD.Text = "Sell"
                            nCountSell += 1
                        Else
                            txtMACD.Text = "Indecision"
                        End If

                        '
                        ' 3) support 1
                        '
                        txtSupport1.Text = Format(L, "0.00")
                        '
                        ' 6) resistance 1
                        '
                        txtResistance1.Text = Format(dMedian, "0.00")

                        '
                        ' 4) resistance 2
                        '
                        txtResistance2.Text = Format(O, "0.00")
                        '
                        ' 5) resistance 3
                        '
                        If O <> H Then
                            ' When the open equals the high the third resistance stays blank, and
                            ' CalcSL then uses the open held in the second resistance.
                            txtResistance3.Text = Format(H, "0.00")
                        Else
                            txtResistance3.Text = ""
                        End If

                    End If
                    If txtCS.Text <> "Indecision" And txtVolume.Text = "Indecision" Then
                        ' Shown when the candle is decisive but volume does not confirm it.
                        lblIndVolume.Visible = True
                    End If

                    ' The sheet goes on only when both the candle and the volume are decisive;
                    ' either one reading Indecision stops it.
                    If txtCS.Text = "Indecision" Or txtVolume.Text = "Indecision" Then
                        txtCSinfo.Text = "Do not continue Practical"
                    Else
                        txtCSinfo.Text = "Continue Practical."
                    End If
                End If
                '
                ' if not viable stop
                '
                If txtCS.Text = "Indecision" Or txtVolume.Text = "Indecision" Then
                    ' A non-viable sheet has its analysis boxes emptied and its verdict, target
                    ' and save controls disabled.
                    Me.ClearAllFields()
                Else
                    '
                    ' enable candlepatternselection
                    '
                    Me.FillPatternCombo()
                End If
                '
                ' no price pattern identified yet: do not allow a verdict
                '
                If Me.cboPricePattern.SelectedIndex < 1 Then
                    ' With no price pattern chosen the combo index is -1 or 0. The verdict and
                    ' target inputs stay locked until cboPricePattern_SelectedIndexChanged sees a
                    ' real pattern.
                    cboVerdict.Enabled = False
                    txtTarget.Enabled = False
                    txtTimeTarget.Enabled = False
                End If
            Else
                MsgBox("Error getting Stock Information.")
                ' Without a data provider the form closes at once through the cancel handler.
                cmdCancel_Click(Nothing, Nothing)
            End If
            dp = Nothing
        Else
            '
            ' Existing Practical Sheet
            '
            cmdDelete.Visible = True
            Me.Text = Me.Text + ": E"
            '
            ' set on form
            '
            ' verdict
            cboVerdict.SelectedIndex = Val(objPS.Verdict)
            ' Setting the verdict index just above already ran DoVerdictCalc against the old box
            ' contents. The stored values copied from here on replace what it wrote, stop loss and
            ' risk included.
            txtDate.Text = objPS.PracticalDate
            txtClose.Text = objPS.StockClose
            txtCS.Text = objPS.Candlestick
            ' p[attern combos
            'In case we have a stoc close prior to 
            'introduction of above cbos
            FillPatternCombo()
            Try
                ' A stored index beyond the filled list throws, and the catch leaves the combos as
                ' they are; if the first assignment throws, the second is never tried. Setting the
                ' price pattern index also raises its handler, which changes whether the verdict
                ' box is enabled.
                cboCSPattern.SelectedIndex = Val(objPS.CP)
                cboPricePattern.SelectedIndex = Val(objPS.PP)
            Catch exp As Exception
                ' do nuffink
            End Try
            txtCSinfo.Text = objPS.CSInfo
            txtVolume.Text = objPS.Volume
            txtMA.Text = objPS.MA
            txtStoc.Text = objPS.Stoc
            txtRSI.Text = objPS.RSI
            txtMACD.Text = objPS.MACD
            txtSupport1.Text = objPS.Support1
            txtSupport2.Text = objPS.Support2
            txtSupport3.Text = objPS.Support3
            txtResistance1.Text = objPS.Resistance1
            txtResistance2.Text = objPS.Resistance2
            txtResistance3.Text = objPS.Resistance3
            ' Any stored code other than N selects the volatile option. Checking a radio button
            ' raises DoVerdictCalc again.
            If objPS.MC = "N" Then
                rbNormal.Checked = True
            Else
                rbVolatile.Checked = True
            End If
            txtStopLoss.Text = objPS.StopLoss
            txtTarget.Text = objPS.Target
            txtTimeTarget.Text = objPS.TargetTime
            txtRisk.Text = objPS.Risk
            txtReward.Text = objPS.Reward
            txtRR.Text = objPS.RR

            '
            ' set periodicity details for monitor
            '
            If objPS.Periodicity = "D" Then
                ' The stored code replaces the timeframe passed in, so the summary lines and the
                ' profit-booking unit follow the saved sheet.
                ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Daily
                txtPeriodicity.Text = "Daily"
            ElseIf objPS.Periodicity = "W" Then
                ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Weekly
                txtPeriodicity.Text = "Weekly"
                lblPHelp.Text = "Analyze Weekly Chart On Weekly Closing"
            ElseIf objPS.Periodicity = "M" Then
                ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Monthly
                txtPeriodicity.Text = "Monthly"
                lblPHelp.Text = "Analyze Monthly  Chart On Monthly  Closing"
            ElseIf objPS.Periodicity = "Q" Then
                ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Quarterly
                txtPeriodicity.Text = "Quarterly"
            ElseIf objPS.Periodicity = "Y" Then
                ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Yearly
                txtPeriodicity.Text = "Yearly"
            End If
            If Me.cboVerdict.SelectedIndex > 1 Then
                ' The price pattern handler disables the target boxes, so they are enabled again
                ' here when the stored verdict is buy or sell (index 2 or 3).
                txtTarget.Enabled = True
                txtTimeTarget.Enabled = True
            End If
        End If
        ' The first summary box holds fixed source text. The other two are built from the current
        ' boxes here and rebuilt by the change handlers.
        Me.txtLine1.Text = "Source - FENDADEX" + vbCrLf + "www.tasource.example"
        SetLine2()
        SetLine3()
    End Sub

    ''' <summary>
    ''' Sets Line 2 (Stock, periodicity, pattern)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetLine2()
        ' Starts with the symbol and adds the chart timeframe. The chosen price pattern goes on a
        ' new line only when its index is above 0, because index 0 is "- none -".
        Me.txtLine2.Text = Me.SecuritySymbol
        If Me.ChartDataPeriodicity = MetaStockTimeFrame.Daily Then
            Me.txtLine2.Text += " - DAILY CHART"
        ElseIf Me.ChartDataPeriodicity = MetaStockTimeFrame.Weekly Then
            Me.txtLine2.Text += " - WEEKLY CHART"
        ElseIf Me.ChartDataPeriodicity = MetaStockTimeFrame.Monthly Then
            Me.txtLine2.Text += " - MONTHLY CHART"
        ElseIf Me.ChartDataPeriodicity = MetaStockTimeFrame.Quarterly Then
            Me.txtLine2.Text += " - QUARTERLY CHART"
        ElseIf Me.ChartDataPeriodicity = MetaStockTimeFrame.Yearly Then
            Me.txtLine2.Text += " - YEARLY CHART"
        End If
        If Me.cboPricePattern.SelectedIndex > 0 Then
            Me.txtLine2.Text += (vbCrLf + Me.cboPricePattern.Text)
        End If
    End Sub

    ''' <summary>
    ''' Sets Line 3 (Stock, date, close, stop loss, target, rr, time target, start of profit booking)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetLine3()
        ' Verdicts 0 and 1 are not trades, so the third summary line is cleared. Indices 2 and 3
        ' are the buy and sell verdicts handled below.
        If Me.cboVerdict.SelectedIndex < 2 Then
            Me.txtLine3.Text = ""
        Else
            Dim sPeriodicity As String = ""
            Select Case Me.ChartDataPeriodicity
                Case MetaStockTimeFrame.Daily : sPeriodicity = " DAY"
                Case MetaStockTimeFrame.Weekly : sPeriodicity = " WEEK"
                Case MetaStockTimeFrame.Monthly : sPeriodicity = " MONTH"
                Case MetaStockTimeFrame.Quarterly : sPeriodicity = " QUARTER"
                Case MetaStockTimeFrame.Yearly : sPeriodicity = " YEAR"
                Case Else : sPeriodicity = ""
            End Select
            ' Built from the boxes as they stand now, so it is only as current as they are. The
            ' time target gets a unit word from the timeframe.
            Me.txtLine3.Text = Me.SecuritySymbol + vbCrLf + "DATE = " + Me.txtDate.Text + " | " + "CLOSE = " + Me.txtClose.Text _
            + " | " + "STOP LOSS = " + Me.txtStopLoss.Text
            Me.txtLine3.Text += " | " + "TARGET = " + Me.txtTarget.Text + " | " + "R:R = " + Me.txtRR.Text _
            + " | " + "TIME = " + Me.txtTimeTarget.Text + sPeriodicity
            ' start of profit booking. Profit x 5%
            Dim pp As Double = Math.Abs(Val(Me.txtClose.Text))
            If Me.cboVerdict.SelectedIndex = 2 Then
                pp += 0.05 * pp
            Else
                pp -= 0.05 * pp
            End If
            Me.txtLine3.Text += vbCrLf + "Partial Profit Booking Starts = " + Format(pp, "0")
        End If
    End Sub

    ''' <summary>
    ''' Fills both pattern lists for the direction in txtCS, with "- none -" at index 0 of each.
    ''' Items are only added, never cleared first, so a second call on the same form would list them
    ''' twice.
    ''' </summary>
    Private Sub FillPatternCombo()
        '
        ' if buy
        '
        If Me.txtCS.Text = "Buy" Then
            Me.cboCSPattern.Items.Add("- none -")
            Me.cboCSPattern.Items.Add("Bullish Piercing")
            Me.cboCSPattern.Items.Add("Bullish Engulf")
            Me.cboCSPattern.Items.Add("Hammer at Bottom")
            Me.cboCSPattern.Items.Add("Morning Star")

            Me.cboPricePattern.Items.Add("- none -")
            Me.cboPricePattern.Items.Add("Inverted Head and Shoulder")
            Me.cboPricePattern.Items.Add("Double Bottom")
            ' Rounding Bottom and Listing Breakout are added only on monthly charts, which shifts
            ' later indices: Up Flag is index 3 normally but index 4 on a monthly chart. Saved
            ' sheets store the index, not the text.
            If Me.ChartDataPeriodicity = MetaStockTimeFrame.Monthly Then
                Me.cboPricePattern.Items.Add("Rounding Bottom")
            End If
            Me.cboPricePattern.Items.Add("Up Flag")
            Me.cboPricePattern.Items.Add("Trend Change upward Breakout")
            If Me.ChartDataPeriodicity = MetaStockTimeFrame.Monthly Then
                Me.cboPricePattern.Items.Add("Listing Breakout")
            End If
            '
            ' if sell
            '
        ElseIf Me.txtCS.Text = "Sell" Then
            Me.cboCSPattern.Items.Add("- none -")
            Me.cboCSPattern.Items.Add("Bearish Piercing")
            Me.cboCSPattern.Items.Add("Bearish Engulf")
            Me.cboCSPattern.Items.Add("Inverted Hammer at Top")
            Me.cboCSPattern.Items.Add("Evening Star")
            Me.cboCSPattern.Items.Add("Hanging Man")

            Me.cboPricePattern.Items.Add("- none -")
            Me.cboPricePattern.Items.Add("Head and Shoulder")
            Me.cboPricePattern.Items.Add("Double Top")
            Me.cboPricePattern.Items.Add("Down Flag")
            Me.cboPricePattern.Items.Add("Trend Change downward Breakout")

        Else
            ' Indecision, or any other text, leaves both lists empty.
            Me.cboCSPattern.Items.Clear()
            Me.cboPricePattern.Items.Clear()
        End If
    End Sub

    Private Sub ClearAllFields()
        ' Resetting the verdict to 0 below raises DoVerdictCalc, which also clears the target and
        ' trade boxes. cmdSave is disabled, so a non-viable sheet cannot be saved.
        Me.cboCSPattern.SelectedIndex = -1
        Me.cboCSPattern.Enabled = False
        Me.cboPricePattern.SelectedIndex = -1
        Me.cboPricePattern.Enabled = False
        txtMA.Text = ""
        txtStoc.Text = ""
        txtRSI.Text = ""
        txtMACD.Text = ""
        txtSupport1.Text = ""
        txtSupport2.Text = ""
        txtSupport3.Text = ""
        txtResistance1.Text = ""
        txtResistance2.Text = ""
        txtResistance3.Text = ""
        cboVerdict.SelectedIndex = 0
        cboVerdict.Enabled = False
        txtTarget.Enabled = False
        txtTimeTarget.Enabled = False
        GroupBox1.Enabled = False
        txtStopLoss.Text = ""
        txtTarget.Text = ""
        txtTarget.Enabled = False
        txtTimeTarget.Text = ""
        txtTimeTarget.Enabled = False
        txtRisk.Text = ""
        txtReward.Text = ""
        txtRR.Text = ""
        cmdSave.Enabled = False
    End Sub

    Private Sub rbNormal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNormal.CheckedChanged
        ' Switching between the two buttons raises CheckedChanged on both, so DoVerdictCalc runs
        ' once for each.
        DoVerdictCalc()
    End Sub

    Private Sub rbVolatile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVolatile.CheckedChanged
        DoVerdictCalc()
    End Sub

    ''' <summary>
    ''' Returns True when the solid line's last crossing within the final window is upward. Only the
    ''' last six bars are scanned, and each compares with the bar before it, so with fewer than seven
    ''' values the first bar is skipped. Comparisons are strict, so a bar where the lines are equal neither starts
    ''' nor ends a crossing. An upward crossing followed by a downward one in the same window gives
    ''' False. The sell branches swap the arguments, so True there means the red line crossed below
    ''' the other line.
    ''' </summary>
    Private Function PosCross( _
     ByVal nPeriod As Integer, _
    ByRef fdsolid As Easychart.Finance.FormulaData, _
    ByRef fddash As Easychart.Finance.FormulaData) As Boolean
        ' Series of different lengths cannot be compared bar by bar, so no crossing is reported.
        If fdsolid.Length <> fddash.Length Then
            Return False
        End If

        Dim bState As Boolean = False
        Dim i As Integer
        For i = Math.Max(1, fdsolid.Length - 6) To fdsolid.Length - 1
            If bState Then
                If fdsolid(i) < fddash(i) And _
                fdsolid(i - 1) > fddash(i - 1) Then

                    bState = False
                End If
            Else
                If fdsolid(i) > fddash(i) And _
                fdsolid(i - 1) < fddash(i - 1) Then

                    bState = True
                End If
            End If
        Next
        Return bState
    End Function

    ''' <summary>
    ''' True only when V is strictly greater than the highest of the three bars before the last one.
    ''' With fewer than four records it returns False. For example, with earlier volumes 100, 150 and
    ''' 120, a V of 150 gives False and 151 gives True.
    ''' </summary>
    Private Function VolumeIsMore(ByVal V As Double, ByRef idp As Easychart.Finance.DataProvider.IDataProvider) As Boolean
        Dim dHigestVol As Double = 0
        If idp.Count < 4 Then
            Return False
        End If

        ' Indices Count - 2 to Count - 4 are the three bars before the last one; the last bar's
        ' volume arrives as V.
        dHigestVol = idp("VOLUME")(idp.Count - 2)
        If dHigestVol < idp("VOLUME")(idp.Count - 3) Then
            dHigestVol = idp("VOLUME")(idp.Count - 3)
        End If
        'check last 4th day
        If dHigestVol < idp("VOLUME")(idp.Count - 4) Then
            dHigestVol = idp("VOLUME")(idp.Count - 4)
        End If
        If V > dHigestVol Then
            Return True
        End If
        Return False
    End Function

    Private Sub txtTarget_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTarget.KeyPress
        ' Characters that the library's float validator rejects are marked as handled, so they
        ' never reach the box.
        If Not BELRATO.GeneralLibrary.ValidateCharEntry(Asc(e.KeyChar), BELRATO.GeneralLibrary.enmEntryType.enmEntryFloatNumeric, txtTarget, "") Then _
            e.Handled = True
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If objPS Is Nothing Then
            '
            ' add a very new record
            '
            objPS = New CPractical()
            objPS.StockCode = Me.SecuritySymbol
            objPS.StockName = Me.SecurityName
            objPS.StockFilename = Me.SecurityFilename
            objPS.SecurityFilePath = Me.SecurityFilePath
            If ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Daily Then
                objPS.Periodicity = "D"
            ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Weekly Then
                objPS.Periodicity = "W"
            ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Monthly Then
                objPS.Periodicity = "M"
            ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Quarterly Then
                objPS.Periodicity = "Q"
            ElseIf ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Yearly Then
                objPS.Periodicity = "Y"
            End If
            mcollPS.Add(objPS)
        End If
        objPS.PracticalDate = txtDate.Text
        objPS.StockClose = txtClose.Text
        objPS.Candlestick = txtCS.Text
        ' Combo positions are stored as text; -1 is stored when nothing is selected.
        objPS.CP = Me.cboCSPattern.SelectedIndex.ToString
        objPS.PP = Me.cboPricePattern.SelectedIndex.ToString
        objPS.CSInfo = txtCSinfo.Text
        objPS.Volume = txtVolume.Text
        objPS.MA = txtMA.Text
        objPS.Stoc = txtStoc.Text
        objPS.RSI = txtRSI.Text
        objPS.MACD = txtMACD.Text
        objPS.Support1 = txtSupport1.Text
        objPS.Support2 = txtSupport2.Text
        objPS.Support3 = txtSupport3.Text
        objPS.Resistance1 = txtResistance1.Text
        objPS.Resistance2 = txtResistance2.Text
        objPS.Resistance3 = txtResistance3.Text
        If rbNormal.Checked Then
            objPS.MC = "N"
        Else
            objPS.MC = "V"
        End If

        objPS.StopLoss = txtStopLoss.Text
        objPS.Target = txtTarget.Text
        objPS.TargetTime = txtTimeTarget.Text
        objPS.Risk = txtRisk.Text
        objPS.Reward = txtReward.Text
        objPS.RR = txtRR.Text
        objPS.Verdict = Me.cboVerdict.SelectedIndex.ToString
        ' The whole collection, this record included, goes to SaveAllPracticals, and then the form
        ' closes.
        SaveAllPracticals(mcollPS)

        cmdCancel_Click(Nothing, Nothing)
    End Sub

    Private Sub cboCSPattern_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCSPattern.SelectedIndexChanged
        ' Both summary lines are refreshed. The help label shows when either combo holds a real
        ' pattern.
        SetLine2()
        SetLine3()
        If Me.cboPricePattern.SelectedIndex > 0 Or Me.cboCSPattern.SelectedIndex > 0 Then
            Me.lblPatternHelp.Visible = True
        Else
            Me.lblPatternHelp.Visible = False
        End If
    End Sub

    Private Sub cboPricePattern_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPricePattern.SelectedIndexChanged
        If Me.cboPricePattern.SelectedIndex > 0 Or Me.cboCSPattern.SelectedIndex > 0 Then
            Me.lblPatternHelp.Visible = True
        Else
            Me.lblPatternHelp.Visible = False
        End If
        ' Setting the verdict to 0 raises no change event when it is already 0, so the handler is
        ' also called directly to clear the trade boxes. A real pattern only enables the verdict;
        ' the target boxes wait for a matching verdict in DoVerdictCalc.
        If Me.cboPricePattern.SelectedIndex <= 0 Then
            Me.cboVerdict.SelectedIndex = 0
            Me.cboVerdict_SelectedIndexChanged(Nothing, Nothing)
            Me.cboVerdict.Enabled = False
            Me.txtTarget.Enabled = False
            Me.txtTimeTarget.Enabled = False
        Else
            Me.cboVerdict.Enabled = True
            Me.txtTarget.Enabled = False
            Me.txtTimeTarget.Enabled = False
        End If
        ' Only an explicit "- none -" choice gives the warning; an empty selection (-1) does not.
        If Me.cboPricePattern.SelectedIndex = 0 Then
            MsgBox("Avoid A Trade If The Stock Does Not Show A Price Pattern")
        End If
    End Sub

    ''' <summary>
    ''' Rounds up a double if the value is 2.54644 it returns 2.55
    ''' </summary>
    ''' <param name="dVal">value to be rounded</param>
    ''' <returns>rounded value - 2 decimal places</returns>
    ''' <remarks></remarks>
    Private Function RoundUp(ByVal dVal As Double) As String
        Return Format(Math.Round(Math.Ceiling(dVal * 100) / 100, 2), "0.00")
    End Function

    ''' <summary>
    ''' Rounds down a double if the value is 2.54644 it returns 2.54
    ''' </summary>
    ''' <param name="dVal">value to be rounded</param>
    ''' <returns>rounded value - 2 decimal places</returns>
    ''' <remarks></remarks>
    Private Function RoundDown(ByVal dVal As Double) As String
        Return Format(Math.Round(Math.Floor(dVal * 100) / 100, 2), "0.00")
    End Function

    ''' <summary>
    ''' calculates the SL based on volatile or normal vourse of action!
    ''' assumes market must be bullish (or bearish)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CalcSL()
        ' A buy verdict (2) puts the stop 0.2% below a support, and a sell verdict (3) puts it
        ' 0.2% above a resistance. Normal uses the first level. Volatile uses the third level, or
        ' the second when the third is blank.
        If Me.cboVerdict.SelectedIndex = 2 Then
            If Me.rbNormal.Checked Then
                ' Worked example: a support of 250 gives 250 - 0.5 = 249.5, rounded down and shown
                ' as 249.50. A resistance of 250 gives 250.50 in the same way.
                Me.txtStopLoss.Text = RoundDown(Val(Me.txtSupport1.Text) - (0.002 * Val(Me.txtSupport1.Text)))
            ElseIf Me.rbVolatile.Checked Then
                ' A blank box reads as 0 through Val, which selects the fallback level.
                If Val(Me.txtSupport3.Text) <> 0 Then
                    Me.txtStopLoss.Text = RoundDown(Val(Me.txtSupport3.Text) - (0.002 * Val(Me.txtSupport3.Text)))
                Else
                    Me.txtStopLoss.Text = RoundDown(Val(Me.txtSupport2.Text) - (0.002 * Val(Me.txtSupport2.Text)))
                End If
            End If
        ElseIf Me.cboVerdict.SelectedIndex = 3 Then
            If rbNormal.Checked Then
                Me.txtStopLoss.Text = RoundUp(Val(Me.txtResistance1.Text) + (0.002 * Val(Me.txtResistance1.Text)))
            ElseIf Me.rbVolatile.Checked Then
                If Val(Me.txtResistance3.Text) <> 0 Then
                    Me.txtStopLoss.Text = RoundUp(Val(Me.txtResistance3.Text) + (0.002 * Val(Me.txtResistance3.Text)))
                Else
                    Me.txtStopLoss.Text = RoundUp(Val(Me.txtResistance2.Text) + (0.002 * Val(Me.txtResistance2.Text)))
                End If
            End If
        Else
            Me.txtStopLoss.Text = ""
        End If
    End Sub

    Private Sub txtTarget_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarget.LostFocus
        '
        ' Calc R:R
        '
        If Val(Me.txtTarget.Text) <= 0 Then
            Me.txtTarget.Text = ""
            Me.txtReward.Text = ""
            Me.txtRR.Text = ""
        Else
            '
            ' Check stock price is below (or above) target
            '
            If Me.cboVerdict.SelectedIndex = 2 Then
                ' A buy target must be above the close. Every verdict other than 2 is held to the
                ' sell rule.
                If Val(Me.txtTarget.Text) <= Val(Me.txtClose.Text) Then
                    MsgBox("For a Buy call the target price cannot be less than the closing price!", MsgBoxStyle.OkOnly, "Fendadex")
                    Me.txtTarget.Text = ""
                    Me.txtTarget.Focus()
                    Exit Sub
                End If
            Else
                If Val(Me.txtTarget.Text) >= Val(Me.txtClose.Text) Then
                    MsgBox("For a Sell call the target price cannot be more than the closing price!", MsgBoxStyle.OkOnly, "Fendadex")
                    Me.txtTarget.Text = ""
                    Me.txtTarget.Focus()
                    Exit Sub
                End If
            End If
            '
            ' Do risk / reward calc
            '
            If Me.cboVerdict.SelectedIndex = 2 Then
                ' buy
                Me.txtReward.Text = Format(Val(Me.txtTarget.Text) - Val(Me.txtClose.Text), "0.00")
                ' Worked example: close 100, stop 98 and target 106 give a reward of 6.00 and a
                ' ratio of 6 / 2 = 3, shown as 1:3. The ratio is rounded to a whole number.
                Me.txtRR.Text = "1:" + Format((Val(Me.txtTarget.Text) - Val(Me.txtClose.Text)) / (Val(Me.txtClose.Text) - Val(Me.txtStopLoss.Text)), "0")

            ElseIf Me.cboVerdict.SelectedIndex = 3 Then
                'sell
                Me.txtReward.Text = Format(Val(Me.txtClose.Text) - Val(Me.txtTarget.Text), "0.00")
                Me.txtRR.Text = "1:" + Format((Val(Me.txtClose.Text) - Val(Me.txtTarget.Text)) / (Val(Me.txtStopLoss.Text) - Val(Me.txtClose.Text)), "0")

            Else
                Me.txtReward.Text = ""
                Me.txtRR.Text = ""
            End If
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' Answering No leaves the record and the form untouched.
        If MsgBox("Are you sure you wish to delete the Practical Study?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.No Then
            Exit Sub
        End If
        '
        ' when done ... save the colection bu first 
        '
        Try
            'unfortunately we cant get the real key, so try rebuilting it
            mcollPS.Remove("K" + objPS.PracticalDate + objPS.StockCode + objPS.Periodicity)
            SaveAllPracticals(mcollPS)
            cmdCancel_Click(Nothing, Nothing)
        Catch exp As Exception
            MsgBox("Error deleting Practical Study.")
        End Try
    End Sub

    Private Sub frmPraticalSheet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Line boxes sit at x = 908. The narrower 911 width leaves them off the visible area
        ' outside admin mode. Both widths grow as much as the controls were scaled for the font
        ' (designed at 6 pixels a character).
        Dim dScale As Double = Me.CurrentAutoScaleDimensions.Width / 6
        ' gbAdminMode is a global flag. Admin mode shows the three summary boxes and widens the
        ' form so they are visible.
        If gbAdminMode Then
            Me.txtLine1.Visible = True
            Me.txtLine2.Visible = True
            Me.txtLine3.Visible = True
            Me.Size = New Drawing.Size(1230 * dScale, Me.Size.Height)
        Else
            Me.Size = New Drawing.Size(911 * dScale, Me.Size.Height)
        End If
    End Sub

    Private Sub txtTarget_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarget.TextChanged
        ' Editing the target keeps the third summary line current. This also fires when code
        ' clears the box.
        SetLine3()
    End Sub

    Private Sub txtTimeTarget_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeTarget.TextChanged
        ' Editing the time target keeps the third summary line current.
        SetLine3()
    End Sub

    Private Sub cboVerdict_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVerdict.SelectedIndexChanged
        DoVerdictCalc()
    End Sub

    ''' <summary>
    ''' Refreshes the third summary line first. For a non-trade verdict it then clears the trade
    ''' boxes; otherwise it checks the verdict against the candle and computes stop loss, risk,
    ''' reward and ratio.
    ''' </summary>
    Private Sub DoVerdictCalc()
        SetLine3()
        If Me.cboVerdict.SelectedIndex < 2 Then
            Me.txtStopLoss.Text = ""
            Me.txtRisk.Text = ""
            Me.txtReward.Text = ""
            Me.txtRR.Text = ""
            ' Clearing the target raises its TextChanged handler, which rebuilds the third summary
            ' line again.
            Me.txtTarget.Text = ""
            Me.txtTarget.Enabled = False
            Me.txtTimeTarget.Enabled = False
        Else
            '
            ' do some validations regarding the verdict accuracy
            '
            If (Me.txtCS.Text = "Buy" And Me.cboVerdict.SelectedIndex <> 2 _
            Or (Me.txtCS.Text = "Sell" And Me.cboVerdict.SelectedIndex <> 3)) Then
                MsgBox("Re-Check Verdict")
                Me.txtStopLoss.Text = ""
                Me.txtRisk.Text = ""
                Me.txtReward.Text = ""
                Me.txtRR.Text = ""
                Me.txtTarget.Enabled = False
                Me.txtTimeTarget.Enabled = False
            Else
                Me.txtTarget.Enabled = True
                Me.txtTimeTarget.Enabled = True
                ' The stop loss must be computed before the risk. txtTarget_LostFocus is called
                ' last so that reward and ratio use the new stop.
                Me.CalcSL()
                If Me.cboVerdict.SelectedIndex = 2 Then
                    ' Worked example: a close of 100 and a stop of 99.80 give a risk of 0.20.
                    Me.txtRisk.Text = Format(Val(Me.txtClose.Text) - Val(Me.txtStopLoss.Text), "0.00")
                Else
                    Me.txtRisk.Text = Format(Val(Me.txtStopLoss.Text) - Val(Me.txtClose.Text), "0.00")
                End If
                Me.txtTarget_LostFocus(Nothing, Nothing)
            End If
        End If
    End Sub
End Class
