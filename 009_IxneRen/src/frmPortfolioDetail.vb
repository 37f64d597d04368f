' Records or edits a single buy or sell transaction in a portfolio, with rows in TPMSDetail and
' portfolio settings in TPMSMaster. Call InitForm first: it loads the portfolio list, selects the
' given portfolio and loads its settings into mobjPMSMaster, which then drives the options-mode
' layout, the charge calculation and the validation. PopulateForm loads an existing row for
' editing. Otherwise the symbol search fills the symbol and rate, and for end-of-day portfolios
' also any saved stop-loss and target. Saving copies the controls into mobjPortfolioDetail,
' inserts or updates the row, writes the stop-loss data, then runs the intraday risk rules or an
' equal-investment hint.
Imports System.Data.OleDb
Imports System.Globalization
Imports Easychart.Finance.DataProvider
Imports BELRATO.OleDBLibrary
Imports BELRATO.DataLibrary
Imports BELRATO.DateLibrary
Imports BELRATO.GeneralLibrary

Public Class frmPortfolioDetail
    ''' <summary>
    ''' Set from the InitForm argument and used only to enable or disable the portfolio combo.
    ''' </summary>
    Public mbEnablePortfolioSel As Boolean
    ''' <summary>
    ''' Held as text but always passed through SqlNumber when used in SQL, so it must parse as an
    ''' integer whenever a query runs; empty means no portfolio is chosen yet.
    ''' </summary>
    Private msPortfolioID As String
    Private msPortfolioName As String
    Private mbIntraday As Boolean
    Private msSymbol As String
    ''' <summary>
    ''' Security file name stored with the transaction; in the intraday path it holds the symbol
    ''' itself.
    ''' </summary>
    Private msFilePath As String
    ''' <summary>
    ''' Row buffer for the transaction being saved or edited; ActSave replaces it for new entries
    ''' and sets it to Nothing after each save.
    ''' </summary>
    Private mobjPortfolioDetail As New CPMSDetail
    ''' <summary>
    ''' Settings of the current portfolio (options flag, charge rates, investment totals), filled by
    ''' PopulatePortfolioMaster and read by most other methods.
    ''' </summary>
    Private mobjPMSMaster As New CPMSMaster
    ''' <summary>
    ''' True only after PopulateForm; makes ActSave call UpdateRecord instead of InsertRecord.
    ''' </summary>
    Public mbEdit As Boolean

    Private Sub cmdSearchSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchSymbol.Click

        If mbIntraday Then
            'search symbol for intraday chart
            HideDataWindow()

            Dim frmID As New frmOpenIntradayChart

            If frmID.ShowDialog() = DialogResult.OK Then
                Dim sSymbol As String = frmID.msSelStock
                Dim sDecription As String = ""
                Dim nClose As Double, nVolume As Double, nHigh As Double
                Dim nLow As Double
                Dim dtDate As String
                Dim bReturnPrevPeriod As Boolean = True
                Dim nStockRet As Double
                Dim bReturnVolume As Boolean = True
                Dim nRetVolume As Double
                Dim sTimeFrame As String = ""
                ' Passed by reference to GetLastTickInformation_ID along with the other locals;
                ' only the close price and the time frame text are used afterwards.
                Dim nTimeFrame As MetaStockTimeFrame = 5
                Dim nOpenInt As Double = -1
                Dim nTurnover As Double = -1
                Dim dATR As Double = -1


                GetLastTickInformation_ID(sSymbol, sDecription, dtDate, nClose, nVolume, bReturnPrevPeriod, nStockRet, nHigh, bReturnVolume, nRetVolume, sTimeFrame, nTimeFrame, nOpenInt, nTurnover, dATR)
                ' Prefills the rate with the last close to two decimals, e.g. 123.456 becomes
                ' "123.46".
                txtRate.Text = Format(nClose, "0.00")

                msSymbol = frmID.msSelStock
                ' Intraday data has no separate security file, so the symbol also serves as the
                ' file path.
                msFilePath = frmID.msSelStock
                txtSymbol.Text = msSymbol
                txtSecName.Text = sTimeFrame

            End If
            frmID.Dispose()

            ShowDataWindow()
        Else
            'for EOD portfolio
            Dim frm As New frmOpenSearch
            Dim sSymbol, sDescription, sFilename As String
            Dim dtDate As String = ""
            Dim nClose, nVolume As Double, nHigh, nLow As Double
            Dim bReturnPrevPeriod As Boolean = True
            Dim nStockRet, nRetVolume, nOpenInterest As Double
            Dim bReturnVolume As Boolean = True
            Dim sTimeFrame As String = ""

            ' On cancel, leaves every field as it was, restores the cursor and exits.
            If frm.ShowDialog() = DialogResult.Cancel Then
                frm.Dispose()
                Cursor.Current = Cursors.Default
                Exit Sub
            Else
                sFilename = frm.msSelectedStockFilename
                sSymbol = frm.msSelectedStockSymbol

                sDescription = ""
                GetLastTickInformation(sFilename, sSymbol, sDescription, dtDate, nClose, nVolume, bReturnPrevPeriod, nStockRet, nHigh, bReturnVolume, nRetVolume, sTimeFrame, nOpenInterest)
                txtRate.Text = Format(nClose, "0.00")

                msSymbol = frm.msSelectedStockSymbol
                msFilePath = frm.msSelectedStockFilename
                txtSymbol.Text = msSymbol
                txtSecName.Text = frm.msSelectedStockName

                frm.Dispose()


                Dim sSQL As String = ""

                ' Looks up any stop-loss and target already saved for this symbol, file and
                ' portfolio.
                sSQL = "SELECT * FROM StopLossTarget WHERE StockCode = " & EncloseStrInQuotes(msSymbol)
                sSQL &= " AND SecurityFilename = " & EncloseStrInQuotes(msFilePath)
                sSQL &= " AND PortfolioID = " & SqlNumber(msPortfolioID)

                Dim dRd As OleDbDataReader

                dRd = GetDataReader(sSQL, gsConStr, Nothing, 0)

                If dRd.Read Then
                    txtStopLoss.Text = GetColumnValue(dRd, "StopLoss")
                    txtTarget.Text = GetColumnValue(dRd, "Target")
                    txtRemarks.Text = GetColumnValue(dRd, "StockRemarks")
                    ' Periodicity "1" means daily and anything else weekly, the same codes
                    ' TransferControlValuesToMemory writes ("1" or "2").
                    If GetColumnValue(dRd, "Periodicity") = "1" Then
                        rbDaily.Checked = True
                    Else
                        rbWeekly.Checked = True
                    End If
                    txtTimeTarget.Text = GetColumnValue(dRd, "TimeTargetDays")

                Else
                    ' Without a saved row, clears the fields so values from a previously chosen
                    ' stock do not carry over.
                    txtStopLoss.Text = ""
                    txtTarget.Text = ""
                    txtRemarks.Text = ""
                    rbDaily.Checked = True
                    txtTimeTarget.Text = ""

                End If

                dRd.Close()


            End If
        End If


    End Sub
    ''' <summary>
    ''' Removes every transaction row in the current portfolio that matches both the symbol and the
    ''' file path, not just one row.
    ''' </summary>
    Public Sub DeleteStock(ByVal sSymbol As String, ByVal sName As String, ByVal sFilename As String)
        Dim sSQL As String = "DELETE FROM TPMSDetail WHERE PortfolioID = " & SqlNumber(msPortfolioID)
        sSQL &= " AND Symbol = " & EncloseStrInQuotes(sSymbol)
        sSQL &= " AND FilePath= " & EncloseStrInQuotes(sFilename)

        FireSQL(sSQL, Nothing, gsConStr, -1, -1)
    End Sub
    ''' <summary>
    ''' Lets a caller prefill the form. A zero close leaves the rate box unchanged, and bBuy picks
    ''' the action type.
    ''' </summary>
    Public Sub SetStock(ByVal sSymbol As String, ByVal sName As String, ByVal sFilename As String, ByVal dClose As Double, ByVal bBuy As Boolean, Optional ByVal sQty As String = "")
        msSymbol = sSymbol
        txtSymbol.Text = msSymbol
        msFilePath = sFilename
        txtSecName.Text = sName
        If dClose <> 0 Then
            txtRate.Text = Format(dClose, "0.00")
        End If
        If bBuy Then
            rbActionTypeBuy.Checked = True
        Else
            rbActionTypeSell.Checked = True
        End If

        txtQuantity.Text = sQty
    End Sub
    ''' <summary>
    ''' Lists each distinct symbol that already has transactions in this portfolio; options
    ''' portfolios pick from this list instead of using the symbol search.
    ''' </summary>
    Private Sub FillOptStockCombo()
        Dim sSQL As String
        Dim dRd As OleDbDataReader

        sSQL = "Select Distinct Symbol FROM TPMSDetail WHERE PortfolioID = " & SqlNumber(msPortfolioID)
        dRd = GetDataReader(sSQL, gsConStr, Nothing, 0)
        cboOptStock.Items.Clear()
        Do While dRd.Read
            cboOptStock.Items.Add(GetColumnValue(dRd, "Symbol"))
        Loop
        dRd.Close()
    End Sub
    ''' <summary>
    ''' Parses as a Long with invariant culture and formats it again, so only an integer reaches the
    ''' SQL text. For example, " 42" becomes "42". Empty or non-numeric text throws FormatException,
    ''' and values beyond the Long range throw OverflowException.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal sID As String) As String
        Return Long.Parse(sID, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Resets all per-transaction state first, so the same form instance can be reused for another
    ''' portfolio or mode.
    ''' </summary>
    Public Sub InitForm(ByVal bEnablePortfolioSel As Boolean, ByVal bIntraday As Boolean, Optional ByVal sPortfolioID As String = "", Optional ByVal sPortfolioName As String = "", Optional ByVal nSelIndex As Integer = -1)

        Dim sSQL As String = ""

        mbIntraday = bIntraday
        mbEnablePortfolioSel = False
        mbEnablePortfolioSel = bEnablePortfolioSel
        cboPortfolio.DataSource = Nothing
        msPortfolioID = ""
        msPortfolioName = ""
        msSymbol = ""
        msFilePath = ""
        mbEdit = False

        cboPortfolio.Enabled = mbEnablePortfolioSel
        If cboPortfolio.Items.Count > 0 Then
            cboPortfolio.DataSource = Nothing
        End If

        ' A NULL Intraday flag counts as an end-of-day portfolio.
        If bIntraday Then
            sSQL = " WHERE Intraday = 1 "
        Else
            sSQL = " WHERE (Intraday = 0 OR Intraday IS NULL) "
        End If

        ' With no portfolio ID given, options portfolios are left out of the list; with an ID they
        ' remain, so a preselected options portfolio can still be shown.
        If sPortfolioID = "" Then
            sSQL &= " AND (OptionsPortfolio = 0 OR OptionsPortfolio IS NULL)"
        End If

        sSQL = "SELECT * FROM TPMSMaster " & sSQL & " ORDER BY PortfolioName"
        Dim dt As DataTable

        dt = GetDataTable(sSQL, "PM", gsConStr, Nothing, 0)
        cboPortfolio.DisplayMember = "PortfolioName"
        cboPortfolio.ValueMember = "PortfolioID"
        ' Binding a non-empty table can raise SelectedIndexChanged, which overwrites msPortfolioID
        ' and msPortfolioName; the assignments below then restore the caller's values.
        cboPortfolio.DataSource = dt

        msPortfolioID = sPortfolioID
        msPortfolioName = sPortfolioName
        If Trim(msPortfolioName) <> "" Then
            ' SelectedValue only matches when its type equals the column's, so the text ID is
            ' converted to the PortfolioID column type first. The selection happens only when a
            ' non-blank name was passed.
            cboPortfolio.SelectedValue = Convert.ChangeType(msPortfolioID, dt.Columns("PortfolioID").DataType)
        End If

        ' Defaults the action date to today in the application's internal date format.
        txtActionDate.Text = ConvertDateVBToInternal(Date.Now, True)

        If msPortfolioID <> "" Then
            PopulatePortfolioMaster()
        End If

        ' Options portfolio mode: the symbol comes from cboOptStock, and the stop-loss, target,
        ' remarks and periodicity inputs are disabled.
        If msPortfolioID <> "" And mobjPMSMaster.sOptionsPortfolio = "1" Then
            FillOptStockCombo()
            cboOptStock.Visible = True
            cmdSearchSymbol.Visible = False
            txtSymbol.Visible = False

            txtStopLoss.Enabled = False
            txtTarget.Enabled = False
            txtRemarks.Enabled = False
            rbDaily.Enabled = False
            rbWeekly.Enabled = False

        Else
            cboOptStock.Visible = False
            cmdSearchSymbol.Visible = True
            txtSymbol.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Loads the settings of msPortfolioID into mobjPMSMaster. On an empty ID it exits and keeps
    ''' whatever settings were loaded before.
    ''' </summary>
    Private Sub PopulatePortfolioMaster()
        Dim sSQL As String

        If msPortfolioID = "" Then
            Exit Sub
        End If

        sSQL = "Select * FROM TPMSMaster WHERE PortfolioID = " & SqlNumber(msPortfolioID)

        Dim dRd As OleDbDataReader

        dRd = GetDataReader(sSQL, gsConStr, Nothing, 0)

        ' If several rows came back, the last one read would win; a missing row leaves the earlier
        ' values in place.
        Do While dRd.Read()
            mobjPMSMaster.PopulateFromDataReader(dRd)
        Loop

        dRd.Close()


    End Sub
    ''' <summary>
    ''' Requires msPortfolioID to be set by InitForm first. If no row matches, mobjPortfolioDetail
    ''' keeps its previous contents.
    ''' </summary>
    Public Sub PopulateForm(ByVal sSerID As String)
        Dim sSQL As String

        sSQL = "Select * FROM TPMSDetail WHERE PortfolioID = " & SqlNumber(msPortfolioID)
        sSQL &= " And SerID =  " & SqlNumber(sSerID)

        Dim dRd As OleDbDataReader

        dRd = GetDataReader(sSQL, gsConStr, Nothing, 0)

        Do While dRd.Read()
            mobjPortfolioDetail.PopulateFromDataReader(dRd)
        Loop

        dRd.Close()

        Me.TransferMemoryValuesToControl()

        ' Marks the form as editing so ActSave updates this row. The symbol combo is locked so the
        ' edited row keeps its symbol.
        cboOptStock.Enabled = False
        mbEdit = True

    End Sub
    Public Sub TransferMemoryValuesToControl()
        ' The portfolio ID and file path are taken from the loaded record, so a later save writes
        ' back to the same portfolio.
        msPortfolioID = mobjPortfolioDetail.sPortfolioID
        msFilePath = mobjPortfolioDetail.sFilePath
        txtSymbol.Text = mobjPortfolioDetail.sSymbol
        txtQuantity.Text = mobjPortfolioDetail.sQuantity
        txtRate.Text = mobjPortfolioDetail.sRate
        txtBrokerage.Text = mobjPortfolioDetail.sBrokerage
        txtSTT.Text = mobjPortfolioDetail.sSTT
        txtOtherTaxes.Text = mobjPortfolioDetail.sOtherTaxes
        txtActionDate.Text = mobjPortfolioDetail.sActionDate

        ' Action type "1" is buy; any other value shows as sell.
        If mobjPortfolioDetail.sActionType = "1" Then
            rbActionTypeBuy.Checked = True
        Else
            rbActionTypeSell.Checked = True
        End If
        ' The search is hidden so an edited transaction cannot switch to another security.
        cmdSearchSymbol.Visible = False

        txtServiceTax.Text = mobjPortfolioDetail.sServiceTax
        txtStampCharges.Text = mobjPortfolioDetail.sStampCharges
        txtTransCharges.Text = mobjPortfolioDetail.sTransCharges
        txtStopLoss.Text = mobjPortfolioDetail.sStopLoss
        txtTarget.Text = mobjPortfolioDetail.sTargetPrice

        If mobjPMSMaster.sOptionsPortfolio = "1" Then
            cboOptStock.Text = mobjPortfolioDetail.sSymbol
            txtStopLoss.Enabled = False
            txtTarget.Enabled = False
        Else
            txtStopLoss.Enabled = True
            txtTarget.Enabled = True
        End If

        txtRemarks.Text = mobjPortfolioDetail.StockRemarks
        txtTimeTarget.Text = mobjPortfolioDetail.TimeTargetDays
        If mobjPortfolioDetail.Periodicity = "1" Then
            rbDaily.Checked = True
        Else
            rbWeekly.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Fills mobjPortfolioDetail from the controls; callers must create or load the object first,
    ''' as ActSave does.
    ''' </summary>
    Public Sub TransferControlValuesToMemory()

        ' Uses the stored portfolio ID when there is one, otherwise the combo's selected value.
        If msPortfolioID <> "" Then
            mobjPortfolioDetail.sPortfolioID = msPortfolioID
        Else
            mobjPortfolioDetail.sPortfolioID = cboPortfolio.SelectedValue
        End If

        mobjPortfolioDetail.sFilePath = msFilePath
        If mobjPMSMaster.sOptionsPortfolio = "1" Then
            mobjPortfolioDetail.sSymbol = cboOptStock.Text
        Else
            mobjPortfolioDetail.sSymbol = txtSymbol.Text
        End If
        mobjPortfolioDetail.sQuantity = txtQuantity.Text
        mobjPortfolioDetail.sRate = txtRate.Text
        mobjPortfolioDetail.sBrokerage = txtBrokerage.Text
        mobjPortfolioDetail.sSTT = txtSTT.Text
        mobjPortfolioDetail.sOtherTaxes = txtOtherTaxes.Text
        mobjPortfolioDetail.sActionDate = txtActionDate.Text
        ' Action type is stored as "1" for buy and "2" for sell, and periodicity below as "1"
        ' daily and "2" weekly.
        If rbActionTypeBuy.Checked Then
            mobjPortfolioDetail.sActionType = "1"
        Else
            mobjPortfolioDetail.sActionType = "2"
        End If
        mobjPortfolioDetail.sServiceTax = txtServiceTax.Text
        mobjPortfolioDetail.sStampCharges = txtStampCharges.Text
        mobjPortfolioDetail.sTransCharges = txtTransCharges.Text
        mobjPortfolioDetail.sStopLoss = txtStopLoss.Text
        mobjPortfolioDetail.sTargetPrice = txtTarget.Text
        mobjPortfolioDetail.TimeTargetDays = txtTimeTarget.Text
        mobjPortfolioDetail.StockRemarks = txtRemarks.Text
        If rbDaily.Checked Then
            mobjPortfolioDetail.Periodicity = "1"
        Else
            mobjPortfolioDetail.Periodicity = "2"
        End If

    End Sub
    Private Sub txtTimeTarget_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimeTarget.KeyPress
        ' Marks the key as handled, so it is not entered, whenever ValidateCharEntry rejects it
        ' for numeral-only input.
        If ValidateCharEntry(Asc(e.KeyChar), enmEntryType.Numerals_Only, txtTimeTarget, "") = False Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRate.KeyPress

    End Sub
    Private Sub txtBrokerage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBrokerage.KeyPress

    End Sub
    Private Sub txtSTT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSTT.KeyPress

    End Sub
    Private Sub txtOtherTaxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOtherTaxes.KeyPress

    End Sub
    ''' <summary>
    ''' Checks run in order; the first failure shows a message and returns False. The numeric test
    ''' covers quantity and rate; other charge boxes are read with Val later, which gives 0 for
    ''' non-numeric text.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        ValidateForm = False
        If cboPortfolio.SelectedIndex = -1 Then
            MsgBox("Please select portfolio!")
            Exit Function
        End If

        If mobjPMSMaster.sOptionsPortfolio = "1" Then
            If Trim(cboOptStock.Text) = "" Then
                MsgBox("Please enter options information!")
                Exit Function
            End If
        Else
            If Trim(txtSymbol.Text) = "" Then
                MsgBox("Please select Stock!")
                Exit Function
            End If
        End If

        If Trim(txtActionDate.Text) = "" Then
            MsgBox("Please enter date!")
            Exit Function
        End If
        If Trim(txtQuantity.Text) = "" Then
            MsgBox("Please enter quantity!")
            Exit Function
        End If
        If Trim(txtRate.Text) = "" Then
            MsgBox("Please enter rate!")
            Exit Function
        End If
        If Not IsNumeric(txtQuantity.Text) Or Not IsNumeric(txtRate.Text) Then
            MsgBox("Quantity, Rate, Brokerage, STT, Service Tax, Stamp Charges, Transaction Charge and Other Taxes entered should be numeric!")
            Exit Function
        End If

        ValidateForm = True
    End Function
    ''' <summary>
    ''' For callers outside the dialog: recomputes the charges from the portfolio rates, then saves
    ''' with bVerbose False. DialogResult is not set.
    ''' </summary>
    Public Sub Save()
        CalcBrokerageAndStt()
        ActSave(False)
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Not ValidateForm() Then
            Exit Sub
        End If
        ' ActSave validates again, so the same checks run twice here; setting DialogResult then
        ' closes the modal dialog.
        ActSave(True)
        Me.DialogResult = DialogResult.OK
        Exit Sub

    End Sub
    Private Sub ActSave(ByVal bVerbose As Boolean)
        If Not ValidateForm() Then
            Exit Sub
        End If

        ' A new entry gets a fresh object so no fields from an earlier save or edit carry over.
        If Not mbEdit Then
            mobjPortfolioDetail = New CPMSDetail
        End If
        Me.TransferControlValuesToMemory()

        If mbEdit Then
            mobjPortfolioDetail.UpdateRecord()
        Else
            mobjPortfolioDetail.InsertRecord()
        End If

        ' Saves the stop-loss data under the master's portfolio ID. Val turns blank stop-loss or
        ' target text into 0.
        SaveToSLTable(mobjPMSMaster.sPortfolioID, mobjPortfolioDetail.sSymbol, mobjPortfolioDetail.sFilePath, Val(txtStopLoss.Text), Val(txtTarget.Text), txtRemarks.Text, IIf(rbDaily.Checked, "1", "2"), txtTimeTarget.Text)

        mobjPortfolioDetail = Nothing

        ' Intraday transactions in today's portfolio go through the risk-profile rules. Other buys
        ' are compared with an equal share of the total investment.
        If mbIntraday And cboPortfolio.Text = gsTodaysPortfolioName Then
            gobjIntradayRiskProfile.CheckRulesAfterAddTrans(Me, bVerbose)
        Else
            'Prompt user investment and qty

            If (rbActionTypeSell.Checked = False) Then
                If Val(mobjPMSMaster.TotalInvestment) <> 0 And Val(mobjPMSMaster.TotalStocks) <> 0 Then
                    Dim nAmt As Integer
                    Dim nOrderAmt As Integer

                    ' Example: investment 100000 over 10 stocks gives 10000 per stock. Rate 250 by
                    ' quantity 40 gives 10000, so no message appears; quantity 41 gives 10250 and
                    ' shows the hint. CInt rounds both values, and only exact equality passes.
                    nAmt = CInt(Val(mobjPMSMaster.TotalInvestment) / Val(mobjPMSMaster.TotalStocks))

                    nOrderAmt = CInt((Val(txtRate.Text) * Val(txtQuantity.Text)))

                    If nAmt <> nOrderAmt Then
                        MsgBox("Invest equal amount in all stocks. Qty = Investment Amount per Stock divided by CMP. This will help in balancing the Risk and the Rewards.")
                    End If

                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Setting DialogResult closes the modal dialog and reports Cancel to the caller.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel

    End Sub
    ''' <summary>
    ''' Fills each charge only when the portfolio's rate for it is non-zero; otherwise the box keeps
    ''' what the user typed. It exits early when the rate or quantity is blank or zero.
    ''' </summary>
    Private Sub CalcBrokerageAndStt()

        If Val(txtRate.Text) = 0 Or Val(txtQuantity.Text) = 0 Then
            Exit Sub
        End If

        If Val(Trim(mobjPMSMaster.sBrokeragePercent)) <> 0 Then
            If mobjPMSMaster.sOptionsPortfolio = "1" Then
                ' For options portfolios the brokerage setting is a flat amount, not a percentage.
                txtBrokerage.Text = Format(Val(mobjPMSMaster.sBrokeragePercent), "0.00")
            Else

                ' Example: 0.5% brokerage on rate 200 and quantity 100 gives 0.005 × 20000 =
                ' 100.00.
                txtBrokerage.Text = Format(((Val(Trim(mobjPMSMaster.sBrokeragePercent)) / 100) * Val(Trim(txtRate.Text)) * (Val(Trim(txtQuantity.Text)))), "0.00")
            End If
        End If

        If Val(Trim(mobjPMSMaster.sServiceTax)) <> 0 Then
            ' Service tax is a percentage of the brokerage just computed, so this must run after
            ' it; for example, 10% of 100.00 is 10.00.
            txtServiceTax.Text = Format(Val(Trim(mobjPMSMaster.sServiceTax)) * Val(Trim(txtBrokerage.Text)) / 100, "0.00")
        End If

        If Val(Trim(mobjPMSMaster.sSTTPercent)) <> 0 Then
            ' For a buy in a futures portfolio the STT box is left unchanged.
            If (Trim(mobjPMSMaster.sFuturesPortfolio) = "1") And (rbActionTypeBuy.Checked = True) Then
            Else
                txtSTT.Text = Format(((Val(Trim(mobjPMSMaster.sSTTPercent)) / 100) * Val(Trim(txtRate.Text)) * (Val(Trim(txtQuantity.Text)))), "0.00")
            End If
        End If

        If Val(Trim(mobjPMSMaster.sStampCharges)) <> 0 Then
            ' Stamp charge is a percentage of trade value plus brokerage, STT and service tax, so
            ' it depends on the boxes filled above. For example, (20000 + 100 + 20 + 10) × 0.01 /
            ' 100 = 2.013, shown as 2.01. Transaction charges below use the same base.
            txtStampCharges.Text = Format((((Val(Trim(txtQuantity.Text)) * Val(Trim(txtRate.Text))) + Val(Trim(txtBrokerage.Text)) + Val(Trim(txtSTT.Text)) + Val(Trim(txtServiceTax.Text))) * Val(Trim(mobjPMSMaster.sStampCharges))) / 100, "0.00")
        End If

        If Val(Trim(mobjPMSMaster.sTransCharges)) <> 0 Then
            txtTransCharges.Text = Format((((Val(Trim(txtQuantity.Text)) * Val(Trim(txtRate.Text))) + Val(Trim(txtBrokerage.Text)) + Val(Trim(txtSTT.Text)) + Val(Trim(txtServiceTax.Text))) * Val(Trim(mobjPMSMaster.sTransCharges))) / 100, "0.00")
        End If

    End Sub
    ''' <summary>
    ''' Recomputes every charge whenever quantity or rate loses focus, replacing any charge the user
    ''' typed where the portfolio defines a rate.
    ''' </summary>
    Private Sub txtQuantity_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuantity.LostFocus
        CalcBrokerageAndStt()

    End Sub
    Private Sub txtRate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRate.LostFocus
        CalcBrokerageAndStt()
    End Sub
    ''' <summary>
    ''' Reloads the portfolio settings for the new selection, so later calculations, options checks
    ''' and the equal-investment hint use that portfolio's values.
    ''' </summary>
    Private Sub cboPortfolio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPortfolio.SelectedIndexChanged
        msPortfolioID = cboPortfolio.SelectedValue
        msPortfolioName = cboPortfolio.SelectedText
        PopulatePortfolioMaster()

    End Sub
    Private Sub frmPortfolioDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
