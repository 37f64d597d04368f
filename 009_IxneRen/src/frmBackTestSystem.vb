' Runs a back test of a chosen trading system over one symbol's price bars and writes a trade log
' and summary into lvTMSignal, with a per-bar trace in ListBox1. Initialise reads the symbol's
' master data, fills the system and bar-size choices and sets the caption. cmdBackTest_Click
' clears the shared counters, then calls Backtest or Backtest_Custom. Each walks the bars, opens
' and closes positions from formula signals, and ends with AddBackTestingEndCommentsToList.
' CalculateContinuousGainLoss then reads the finished list to add streak, margin and return rows.
' The form-level fields carry the open position, its entry price and the running counts between
' these methods, so they are reset before every run.
Imports System.Data.OleDb
Imports BELRATO.DataLibrary
Imports BELRATO.OleDBLibrary
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance
Imports Easychart.Finance.Win

''' <summary>
''' Form whose fields hold both the inputs captured by Initialise and the mutable state of the back
''' test in progress. lvTMSignal is the result table, and ListBox1 receives a line of trace text for
''' most in-range bars.
''' </summary>
Public Class frmBackTestSystem
    ''' <summary>
    ''' Sentinel TSID given to the admin-only MACD row that Initialise appends. Because it is
    ''' negative, the SelectedValue &lt; 0 test in cmdBackTest_Click routes it to Backtest_Custom.
    ''' Backtest_Custom compares against it to choose the MACDSYS formulas and the exit-signal
    ''' handling.
    ''' </summary>
    Private Const TS_MACD As Integer = -1000
    Private msSymbol As String
    ''' <summary>
    ''' Data folder passed to Initialise. An empty string selects the intraday lookup there and the
    ''' DBDataManager provider in both back tests; otherwise an MSDataManager is built on this path.
    ''' </summary>
    Private msPath As String
    ''' <summary>
    ''' Bar time frame filled by the security lookup in Initialise; it decides which cboTick entries
    ''' are offered and how SetIDPPeriodicity reads them. Both back tests overwrite it with Intraday
    ''' when msPath is empty.
    ''' </summary>
    Private msPeriodicity As DataProvider.MetaStockTimeFrame
    Private mnInterval As Integer
    Private l As ListView = Nothing
    ''' <summary>
    ''' Open-position state shared across bars: empty when flat, "B" for long and "S" for short. It
    ''' is copied from the new list item's Tag when a position opens and set back to empty on every
    ''' close path.
    ''' </summary>
    Private msExistingSignal As String = ""
    ''' <summary>
    ''' Close price at which the open position was entered. Every realised result is measured from
    ''' it, including stop-loss exits.
    ''' </summary>
    Private mdPrevPrice As Double = 0
    ''' <summary>
    ''' Stop-loss reference taken from Metastock.GetSLCompareValue at entry, using the cboApplyOn
    ''' choice. Only the stop tests compare against it, so a stop can trigger from a level other
    ''' than the entry price while the booked result still uses mdPrevPrice.
    ''' </summary>
    Private mdPrevPriceForSL As Double = 0
    ''' <summary>
    ''' Profit target and stop distance in points, read from txtPoints and txtStopLoss at the start
    ''' of each back test. 20000 is used when the box gives zero or less.
    ''' </summary>
    Private mdTarget As Double = 0
    Private mdSL As Double = 0
    ''' <summary>
    ''' Running commission in points. Each GetComission call adds to it, and
    ''' AddBackTestingEndCommentsToList subtracts it from the gross result.
    ''' </summary>
    Private mdCommision As Double = 0
    ''' <summary>
    ''' Net result. AddBackTestingEndCommentsToList sets it to gross points minus commission, then
    ''' CalculateContinuousGainLoss multiplies it by the share count in place. That pair therefore
    ''' runs once each, in that order, per back test.
    ''' </summary>
    Private mdFinalGainLoss As Double = 0
    ''' <summary>
    ''' mnTotalBuys and mnTotalSells count positions opened per direction. mnPCalls and mnLCalls
    ''' count closed trades by outcome, and mnSLTriggered counts stop-loss exits only. All are
    ''' cleared in cmdBackTest_Click and printed by AddBackTestingEndCommentsToList.
    ''' </summary>
    Private mnTotalBuys, mnTotalSells As Integer
    Private mnPCalls, mnLCalls As Integer
    Private mnSLTriggered As Integer
    ''' <summary>
    ''' True when Initialise received no path. It is only shown in the Intraday Y/N header row.
    ''' </summary>
    Private mbIntraday As Boolean = False
    ''' <summary>
    ''' Minutes per intraday bar, recorded by SetIDPPeriodicity. The first-bar signal substitution
    ''' reads it to shift the day's first tick time by 10 minutes for 15 or 30 minute bars and by 40
    ''' minutes for 60 minute bars.
    ''' </summary>
    Private mnRepeat As Integer = 5

    ''' <summary>
    ''' Prepares the form for one symbol before a back test can run. An empty sPath takes the
    ''' intraday lookup and sets mbIntraday; otherwise the lookup reads from the given folder. Each
    ''' call appends to Me.Text, so calling it twice on the same instance repeats the symbol in the
    ''' caption.
    ''' </summary>
    Public Sub Initialise(ByVal sSymbol As String, ByVal sPath As String)
        Dim sActualSymbol, sDescription, sInstrument As String
        Dim nInterval As Short
        Dim dSplit, dEPS As Double
        Dim sCurrency As String
        Dim bSymbolChanged, bContinuous As Boolean
        Dim con As OleDbConnection
        Dim nTrack As Integer
        Dim dtSys As DataTable
        Dim bAdmin As Boolean
        Dim drNew As DataRow
        Dim bResult As Boolean

        ' Defaults the stop-loss reference choice to its fourth entry. That choice feeds
        ' GetSLCompareValue at every entry and the Stop Loss on header row.
        cboApplyOn.SelectedIndex = 3
        sActualSymbol = sSymbol
        msSymbol = sSymbol
        msPath = sPath

        If sPath = "" Then
            mbIntraday = True
            sInstrument = ""
            sDescription = ""
            sCurrency = ""
            ' msPeriodicity is handed to the lookup here and in the other branch, and is read
            ' afterwards to build the cboTick list, so these lookups have to run before that step.
            GetSecurityMasterInformation_ID(sInstrument, msSymbol, sPath, sCurrency, msPeriodicity, nInterval, dSplit, dEPS, sDescription, 5, bResult)
            mnInterval = nInterval
        Else
            mbIntraday = False
            GetSecurityMasterInformation(msPath, sActualSymbol, msSymbol, sInstrument, sCurrency, msPeriodicity, nInterval, dEPS, dSplit, sDescription)
            mnInterval = nInterval
        End If

        ' sActualSymbol starts equal to sSymbol, so a difference means the path lookup replaced
        ' it. In that case the caption shows the requested name followed by the resolved one.
        bSymbolChanged = (sActualSymbol <> sSymbol)
        If bSymbolChanged Then
            Me.Text = Me.Text & " : " & sSymbol & " - " & sActualSymbol
        Else
            Me.Text = Me.Text & " : " & sSymbol
        End If

        ' Systems come from TSBMaster sorted by name. TSID becomes the combo value, which the back
        ' tests splice into formula names such as SIGNAL_<TSID> and SIGNALCONT_<TSID>.
        dtSys = BELRATO.OleDBLibrary.GetDataTable("SELECT TSID, TSName FROM TSBMaster ORDER BY TSName", "T", gsConStr, con, nTrack)
        bAdmin = gbAdminMode
        ' In admin mode an extra row with TSID TS_MACD is appended after the sorted rows, so it
        ' appears last in the list.
        If bAdmin Then
            drNew = dtSys.NewRow
            drNew("TSID") = TS_MACD
            drNew("TSName") = "* MACD *"
            dtSys.Rows.Add(drNew)
        End If
        cboSystem.DataSource = dtSys
        cboSystem.DisplayMember = "TSName"
        cboSystem.ValueMember = "TSID"

        ' Nothing is preselected, which makes cmdBackTest_Click refuse to run until the user picks
        ' a system.
        cboSystem.SelectedIndex = -1

        ' For intraday data the items already in cboTick are kept, and SetIDPPeriodicity maps
        ' indices 0 to 3 to 5, 15, 30 and 60 minutes. Otherwise the list is rebuilt as five
        ' calendar periods that map to indices 0 to 4.
        bContinuous = (msPeriodicity = DataProvider.MetaStockTimeFrame.Intraday)
        If bContinuous Then
            cboTick.Enabled = True
            cboTick.SelectedIndex = 0
        Else
            cboTick.Items.Clear()
            cboTick.Items.Add("Daily")
            cboTick.Items.Add("Weekly")
            cboTick.Items.Add("Monthly")
            cboTick.Items.Add("Quarterly")
            cboTick.Items.Add("Yearly")
            cboTick.Enabled = True
            cboTick.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Runs one back test end to end. Close and copy, and the target and stop boxes read during the
    ''' run, are disabled until it finishes. All per-run counters and position fields are cleared
    ''' first, because both back tests and GetComission only ever add to them.
    ''' </summary>
    Private Sub cmdBackTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackTest.Click
        Dim b As Boolean

        ' cboSystem starts unselected after Initialise, so this forces an explicit choice before
        ' any data is loaded.
        If cboSystem.SelectedIndex = -1 Then
            MsgBox("Please select a trading system", MsgBoxStyle.OkOnly, LicensedTo)
            cboSystem.Focus()
            Exit Sub
        End If

        cmdClose.Enabled = False
        cmdCopyToClipboard.Enabled = False
        txtPoints.Enabled = False
        txtStopLoss.Enabled = False

        mdCommision = 0
        mdFinalGainLoss = 0
        mnTotalBuys = 0
        mnTotalSells = 0
        mnPCalls = 0
        mnLCalls = 0
        mnSLTriggered = 0
        msExistingSignal = ""
        mdPrevPrice = 0
        mdPrevPriceForSL = 0
        mdTarget = 0
        mdTarget = 0

        ' An empty end time takes LastTradingSystemSignal, and a larger one is pulled back to it.
        ' The comparison is on text, just as the back tests compare bar times formatted HH:mm
        ' against this value. For example, if both are HH:mm text, "15:20" against "15:10" clamps
        ' to "15:10".
        If txtEndTime.Text = "" Then
            txtEndTime.Text = LastTradingSystemSignal()
        End If
        If txtEndTime.Text > LastTradingSystemSignal() Then
            txtEndTime.Text = LastTradingSystemSignal()
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Negative system values, such as TS_MACD, go to Backtest_Custom. The streak and margin
        ' rows are added only when the chosen back test returns True, which happens only after its
        ' summary rows are written.
        If cboSystem.SelectedValue < 0 Then
            b = Backtest_Custom(txtEndTime.Text)
            If b Then
                CalculateContinuousGainLoss()
            End If
        Else
            b = Backtest(txtEndTime.Text)
            If b Then
                CalculateContinuousGainLoss()
            End If
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default

        cmdClose.Enabled = True
        cmdCopyToClipboard.Enabled = True
        txtPoints.Enabled = True
        txtStopLoss.Enabled = True
    End Sub

    ''' <summary>
    ''' Appends streak, margin and return rows below the summary by rescanning every row already in
    ''' lvTMSignal. The highest value in the price column becomes the contract price, and the points
    ''' column drives two streak trackers. Rows with a blank points cell, such as entries and header
    ''' rows, leave the streaks as they are. It relies on mdFinalGainLoss already holding net
    ''' points.
    ''' </summary>
    Private Sub CalculateContinuousGainLoss()
        Dim item As ListViewItem
        Dim dMaxLoss, dMaxGain, dMaxContractValue, dCurrentLoss, dCurrentGain, dPts As Double
        Dim bMaxLoss, bMaxGain As Boolean
        Dim dMaxPointValue As Double

        dMaxLoss = 0
        dMaxGain = 0

        dCurrentLoss = 0
        dCurrentGain = 0

        bMaxLoss = False
        bMaxGain = False

        dMaxPointValue = 0

        For Each item In lvTMSignal.Items
            ' Val gives 0 for labels and blank text, so text-only rows never raise the maximum.
            If Val(item.SubItems(colPrice.Index).Text) > dMaxPointValue Then
                dMaxPointValue = Val(item.SubItems(colPrice.Index).Text)
            End If

            ' Worked example: points -5, -3, +4, +2, -1 build a loss run of -8, which is stored in
            ' dMaxLoss when +4 arrives. They also build a gain run of 6, stored in dMaxGain when
            ' -1 arrives. A zero ends both runs. A run still open at the last row is never
            ' compared, so the trailing -1 does not count.
            If item.SubItems(colPts.Index).Text <> "" Then
                dPts = Val(item.SubItems(colPts.Index).Text)
                If dPts < 0 Then
                    '      Loss
                    If bMaxLoss = False Then
                        bMaxLoss = True
                    End If
                    dCurrentLoss = dCurrentLoss + dPts
                Else
                    '     Gain
                    If bMaxLoss = True Then
                        ' A finished loss run is compared only on the first non-negative result
                        ' after it, keeping the most negative sum seen.
                        If dCurrentLoss < dMaxLoss Then
                            dMaxLoss = dCurrentLoss
                        End If
                    End If
                    dCurrentLoss = 0
                    bMaxLoss = False
                End If

                If dPts > 0 Then
                    '      Gain
                    If bMaxGain = False Then
                        bMaxGain = True
                    End If
                    dCurrentGain = dCurrentGain + dPts
                Else
                    '     Loss
                    If bMaxGain = True Then
                        ' A finished gain run is compared only on the first non-positive result
                        ' after it, keeping the largest sum seen.
                        If dCurrentGain > dMaxGain Then
                            dMaxGain = dCurrentGain
                        End If
                    End If
                    dCurrentGain = 0
                    bMaxGain = False
                End If
            End If
        Next

        ' Blank separator row. Every row added here has one text plus four subitems so that all
        ' list columns are filled.
        item = lvTMSignal.Items.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Red
        item.SubItems.Add("")
        item.SubItems.Add("Max. Continuous Loss")
        item.SubItems.Add(Format(dMaxLoss, "0.00"))
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Green
        item.SubItems.Add("")
        item.SubItems.Add("Max. Continuous Gain")
        item.SubItems.Add(Format(dMaxGain, "0.00"))
        item.SubItems.Add("")


        item = lvTMSignal.Items.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("")
        item.BackColor = Drawing.Color.Gray
        item.ForeColor = Drawing.Color.White
        item.UseItemStyleForSubItems = True
        item.SubItems.Add("")
        ' Section header for the money rows. The share count is shown as typed, while the
        ' calculations below use Val of the same text.
        item.SubItems.Add("Gain/Loss for " & txtShares.Text & " shares")
        item.SubItems.Add("")
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Average Max. Contract Value")
        ' Contract value is the highest price seen times the share count, e.g. 250 × 100 = 25000.
        item.SubItems.Add(Format(dMaxPointValue * Val(txtShares.Text), "0.00"))
        item.SubItems.Add("")

        ' Margin is that value times the margin percentage, e.g. 25000 × 20 / 100 = 5000. The
        ' safety factor below scales it, e.g. × 2 = 10000, and the scaled figure is the divisor
        ' for the return percentage.
        dMaxContractValue = dMaxPointValue * Val(txtShares.Text) * (Val(txtMarginAct.Text) / 100)

        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Margin")
        item.SubItems.Add(Format(dMaxContractValue, "0.00"))
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Margin x Safety factor (" & txtMarginSafety.Text & ")")
        dMaxContractValue = dMaxContractValue * Val(txtMarginSafety.Text)
        item.SubItems.Add(Format(dMaxContractValue, "0.00"))
        item.SubItems.Add("")

        ' Converts net points to money by the share count, in place; e.g. 30 net points × 100
        ' shares = 3000. The percentage below is then 100 × 3000 / 10000 = 30. The division is in
        ' Double, so a zero margin or safety factor yields an infinite or undefined value rather
        ' than an exception.
        mdFinalGainLoss = mdFinalGainLoss * Val(txtShares.Text)
        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Return on Investment")
        item.SubItems.Add(Format(mdFinalGainLoss, "0.00"))
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Return on Investment %")
        item.SubItems.Add(Format(100 * mdFinalGainLoss / dMaxContractValue, "0.00"))
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("")
        item.BackColor = Drawing.Color.Gray
        item.ForeColor = Drawing.Color.White
        item.UseItemStyleForSubItems = True
        item.SubItems.Add("")
        item.SubItems.Add("*** TRADE WISELY ***")
        item.SubItems.Add("")
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")

        ' Scrolls the list so the last appended row is visible.
        item.EnsureVisible()
    End Sub

    ''' <summary>
    ''' Returns the commission for one completed trade and adds it to mdCommision. The rate is the
    ''' txtCommission percentage applied to both prices. At 0.05 percent with close 110 and entry
    ''' 100, the charge is 0.0005 × 110 + 0.0005 × 100 = 0.105 points. A blank or zero box returns 0
    ''' and adds nothing. The back tests call it once on every close and never on entry.
    ''' </summary>
    Public Function GetComission(ByVal dP1 As Double, ByVal dP2 As Double) As Double
        Dim dCommissionRate, dComission As Double

        dCommissionRate = Val(txtCommission.Text) / 100
        dComission = 0
        If dCommissionRate = 0 Then
            dComission = 0
        Else
            dComission = dP1 * dCommissionRate
            dComission = dComission + (dP2 * dCommissionRate)
        End If
        mdCommision = mdCommision + dComission

        Return dComission
    End Function

    ''' <summary>
    ''' Writes the parameter header rows at the top of the freshly cleared list. It prints mdTarget
    ''' and mdSL, so both back tests set those fields before calling it. The dates are shown exactly
    ''' as typed in the input boxes.
    ''' </summary>
    Private Sub AddBackTestingStartCommentsToList(ByVal sFromDate As String, ByVal sToDate As String)
        Dim item As ListViewItem

        item = lvTMSignal.Items.Add("System")
        item.SubItems.Add("")
        item.SubItems.Add(cboSystem.Text)
        item.SubItems.Add("")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("Period")
        item.SubItems.Add("")
        item.SubItems.Add(sFromDate & "-" & sToDate)
        item.SubItems.Add("")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("Intraday Y/N")
        item.SubItems.Add("")
        item.SubItems.Add(IIf(mbIntraday, "Y", "N"))
        item.SubItems.Add("")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("Symbol")
        item.SubItems.Add("")
        item.SubItems.Add(msSymbol)
        item.SubItems.Add("")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("Book Profit after")
        item.SubItems.Add("")
        item.SubItems.Add(Format(mdTarget, "0.00"))
        item.SubItems.Add("points")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("Stop Loss")
        item.SubItems.Add("")
        item.SubItems.Add(Format(mdSL, "0.00"))
        item.SubItems.Add("points")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("Stop Loss on")
        item.SubItems.Add("")
        item.SubItems.Add(cboApplyOn.Text)
        item.SubItems.Add("")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")


    End Sub

    ''' <summary>
    ''' Sets the provider's bar cycle from the cboTick index. Intraday data gets minute bars with a
    ''' repeat of 5, 15, 30 or 60, and the same count is stored in mnRepeat; any other index falls
    ''' back to 5. Other data gets day, week, month or quarter bars for indices 0 to 3 and year bars
    ''' otherwise, leaving mnRepeat unchanged.
    ''' </summary>
    Private Sub SetIDPPeriodicity(ByRef idp As DataProvider.IDataProvider)
        If msPeriodicity = DataProvider.MetaStockTimeFrame.Intraday Then
            idp.DataCycle.CycleBase = DataCycleBase.MINUTE
            Select Case cboTick.SelectedIndex
                Case 0
                    idp.DataCycle.Repeat = 5
                    mnRepeat = 5
                Case 1
                    idp.DataCycle.Repeat = 15
                    mnRepeat = 15
                Case 2
                    idp.DataCycle.Repeat = 30
                    mnRepeat = 30
                Case 3
                    idp.DataCycle.Repeat = 60
                    mnRepeat = 60
                Case Else
                    idp.DataCycle.Repeat = 5
                    mnRepeat = 5
            End Select
        Else
            Select Case cboTick.SelectedIndex
                Case 0
                    idp.DataCycle.CycleBase = DataCycleBase.DAY
                Case 1
                    idp.DataCycle.CycleBase = DataCycleBase.WEEK
                Case 2
                    idp.DataCycle.CycleBase = DataCycleBase.MONTH
                Case 3
                    idp.DataCycle.CycleBase = DataCycleBase.QUARTER
                Case Else
                    idp.DataCycle.CycleBase = DataCycleBase.YEAR
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns the TickTime of the earliest RTData row for the symbol on the given date, matching
    ''' the date as yyyyMMdd text. With no row for that day it returns gsFirstIntraTickTime. The
    ''' back tests use the result to recognise the first bar of each day.
    ''' </summary>
    Private Function GetFirstTickForDate(ByVal dt As Date, ByVal sSymbol As String) As String
        Dim sTime As String
        Dim sSQL As String
        Dim dr As OleDbDataReader
        Dim con As OleDbConnection = Nothing
        Dim nTrack As Integer = 0

        sSQL = "SELECT TOP 1 * FROM RTData WHERE Stock = " & BELRATO.DataLibrary.EncloseStrInQuotes(sSymbol)
        sSQL = sSQL & " AND TickDate = " & BELRATO.DataLibrary.EncloseStrInQuotes(Format(dt, "yyyyMMdd"))
        sSQL = sSQL & " ORDER BY TickTime"

        dr = BELRATO.OleDBLibrary.GetDataReader(sSQL, gsIDConStr, con, nTrack)
        If dr.Read Then
            sTime = BELRATO.DataLibrary.GetColumnValue(dr, "TickTime")
        Else
            sTime = gsFirstIntraTickTime
        End If
        dr.Close()

        Return sTime
    End Function

    ''' <summary>
    ''' Simulates trading the system in cboSystem over a prompted date range and returns True once
    ''' the summary is written. Entry signals are 0 for no change, 1 for buy and any other non-zero
    ''' value for sell. A position closes on the profit target, the stop loss, the time cut-off, any
    ''' new non-zero signal, or a bar outside the range. One still open after the loop is closed at
    ''' the last in-range close.
    ''' </summary>
    Private Function Backtest(ByVal sLastSignalCheckTime As String) As Boolean
        Dim idp As DataProvider.IDataProvider
        Dim dProvider As DataProvider.DataManagerBase
        Dim sSig As FormulaData
        Dim nSig As FormulaData
        Dim fSig As FormulaBase
        Dim sSymbol As String
        Dim pkg As FormulaPackage
        Dim dp As DataProvider.MetaStockTimeFrame = msPeriodicity
        Dim sNewDate As String = ""
        Dim sPath As String = msPath
        Dim dTotalGainLoss As Double = 0
        Dim dPointsfromPrice As Double = 0
        Dim dPrice As Double = 0
        Dim bHold As Boolean = False
        Dim bPrevSignalWasAfternoon As Boolean = True
        Dim bCheck As Boolean = False
        Dim dtPrevDate As Date = Nothing
        Dim dtBarDate As DateTime
        Dim nSignal As Integer
        Dim item As ListViewItem

        ' The time and daily-cap gates below apply only while this flag is True. System value 1002
        ' sets it False, so that system's entries and exits ignore txtTime, both cap boxes and
        ' sLastSignalCheckTime.
        bPrevSignalWasAfternoon = IIf(cboSystem.SelectedValue = "1002", False, True)
        ' Returning False until the end lets the caller skip the streak rows when the run leaves
        ' early.
        Backtest = False
        PluginManager.Load(FormulaHelper.Root + "Plugins\")
        ' Formulas are found by name after the plugins load: SIGNAL_<TSID> here and
        ' SIGNALCONT_<TSID> below. Only the last FormulaData in each package is used as the
        ' series.
        fSig = FormulaBase.GetFormulaByName("SIGNAL_" & cboSystem.SelectedValue)

        lvTMSignal.Items.Clear()
        sSymbol = msSymbol
        ' Dates are prompted on every run with fixed defaults, the To default being 31 March of
        ' the year after the current one. Both are compared by calendar date only, inclusive at
        ' both ends.
        Dim sFromDate As String = Win.InputBox.ShowInputBox("From Date (dd.mm.yyyy)", "01.04.2008")
        Dim sToDate As String = Win.InputBox.ShowInputBox("To Date (dd.mm.yyyy)", "31.03." + (Now.Year + 1).ToString)
        Dim dtFromDate As DateTime = BELRATO.DateLibrary.ConvertDateInternalToVB(sFromDate, "")
        Dim dtToDate As DateTime = BELRATO.DateLibrary.ConvertDateInternalToVB(sToDate, "")
        ' Val gives 0 for blank or non-numeric text, so an empty box falls back to 20000 points.
        mdTarget = Val(txtPoints.Text)
        If mdTarget <= 0 Then
            mdTarget = 20000
        End If
        mdSL = Val(txtStopLoss.Text)
        If mdSL <= 0 Then
            mdSL = 20000
        End If
        AddBackTestingStartCommentsToList(sFromDate, sToDate)
        Try
            ' An empty path selects the intraday database, and msPeriodicity is forced to Intraday
            ' here. That changes the bar labels and first-bar handling below, whatever time frame
            ' Initialise received.
            If sPath = "" Then
                msPeriodicity = DataProvider.MetaStockTimeFrame.Intraday
                dProvider = New DBDataManager
            Else
                dProvider = New Easychart.Finance.DataProvider.MSDataManager(sPath)
            End If

            idp = dProvider(sSymbol)
            If Not idp Is Nothing Then
                SetIDPPeriodicity(idp)
            Else
                ' Exit Function skips the forced close and the summary, so the result is False
                ' with only the header rows in the list.
                Exit Function
            End If

            Dim cnt As Integer

            pkg = fSig.Run(idp)
            ' sSig and nSig are indexed by the same bar number as the provider's DATE and CLOSE
            ' columns.
            sSig = pkg(pkg.Count - 1)
            Dim fNSig As FormulaBase = FormulaBase.GetFormulaByName("SIGNALCONT_" & cboSystem.SelectedValue)
            pkg = fNSig.Run(idp)
            nSig = pkg(pkg.Count - 1)

            ' An empty entry series skips the loop and leads straight to a summary of zero totals.
            If sSig.Length > 0 Then
                For cnt = 0 To idp.Count - 1
                    ' Bar dates are OLE Automation values. dtPrevDate starts at the minimum date,
                    ' so the first bar always counts as a new day.
                    dtBarDate = Date.FromOADate(idp("DATE")(cnt))
                    ' At each new calendar day the daily points tally is cleared and that day's
                    ' first tick time is fetched. Day changes are tracked on every bar, including
                    ' bars outside the date range.
                    If dtPrevDate.Date <> dtBarDate.Date Then
                        dtPrevDate = dtBarDate
                        dPointsfromPrice = 0
                        bHold = False
                        sNewDate = GetFirstTickForDate(dtPrevDate, sSymbol)
                    End If
                    If dtBarDate.Date >= dtFromDate And dtBarDate.Date <= dtToDate Then
                        nSignal = sSig(cnt)
                        ' sPath is reused as the bar label: the date alone for non-intraday data,
                        ' date plus HH:mm for intraday. It keeps the last in-range label, which
                        ' the forced closes below also print.
                        sPath = IIf(msPeriodicity <> DataProvider.MetaStockTimeFrame.Intraday, Format(dtBarDate, "dd.MM.yyyy"), Format(dtBarDate, "dd.MM.yyyy HH:mm"))
                        dPrice = idp("CLOSE")(cnt)
                        If msExistingSignal = "" Then
                            '    Fresh Call
                            If msPeriodicity = DataProvider.MetaStockTimeFrame.Intraday Then
                                If nSignal = 0 Then
                                    Dim sFirstTime As String = sNewDate
                                    Dim dtTmp As DateTime = BELRATO.DateLibrary.ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), sFirstTime)
                                    If mnRepeat = 15 Or mnRepeat = 30 Then
                                        dtTmp = dtTmp.AddMinutes(10)
                                    ElseIf mnRepeat = 60 Then
                                        dtTmp = dtTmp.AddMinutes(40)
                                    End If
                                    sFirstTime = Format(dtTmp, "HH:mm")
                                    If Format(dtBarDate, "HH:mm") = sFirstTime Then
                                        nSignal = nSig(cnt)
                                    End If
                                End If
                            End If
                            ' bCheck blocks a new entry when the bar is earlier than txtTime. It
                            ' also blocks one when today's realised points times the share count
                            ' exceed the profit cap or, on a loss, the loss cap. For example, 25
                            ' points × 50 shares = 1250 is above a cap of 1000, so no further
                            ' entries are taken that day.
                            bCheck = False
                            If txtTime.Text <> "" And bPrevSignalWasAfternoon Then
                                If Format(dtBarDate, "HH:mm") < txtTime.Text Then
                                    bCheck = True
                                End If
                            End If
                            If Val(txtMaxProfit.Text) <> 0 And bPrevSignalWasAfternoon Then
                                If dPointsfromPrice * Val(txtShares.Text) > Val(txtMaxProfit.Text) Then
                                    ' reached max profit bar
                                    bCheck = True
                                End If
                            End If
                            If Val(txtMaxLoss.Text) <> 0 And dPointsfromPrice < 0 And bPrevSignalWasAfternoon Then
                                ' loss is negative
                                If Math.Abs(dPointsfromPrice) * Val(txtShares.Text) > Val(txtMaxLoss.Text) Then
                                    ' reached max loss bar
                                    bCheck = True
                                End If
                            End If
                            If bCheck = False Then
                                ' An entry needs a non-zero signal and, when the gates apply, a
                                ' bar time no later than sLastSignalCheckTime, compared as text.
                                If nSignal <> 0 And IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") <= sLastSignalCheckTime, True) Then
                                    '    Fresh Call
                                    item = lvTMSignal.Items.Add(sPath)
                                    item.SubItems.Add(Format(dPrice, "0.00"))
                                    If nSignal = 1 Then
                                        mnTotalBuys += 1
                                        ListBox1.Items.Add(sPath & " Fresh Signal: Buy")
                                        item.SubItems.Add("Buy")
                                        item.Tag = "B"
                                    Else
                                        mnTotalSells += 1
                                        ListBox1.Items.Add(sPath & " Fresh Signal: Sell")
                                        item.SubItems.Add("Sell")
                                        item.Tag = "S"
                                    End If
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    ' The direction comes from the Tag just set; the entry close
                                    ' and stop reference are kept for the following bars.
                                    msExistingSignal = item.Tag
                                    mdPrevPrice = dPrice
                                    mdPrevPriceForSL = Metastock.GetSLCompareValue(idp, cnt, cboApplyOn)
                                End If
                            End If
                        Else
                            ' With a position open, a zero signal means the system still agrees,
                            ' so only the target, the cut-off time or the stop loss can close it.
                            If nSignal = 0 Then
                                ListBox1.Items.Add(sPath & " Signal has not changed")
                                If msExistingSignal = "B" Then  '   Last call was a buy
                                    ' A long closes when its gain reaches mdTarget or, with the
                                    ' gates on, once the bar time passes sLastSignalCheckTime. The
                                    ' row reads Close Position in the second case even if the
                                    ' target was also met. Example: entry 100, target 5 and close
                                    ' 105.5 book +5.5.
                                    If (dPrice - mdPrevPrice >= mdTarget) Or IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") > sLastSignalCheckTime, False) Then
                                        ListBox1.Items.Add(sPath & " Price target met (B) - profit booked")
                                        item = lvTMSignal.Items.Add(sPath)
                                        item.SubItems.Add(Format(dPrice, "0.00"))
                                        If IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") > sLastSignalCheckTime, False) Then
                                            item.SubItems.Add("Close Position")
                                        Else
                                            item.SubItems.Add("Book Profits")
                                        End If
                                        mnPCalls += 1
                                        dTotalGainLoss += (dPrice - mdPrevPrice)
                                        dPointsfromPrice += (dPrice - mdPrevPrice)
                                        item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                                        If dPrice - mdPrevPrice >= 0 Then
                                            item.ForeColor = Drawing.Color.Green
                                        Else
                                            item.ForeColor = Drawing.Color.Red
                                        End If
                                        ' Commission is charged here, on both the entry and
                                        ' closing prices.
                                        item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                        item.Tag = ""
                                        msExistingSignal = ""
                                    Else
                                        ' The long stop measures the fall from mdPrevPriceForSL
                                        ' but books the result from the entry price. Example:
                                        ' reference 98, entry 100, stop 5 and close 92.5 fall 5.5,
                                        ' which is at least 5, so the trade records 92.5 − 100 =
                                        ' −7.5.
                                        If dPrice - mdPrevPriceForSL < 0 Then
                                            '     price falls from the buying price
                                            If Math.Abs(dPrice - mdPrevPriceForSL) >= mdSL Then
                                                '       Stop Loss triggered
                                                ListBox1.Items.Add(sPath & " Stop Loss triggered (B) - position closed")
                                                item = lvTMSignal.Items.Add(sPath)
                                                item.SubItems.Add(Format(dPrice, "0.00"))
                                                item.SubItems.Add("Stop Loss triggered")
                                                mnLCalls += 1
                                                mnSLTriggered += 1
                                                dTotalGainLoss += dPrice - mdPrevPrice
                                                dPointsfromPrice += dPrice - mdPrevPrice
                                                item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                                                item.ForeColor = Drawing.Color.Red
                                                item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                                item.Tag = ""
                                                msExistingSignal = ""
                                            End If
                                        Else
                                            ListBox1.Items.Add(sPath & " Price target not met")
                                        End If
                                    End If
                                Else    '   Last call was a sell
                                    ' The short side mirrors the long: profit is entry minus
                                    ' close, so entry 200, target 10 and close 189 book +11.
                                    If mdPrevPrice - dPrice >= mdTarget Or IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") > sLastSignalCheckTime, False) Then
                                        ListBox1.Items.Add(sPath & " Price target met (S) - profit booked")
                                        item = lvTMSignal.Items.Add(sPath)
                                        item.SubItems.Add(Format(dPrice, "0.00"))
                                        If IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") > sLastSignalCheckTime, False) Then
                                            item.SubItems.Add("Close Position")
                                        Else
                                            item.SubItems.Add("Book Profits")
                                        End If
                                        mnPCalls += 1
                                        dTotalGainLoss += (mdPrevPrice - dPrice)
                                        dPointsfromPrice += (mdPrevPrice - dPrice)
                                        item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                                        If mdPrevPrice - dPrice >= 0 Then
                                            item.ForeColor = Drawing.Color.Green
                                        Else
                                            item.ForeColor = Drawing.Color.Red
                                        End If
                                        item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                        item.Tag = ""
                                        msExistingSignal = ""
                                    Else
                                        ' The short stop triggers when the close rises above the
                                        ' stop reference by at least mdSL; the loss is still
                                        ' measured from the entry price.
                                        If mdPrevPriceForSL - dPrice < 0 Then
                                            '    For a selling position, we reassess the loss point
                                            If Math.Abs(mdPrevPriceForSL - dPrice) >= mdSL Then
                                                '       Stop Loss triggered
                                                ListBox1.Items.Add(sPath & " Stop Loss triggered (S) - position closed")
                                                item = lvTMSignal.Items.Add(sPath)
                                                item.SubItems.Add(Format(dPrice, "0.00"))
                                                item.SubItems.Add("Stop Loss triggered")
                                                mnLCalls += 1
                                                mnSLTriggered += 1
                                                dTotalGainLoss += mdPrevPrice - dPrice
                                                dPointsfromPrice += mdPrevPrice - dPrice
                                                item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                                                item.ForeColor = Drawing.Color.Red
                                                item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                                item.Tag = ""
                                                msExistingSignal = ""
                                            End If
                                        Else
                                            ListBox1.Items.Add(sPath & " Price target not met")
                                        End If
                                    End If
                                End If
                            Else
                                '    This is a close position and reverse signal
                                '    Therefore clear the earlier signal
                                ListBox1.Items.Add(sPath & " Signal change")
                                ' Any non-zero signal while a position is open closes it and may
                                ' open the opposite one. A 1 settles the trade as entry minus
                                ' close, and any other non-zero value settles it as close minus
                                ' entry. This settlement does not consult msExistingSignal.
                                If nSignal = 1 Then
                                    '   Reverse signal
                                    item = lvTMSignal.Items.Add(sPath)
                                    item.SubItems.Add(Format(dPrice, "0.00"))
                                    item.SubItems.Add("Close Position")
                                    If mdPrevPrice - dPrice > 0 Then
                                        mnPCalls += 1
                                        item.ForeColor = Drawing.Color.Green
                                    Else
                                        mnLCalls += 1
                                        item.ForeColor = Drawing.Color.Red
                                    End If
                                    dTotalGainLoss += mdPrevPrice - dPrice
                                    dPointsfromPrice += mdPrevPrice - dPrice
                                    item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                                    item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                    item.Tag = ""
                                    msExistingSignal = ""
                                Else
                                    '   Reverse signal
                                    item = lvTMSignal.Items.Add(sPath)
                                    item.SubItems.Add(Format(dPrice, "0.00"))
                                    item.SubItems.Add("Close Position")
                                    If dPrice - mdPrevPrice > 0 Then
                                        mnPCalls += 1
                                        item.ForeColor = Drawing.Color.Green
                                    Else
                                        mnLCalls += 1
                                        item.ForeColor = Drawing.Color.Red
                                    End If
                                    dTotalGainLoss += dPrice - mdPrevPrice
                                    dPointsfromPrice += dPrice - mdPrevPrice
                                    item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                                    item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                    item.Tag = ""
                                    msExistingSignal = ""
                                End If
                                ' After the close, the daily caps are rechecked with the updated
                                ' tally. The new position opens only when neither cap is reached
                                ' and the time gate allows; otherwise the run stays flat.
                                bCheck = False
                                If Val(txtMaxProfit.Text) <> 0 And bPrevSignalWasAfternoon Then
                                    If dPointsfromPrice * Val(txtShares.Text) > Val(txtMaxProfit.Text) Then
                                        ' reached max profit bar
                                        bCheck = True
                                    End If
                                End If
                                If Val(txtMaxLoss.Text) <> 0 And dPointsfromPrice < 0 And bPrevSignalWasAfternoon Then
                                    ' loss is negative
                                    If Math.Abs(dPointsfromPrice) * Val(txtShares.Text) > Val(txtMaxLoss.Text) Then
                                        ' reached max loss bar
                                        bCheck = True
                                    End If
                                End If

                                If bCheck = False Then
                                    If IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") <= sLastSignalCheckTime, True) Then
                                        item = lvTMSignal.Items.Add(sPath)
                                        item.SubItems.Add(Format(dPrice, "0.00"))
                                        If nSignal = 1 Then
                                            '    Fresh Call
                                            mnTotalBuys += 1
                                            ListBox1.Items.Add(sPath & " New Signal: Buy")
                                            item.SubItems.Add("Buy")
                                            item.Tag = "B"
                                        Else
                                            mnTotalSells += 1
                                            ListBox1.Items.Add(sPath & " New Signal: Sell")
                                            item.SubItems.Add("Sell")
                                            item.Tag = "S"
                                        End If
                                        item.SubItems.Add("")
                                        item.SubItems.Add("")
                                        msExistingSignal = item.Tag
                                        mdPrevPrice = dPrice
                                        mdPrevPriceForSL = Metastock.GetSLCompareValue(idp, cnt, cboApplyOn)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' A bar outside the date range with a position still open forces a close.
                        ' dPrice and sPath still hold the last in-range bar, so that close and
                        ' label are used, and the daily tally is not updated.
                        If msExistingSignal <> "" Then
                            ' Forcefully close signal
                            ListBox1.Items.Add(sPath & " Forcefully close signal")
                            item = lvTMSignal.Items.Add(sPath)
                            item.SubItems.Add(Format(dPrice, "0.00"))
                            item.SubItems.Add("Close Position")
                            '    Forceful closure
                            If msExistingSignal = "S" Then
                                If mdPrevPrice - dPrice > 0 Then
                                    mnPCalls += 1
                                    item.ForeColor = Drawing.Color.Green
                                Else
                                    mnLCalls += 1
                                    item.ForeColor = Drawing.Color.Red
                                End If
                                dTotalGainLoss += mdPrevPrice - dPrice
                                item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                            Else
                                If dPrice - mdPrevPrice > 0 Then
                                    mnPCalls += 1
                                    item.ForeColor = Drawing.Color.Green
                                Else
                                    mnLCalls += 1
                                    item.ForeColor = Drawing.Color.Red
                                End If
                                dTotalGainLoss += dPrice - mdPrevPrice
                                item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                            End If
                            item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                            item.Tag = ""
                            msExistingSignal = ""
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
            ' After the loop, or after an exception inside the Try, which the empty Catch ignores,
            ' any position still open is closed at the last recorded close in the same way.
            If msExistingSignal <> "" Then
                ' Forcefully close signal
                ListBox1.Items.Add(sPath & " Forcefully close signal")
                item = lvTMSignal.Items.Add(sPath)
                item.SubItems.Add(Format(dPrice, "0.00"))
                item.SubItems.Add("Close Position")
                '    Forceful closure
                If msExistingSignal = "S" Then
                    If mdPrevPrice - dPrice > 0 Then
                        mnPCalls += 1
                        item.ForeColor = Drawing.Color.Green
                    Else
                        mnLCalls += 1
                        item.ForeColor = Drawing.Color.Red
                    End If
                    dTotalGainLoss += mdPrevPrice - dPrice
                    item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                Else
                    If dPrice - mdPrevPrice > 0 Then
                        mnPCalls += 1
                        item.ForeColor = Drawing.Color.Green
                    Else
                        mnLCalls += 1
                        item.ForeColor = Drawing.Color.Red
                    End If
                    dTotalGainLoss += dPrice - mdPrevPrice
                    item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                End If
                item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                item.Tag = ""
                msExistingSignal = ""
            End If

            ' The summary is written before returning True, so mdFinalGainLoss is ready when
            ' cmdBackTest_Click calls CalculateContinuousGainLoss.
            AddBackTestingEndCommentsToList(dTotalGainLoss)
            Backtest = True
    End Function

    ''' <summary>
    ''' Back test used for negative system values. For TS_MACD it runs the MACDSYS_BUYSELL entry and
    ''' MACDSYS_BUYSELLEXIT exit formulas; otherwise it uses the SIGNAL_ and SIGNALCONT_ formulas as
    ''' Backtest does. Differences: a signal in the open direction is ignored, exit values 11 and 22
    ''' square off a long and a short, the time gates are always on, and only square-off and reverse
    ''' closes add to the daily tally.
    ''' </summary>
    Private Function Backtest_Custom(ByVal sLastSignalCheckTime As String) As Boolean
        Dim idp As DataProvider.IDataProvider
        Dim dProvider As DataProvider.DataManagerBase
        Dim sSig As FormulaData
        Dim sExit As FormulaData
        Dim nSig As FormulaData
        Dim fSig, fExit As FormulaBase
        Dim sSymbol As String
        Dim pkg As FormulaPackage
        Dim dp As DataProvider.MetaStockTimeFrame = msPeriodicity
        Dim sNewDate As String = ""
        Dim sPath As String = msPath
        Dim dTotalGainLoss As Double = 0
        Dim dPointsfromPrice As Double = 0
        Dim dPrice As Double = 0
        Dim bHold As Boolean = False
        Dim bPrevSignalWasAfternoon As Boolean = True
        Dim bCheck As Boolean = False
        Dim dtPrevDate As Date = Nothing
        Dim dtBarDate As DateTime
        Dim nSignal As Integer
        Dim item As ListViewItem
        Dim nExitSignal As Integer = 0

        ' The time and cap gates are always active here, with no per-system exception.
        bPrevSignalWasAfternoon = True
        Backtest_Custom = False
        PluginManager.Load(FormulaHelper.Root + "Plugins\")
        If cboSystem.SelectedValue = TS_MACD Then
            fSig = FormulaBase.GetFormulaByName("MACDSYS_BUYSELL")
            fExit = FormulaBase.GetFormulaByName("MACDSYS_BUYSELLEXIT")
        Else
            fSig = FormulaBase.GetFormulaByName("SIGNAL_" & cboSystem.SelectedValue)
        End If
        lvTMSignal.Items.Clear()
        sSymbol = msSymbol
        Dim sFromDate As String = Win.InputBox.ShowInputBox("From Date (dd.mm.yyyy)", "01.04.2008")
        Dim sToDate As String = Win.InputBox.ShowInputBox("To Date (dd.mm.yyyy)", "31.03." + (Now.Year + 1).ToString)
        Dim dtFromDate As DateTime = BELRATO.DateLibrary.ConvertDateInternalToVB(sFromDate, "")
        Dim dtToDate As DateTime = BELRATO.DateLibrary.ConvertDateInternalToVB(sToDate, "")

        mdTarget = Val(txtPoints.Text)
        If mdTarget <= 0 Then
            mdTarget = 20000
        End If

        mdSL = Val(txtStopLoss.Text)
        If mdSL <= 0 Then
            mdSL = 20000
        End If
        AddBackTestingStartCommentsToList(sFromDate, sToDate)

        Try
            If sPath = "" Then
                msPeriodicity = DataProvider.MetaStockTimeFrame.Intraday
                dProvider = New DBDataManager
            Else
                dProvider = New Easychart.Finance.DataProvider.MSDataManager(sPath)
            End If

            idp = dProvider(sSymbol)
            If Not idp Is Nothing Then
                SetIDPPeriodicity(idp)
            Else
                Exit Function
            End If

            Dim cnt As Integer

            pkg = fSig.Run(idp)
            sSig = pkg(pkg.Count - 1)
            ' The exit series is built only for TS_MACD, and it is read only when TS_MACD is
            ' selected.
            If cboSystem.SelectedValue = TS_MACD Then
                pkg = fExit.Run(idp)
                sExit = pkg(pkg.Count - 1)
            End If
            Dim fNSig As FormulaBase = FormulaBase.GetFormulaByName("SIGNALCONT_" & cboSystem.SelectedValue)
            ' For TS_MACD the continuation formula is not run, so pkg still holds the exit
            ' package; nSig is read only for other systems.
            If cboSystem.SelectedValue <> TS_MACD Then pkg = fNSig.Run(idp)
            nSig = pkg(pkg.Count - 1)

            If sSig.Length > 0 Then
                For cnt = 0 To idp.Count - 1
                    dtBarDate = Date.FromOADate(idp("DATE")(cnt))
                    If dtPrevDate.Date <> dtBarDate.Date Then
                        dtPrevDate = dtBarDate
                        dPointsfromPrice = 0
                        bHold = False
                        ' The first tick time is fetched only for intraday data here, so other
                        ' data leaves sNewDate as it was.
                        If msPeriodicity = DataProvider.MetaStockTimeFrame.Intraday Then
                            sNewDate = GetFirstTickForDate(dtPrevDate, sSymbol)
                        End If
                    End If
                    If dtBarDate.Date >= dtFromDate And dtBarDate.Date <= dtToDate Then
                        nSignal = sSig(cnt)
                        sPath = IIf(msPeriodicity <> DataProvider.MetaStockTimeFrame.Intraday, Format(dtBarDate, "dd.MM.yyyy"), Format(dtBarDate, "dd.MM.yyyy HH:mm"))
                        dPrice = idp("CLOSE")(cnt)
                        If msExistingSignal = "" Then
                            '    Fresh Call
                            If cboSystem.SelectedValue <> TS_MACD Then
                                If msPeriodicity = DataProvider.MetaStockTimeFrame.Intraday Then
                                    If nSignal = 0 Then
                                        Dim sFirstTime As String = sNewDate
                                        Dim dtTmp As DateTime = BELRATO.DateLibrary.ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), sFirstTime)
                                        If mnRepeat = 15 Or mnRepeat = 30 Then
                                            dtTmp = dtTmp.AddMinutes(10)
                                        ElseIf mnRepeat = 60 Then
                                            dtTmp = dtTmp.AddMinutes(40)
                                        End If
                                        sFirstTime = Format(dtTmp, "HH:mm")
                                        If Format(dtBarDate, "HH:mm") = sFirstTime Then
                                            nSignal = nSig(cnt)
                                        End If
                                    End If
                                End If
                            End If
                            bCheck = False
                            If txtTime.Text <> "" And bPrevSignalWasAfternoon Then
                                If Format(dtBarDate, "HH:mm") < txtTime.Text Then
                                    bCheck = True
                                End If
                            End If
                            If Val(txtMaxProfit.Text) <> 0 And bPrevSignalWasAfternoon Then
                                If dPointsfromPrice * Val(txtShares.Text) > Val(txtMaxProfit.Text) Then
                                    ' reached max profit bar
                                    bCheck = True
                                End If
                            End If
                            If Val(txtMaxLoss.Text) <> 0 And dPointsfromPrice < 0 And bPrevSignalWasAfternoon Then
                                ' loss is negative
                                If Math.Abs(dPointsfromPrice) * Val(txtShares.Text) > Val(txtMaxLoss.Text) Then
                                    ' reached max loss bar
                                    bCheck = True
                                End If
                            End If
                            If bCheck = False Then
                                If nSignal <> 0 And IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") <= sLastSignalCheckTime, True) Then
                                    '    Fresh Call
                                    item = lvTMSignal.Items.Add(sPath)
                                    item.SubItems.Add(Format(dPrice, "0.00"))
                                    If nSignal = 1 Then
                                        mnTotalBuys += 1
                                        ListBox1.Items.Add(sPath & " Fresh Signal: Buy")
                                        item.SubItems.Add("Buy")
                                        item.Tag = "B"
                                    Else
                                        mnTotalSells += 1
                                        ListBox1.Items.Add(sPath & " Fresh Signal: Sell")
                                        item.SubItems.Add("Sell")
                                        item.Tag = "S"
                                    End If
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    msExistingSignal = item.Tag
                                    mdPrevPrice = dPrice
                                    mdPrevPriceForSL = Metastock.GetSLCompareValue(idp, cnt, cboApplyOn)
                                End If
                            End If
                        Else
                            ' The exit series is read only while a position is open. A zero in
                            ' both series leaves the target, cut-off and stop checks below in
                            ' charge.
                            If cboSystem.SelectedValue = TS_MACD Then
                                nExitSignal = sExit(cnt)
                            Else
                                nExitSignal = 0
                            End If
                            If nSignal = 0 And nExitSignal = 0 Then
                                ListBox1.Items.Add(sPath & " Signal has not changed")
                                If msExistingSignal = "B" Then  '   Last call was a buy
                                    If (dPrice - mdPrevPrice >= mdTarget) Or IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") > sLastSignalCheckTime, False) Then
                                        ListBox1.Items.Add(sPath & " Price target met (B) - profit booked")
                                        item = lvTMSignal.Items.Add(sPath)
                                        item.SubItems.Add(Format(dPrice, "0.00"))
                                        If IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") > sLastSignalCheckTime, False) Then
                                            item.SubItems.Add("Close Position")
                                        Else
                                            item.SubItems.Add("Book Profits")
                                        End If
                                        mnPCalls += 1
                                        ' In this method the target and stop closes add to the
                                        ' total but not to dPointsfromPrice, so the daily caps
                                        ' count only square-off and reverse results.
                                        dTotalGainLoss += (dPrice - mdPrevPrice)
                                        item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                                        If dPrice - mdPrevPrice >= 0 Then
                                            item.ForeColor = Drawing.Color.Green
                                        Else
                                            item.ForeColor = Drawing.Color.Red
                                        End If
                                        item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                        item.Tag = ""
                                        msExistingSignal = ""
                                    Else
                                        If dPrice - mdPrevPriceForSL < 0 Then
                                            '     price falls from the buying price
                                            If Math.Abs(dPrice - mdPrevPriceForSL) >= mdSL Then
                                                '       Stop Loss triggered
                                                ListBox1.Items.Add(sPath & " Stop Loss triggered (B) - position closed")
                                                item = lvTMSignal.Items.Add(sPath)
                                                item.SubItems.Add(Format(dPrice, "0.00"))
                                                item.SubItems.Add("Stop Loss triggered")
                                                mnLCalls += 1
                                                mnSLTriggered += 1
                                                dTotalGainLoss += dPrice - mdPrevPrice
                                                item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                                                item.ForeColor = Drawing.Color.Red
                                                item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                                item.Tag = ""
                                                msExistingSignal = ""
                                            End If
                                        Else
                                            ListBox1.Items.Add(sPath & " Price target not met")
                                        End If
                                    End If
                                Else    '   Last call was a sell
                                    If mdPrevPrice - dPrice >= mdTarget Or IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") > sLastSignalCheckTime, False) Then
                                        ListBox1.Items.Add(sPath & " Price target met (S) - profit booked")
                                        item = lvTMSignal.Items.Add(sPath)
                                        item.SubItems.Add(Format(dPrice, "0.00"))
                                        If IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") > sLastSignalCheckTime, False) Then
                                            item.SubItems.Add("Close Position")
                                        Else
                                            item.SubItems.Add("Book Profits")
                                        End If
                                        mnPCalls += 1
                                        dTotalGainLoss += (mdPrevPrice - dPrice)
                                        item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                                        If mdPrevPrice - dPrice >= 0 Then
                                            item.ForeColor = Drawing.Color.Green
                                        Else
                                            item.ForeColor = Drawing.Color.Red
                                        End If
                                        item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                        item.Tag = ""
                                        msExistingSignal = ""
                                    Else
                                        If mdPrevPriceForSL - dPrice < 0 Then
                                            '    For a selling position, we reassess the loss point
                                            If Math.Abs(mdPrevPriceForSL - dPrice) >= mdSL Then
                                                '       Stop Loss triggered
                                                ListBox1.Items.Add(sPath & " Stop Loss triggered (S) - position closed")
                                                item = lvTMSignal.Items.Add(sPath)
                                                item.SubItems.Add(Format(dPrice, "0.00"))
                                                item.SubItems.Add("Stop Loss triggered")
                                                mnLCalls += 1
                                                mnSLTriggered += 1
                                                dTotalGainLoss += mdPrevPrice - dPrice
                                                item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                                                item.ForeColor = Drawing.Color.Red
                                                item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                                item.Tag = ""
                                                msExistingSignal = ""
                                            End If
                                        Else
                                            ListBox1.Items.Add(sPath & " Price target not met")
                                        End If
                                    End If
                                End If
                            Else

                                ' An exit value of 11 squares off a long and 22 squares off a
                                ' short. An exit that does not match the open direction leaves the
                                ' position open, and the entry signal on that bar is not looked
                                ' at.
                                If (cboSystem.SelectedValue = TS_MACD) And (nExitSignal <> 0) Then
                                    ListBox1.Items.Add(sPath & " Exit Signal")
                                    If msExistingSignal = "B" And nExitSignal = 11 Then
                                        item = lvTMSignal.Items.Add(sPath)
                                        item.SubItems.Add(Format(dPrice, "0.00"))
                                        item.SubItems.Add("Square Off")
                                        If dPrice - mdPrevPrice > 0 Then
                                            mnPCalls += 1
                                            item.ForeColor = Drawing.Color.Green
                                        Else
                                            mnLCalls += 1
                                            item.ForeColor = Drawing.Color.Red
                                        End If
                                        dTotalGainLoss += dPrice - mdPrevPrice
                                        dPointsfromPrice += dPrice - mdPrevPrice
                                        item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                                        item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                        item.Tag = ""
                                        msExistingSignal = ""
                                    ElseIf msExistingSignal = "S" And nExitSignal = 22 Then
                                        item = lvTMSignal.Items.Add(sPath)
                                        item.SubItems.Add(Format(dPrice, "0.00"))
                                        item.SubItems.Add("Square Off")
                                        If mdPrevPrice - dPrice > 0 Then
                                            mnPCalls += 1
                                            item.ForeColor = Drawing.Color.Green
                                        Else
                                            mnLCalls += 1
                                            item.ForeColor = Drawing.Color.Red
                                        End If
                                        dTotalGainLoss += mdPrevPrice - dPrice
                                        dPointsfromPrice += mdPrevPrice - dPrice
                                        item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                                        item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                        item.Tag = ""
                                        msExistingSignal = ""
                                    End If
                                Else
                                    ' A signal in the open direction, 1 while long or 2 while
                                    ' short, changes nothing. Any other non-zero value closes the
                                    ' position and may reverse it; for example, 3 while long
                                    ' closes the long and opens a sell.
                                    If Not (nSignal = 1 And msExistingSignal = "B") And Not (nSignal = 2 And msExistingSignal = "S") Then
                                        '    This is a close position and reverse signal
                                        '    Therefore clear the earlier signal
                                        ListBox1.Items.Add(sPath & " Signal change")
                                        If nSignal = 1 Then
                                            '   Reverse signal
                                            item = lvTMSignal.Items.Add(sPath)
                                            item.SubItems.Add(Format(dPrice, "0.00"))
                                            item.SubItems.Add("Close Position")
                                            If mdPrevPrice - dPrice > 0 Then
                                                mnPCalls += 1
                                                item.ForeColor = Drawing.Color.Green
                                            Else
                                                mnLCalls += 1
                                                item.ForeColor = Drawing.Color.Red
                                            End If
                                            dTotalGainLoss += mdPrevPrice - dPrice
                                            dPointsfromPrice += mdPrevPrice - dPrice
                                            item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                                            item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                            item.Tag = ""
                                            msExistingSignal = ""
                                        Else
                                            '   Reverse signal
                                            item = lvTMSignal.Items.Add(sPath)
                                            item.SubItems.Add(Format(dPrice, "0.00"))
                                            item.SubItems.Add("Close Position")
                                            If dPrice - mdPrevPrice > 0 Then
                                                mnPCalls += 1
                                                item.ForeColor = Drawing.Color.Green
                                            Else
                                                mnLCalls += 1
                                                item.ForeColor = Drawing.Color.Red
                                            End If
                                            dTotalGainLoss += dPrice - mdPrevPrice
                                            dPointsfromPrice += dPrice - mdPrevPrice
                                            item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                                            item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                                            item.Tag = ""
                                            msExistingSignal = ""
                                        End If
                                        bCheck = False
                                        If Val(txtMaxProfit.Text) <> 0 And bPrevSignalWasAfternoon Then
                                            If dPointsfromPrice * Val(txtShares.Text) > Val(txtMaxProfit.Text) Then
                                                ' reached max profit bar
                                                bCheck = True
                                            End If
                                        End If
                                        If Val(txtMaxLoss.Text) <> 0 And dPointsfromPrice < 0 And bPrevSignalWasAfternoon Then
                                            ' loss is negative
                                            If Math.Abs(dPointsfromPrice) * Val(txtShares.Text) > Val(txtMaxLoss.Text) Then
                                                ' reached max loss bar
                                                bCheck = True
                                            End If
                                        End If

                                        If bCheck = False Then
                                            If IIf(bPrevSignalWasAfternoon, Format(dtBarDate, "HH:mm") <= sLastSignalCheckTime, True) Then
                                                item = lvTMSignal.Items.Add(sPath)
                                                item.SubItems.Add(Format(dPrice, "0.00"))
                                                If nSignal = 1 Then
                                                    '    Fresh Call
                                                    mnTotalBuys += 1
                                                    ListBox1.Items.Add(sPath & " New Signal: Buy")
                                                    item.SubItems.Add("Buy")
                                                    item.Tag = "B"
                                                Else
                                                    mnTotalSells += 1
                                                    ListBox1.Items.Add(sPath & " New Signal: Sell")
                                                    item.SubItems.Add("Sell")
                                                    item.Tag = "S"
                                                End If
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                msExistingSignal = item.Tag
                                                mdPrevPrice = dPrice
                                                mdPrevPriceForSL = Metastock.GetSLCompareValue(idp, cnt, cboApplyOn)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' A bar outside the date range with a position still open forces a close
                        ' at the last in-range close and label, as in Backtest.
                        If msExistingSignal <> "" Then
                            ' Forcefully close signal
                            ListBox1.Items.Add(sPath & " Forcefully close signal")
                            item = lvTMSignal.Items.Add(sPath)
                            item.SubItems.Add(Format(dPrice, "0.00"))
                            item.SubItems.Add("Close Position")
                            '    Forceful closure
                            If msExistingSignal = "S" Then
                                If mdPrevPrice - dPrice > 0 Then
                                    mnPCalls += 1
                                    item.ForeColor = Drawing.Color.Green
                                Else
                                    mnLCalls += 1
                                    item.ForeColor = Drawing.Color.Red
                                End If
                                dTotalGainLoss += mdPrevPrice - dPrice
                                item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                            Else
                                If dPrice - mdPrevPrice > 0 Then
                                    mnPCalls += 1
                                    item.ForeColor = Drawing.Color.Green
                                Else
                                    mnLCalls += 1
                                    item.ForeColor = Drawing.Color.Red
                                End If
                                dTotalGainLoss += dPrice - mdPrevPrice
                                item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                            End If
                            item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                            item.Tag = ""
                            msExistingSignal = ""
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
            ' Closes any position still open after the loop, or after an exception caught and
            ' ignored above, at the last recorded close.
            If msExistingSignal <> "" Then
                ' Forcefully close signal
                ListBox1.Items.Add(sPath & " Forcefully close signal")
                item = lvTMSignal.Items.Add(sPath)
                item.SubItems.Add(Format(dPrice, "0.00"))
                item.SubItems.Add("Close Position")
                '    Forceful closure
                If msExistingSignal = "S" Then
                    If mdPrevPrice - dPrice > 0 Then
                        mnPCalls += 1
                        item.ForeColor = Drawing.Color.Green
                    Else
                        mnLCalls += 1
                        item.ForeColor = Drawing.Color.Red
                    End If
                    dTotalGainLoss += mdPrevPrice - dPrice
                    item.SubItems.Add(Format(mdPrevPrice - dPrice, "0.00"))
                Else
                    If dPrice - mdPrevPrice > 0 Then
                        mnPCalls += 1
                        item.ForeColor = Drawing.Color.Green
                    Else
                        mnLCalls += 1
                        item.ForeColor = Drawing.Color.Red
                    End If
                    dTotalGainLoss += dPrice - mdPrevPrice
                    item.SubItems.Add(Format(dPrice - mdPrevPrice, "0.00"))
                End If
                item.SubItems.Add(Format(GetComission(dPrice, mdPrevPrice), "0.00"))
                item.Tag = ""
                msExistingSignal = ""
            End If

            AddBackTestingEndCommentsToList(dTotalGainLoss)
            Backtest_Custom = True
    End Function

    ''' <summary>
    ''' Appends the totals: the gross points passed in, accumulated commission, net points, entries
    ''' per direction, stop-loss exits, and profit and loss closes. Net is gross minus commission,
    ''' e.g. 42.5 − 2.1 = 40.4, and is kept in mdFinalGainLoss for CalculateContinuousGainLoss.
    ''' </summary>
    Private Sub AddBackTestingEndCommentsToList(ByVal dGainLoss As Double)
        Dim item As ListViewItem

        item = lvTMSignal.Items.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Total " & "Loss/Gain" & " (points)")
        item.SubItems.Add(Format(dGainLoss, "0.00"))
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Total " & "Commission" & " (points)")
        item.SubItems.Add(Format(mdCommision, "0.00"))
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Net " & "Loss/Gain" & " (points)")
        mdFinalGainLoss = dGainLoss - mdCommision
        item.SubItems.Add(Format(mdFinalGainLoss, "0.00"))
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Total " & "Buy signals")
        item.SubItems.Add(mnTotalBuys.ToString)
        item.SubItems.Add("")
        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Total " & "Sell signals")
        item.SubItems.Add(mnTotalSells.ToString)
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Blue
        item.SubItems.Add("")
        item.SubItems.Add("Total " & "Stop Losses")
        item.SubItems.Add(mnSLTriggered.ToString)
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Green
        item.SubItems.Add("")
        item.SubItems.Add("Total " & "Profit Making Calls")
        item.SubItems.Add(mnPCalls.ToString)
        item.SubItems.Add("")

        item = lvTMSignal.Items.Add("")
        item.ForeColor = Drawing.Color.Red
        item.SubItems.Add("")
        item.SubItems.Add("Total " & "Loss Making Calls")
        item.SubItems.Add(mnLCalls.ToString)
        item.SubItems.Add("")
    End Sub
    ''' <summary>
    ''' Copies the list through CopyListToClipboard; the button is disabled while a back test runs.
    ''' </summary>
    Private Sub cmdCopyToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyToClipboard.Click
        CopyListToClipboard(lvTMSignal)
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Hides rather than closes, so the instance and its field values remain available.
        Me.Hide()
    End Sub

    Private Sub frmBackTestSystem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Prefills the end time on load; cmdBackTest_Click fills and clamps it again before
            ' each run.
            txtEndTime.Text = LastTradingSystemSignal()
    End Sub

End Class
