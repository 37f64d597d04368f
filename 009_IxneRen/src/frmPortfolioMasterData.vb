' Edits one portfolio master record, or creates a new one, in a dialog. InitForm picks the mode: a
' non-empty ID loads the row into mobjPortfolioMaster through PopulateForm and copies it to the
' controls, while an empty ID means a new record. On Save, ValidateForm checks that the name is
' filled and unused. TransferControlValuesToMemory then copies the controls back, UpdateRecord or
' InsertRecord persists them, and DialogResult reports the outcome to the caller. The options
' checkbox governs the futures checkbox, the brokerage label and Panel1.
Option Strict Off
Option Explicit On
Imports BELRATO
Public Class frmPortfolioMasterData
    Inherits System.Windows.Forms.Form
    Public msPortfolioID As String

    Dim mbEdit As Boolean
    ''' <summary>
    ''' Holds the record shared by loading and saving; it is released once Save completes.
    ''' </summary>
    Dim mobjPortfolioMaster As New CPMSMaster
    Private mbIntraday As Boolean

    ''' <summary>
    ''' Call before showing the form. mbIntraday is set first, but when editing, PopulateForm
    ''' overwrites it with the stored record's intraday flag.
    ''' </summary>
    Public Sub InitForm(ByVal bIntraday As Boolean, ByVal sPortfolioID As String)
        mbIntraday = bIntraday
        msPortfolioID = sPortfolioID
        If msPortfolioID <> "" Then
            PopulateForm()
            mbEdit = True
        Else
            mbEdit = False
        End If
        ' Runs after loading, so the stored flag decides. It also overrides the options handler,
        ' which may have re-enabled Panel1.
        If mbIntraday = True Then
            Panel1.Enabled = False
        End If
    End Sub

    Public Sub PopulateForm()
        ' Val turns the ID into a number, so "12" gives 12, and text that does not start with a
        ' number gives 0.
        Dim sSQL As String = "Select * FROM TPMSMaster WHERE PortfolioID = " & Val(msPortfolioID)
        Dim oRs As OleDbDataReader
        oRs = OleDBLibrary.GetDataReader(sSQL, gsConStr)

        ' If several rows match, the last one read wins; if none match, the object keeps whatever
        ' values it already had.
        Do While oRs.Read()
            mobjPortfolioMaster.PopulateFromDataReader(oRs)
        Loop
        oRs.Close()

        TransferMemoryValuesToControl()
    End Sub

    Public Sub TransferMemoryValuesToControl()
        msPortfolioID = mobjPortfolioMaster.sPortfolioID
        txtPortfolioName.Text = mobjPortfolioMaster.sPortfolioName
        txtServiceTax.Text = mobjPortfolioMaster.sServiceTax
        txtStampCharges.Text = mobjPortfolioMaster.sStampCharges
        txtTransCharges.Text = mobjPortfolioMaster.sTransCharges
        txtBrokerage.Text = mobjPortfolioMaster.sBrokeragePercent
        txtSTT.Text = mobjPortfolioMaster.sSTTPercent
        If mobjPortfolioMaster.sFuturesPortfolio = "1" Then
            chkFuturesPortfolio.Checked = True
        Else
            chkFuturesPortfolio.Checked = False
        End If
        If mobjPortfolioMaster.sOptionsPortfolio = "1" Then
            chkOptionsPortfolio.Checked = True
        Else
            chkOptionsPortfolio.Checked = False
        End If
        ' Called directly because CheckedChanged fires only on a change. This keeps the futures
        ' checkbox, label and Panel1 in step with the loaded options flag.
        chkOptionsPortfolio_CheckedChanged(Nothing, Nothing)

        ' The stored intraday flag replaces the value that was passed to InitForm.
        mbIntraday = IIf(mobjPortfolioMaster.sIntraday = "1", True, False)
        txtTotalInvestment.Text = mobjPortfolioMaster.TotalInvestment
        txtTotalStocks.Text = mobjPortfolioMaster.TotalStocks
        txtTimeFrame.Text = mobjPortfolioMaster.ProfileTimeFrame
        txtProfitBooking1.Text = mobjPortfolioMaster.ProfitBooking1
        txtProfitBooking2.Text = mobjPortfolioMaster.ProfitBooking2
    End Sub

    Public Sub TransferControlValuesToMemory()
        mobjPortfolioMaster.sPortfolioID = msPortfolioID
        mobjPortfolioMaster.sPortfolioName = Trim(txtPortfolioName.Text)
        mobjPortfolioMaster.sServiceTax = Trim(txtServiceTax.Text)
        mobjPortfolioMaster.sStampCharges = Trim(txtStampCharges.Text)
        mobjPortfolioMaster.sTransCharges = Trim(txtTransCharges.Text)
        ' Val normalises the entry: "1.5abc" becomes 1.5 and then "1.5", and an empty box becomes
        ' "0".
        mobjPortfolioMaster.sBrokeragePercent = Val(txtBrokerage.Text).ToString().Trim
        mobjPortfolioMaster.sSTTPercent = Val(txtSTT.Text).ToString().Trim
        If chkFuturesPortfolio.Checked = True Then
            mobjPortfolioMaster.sFuturesPortfolio = "1"
        Else
            mobjPortfolioMaster.sFuturesPortfolio = "0"
        End If
        ' Intraday comes from the form's flag, not from a control, so it round-trips unchanged.
        mobjPortfolioMaster.sIntraday = IIf(mbIntraday = True, "1", "0")
        If chkOptionsPortfolio.Checked = True Then
            mobjPortfolioMaster.sOptionsPortfolio = "1"
        Else
            mobjPortfolioMaster.sOptionsPortfolio = "0"
        End If
        mobjPortfolioMaster.TotalInvestment = txtTotalInvestment.Text
        mobjPortfolioMaster.TotalStocks = txtTotalStocks.Text
        mobjPortfolioMaster.ProfileTimeFrame = txtTimeFrame.Text
        mobjPortfolioMaster.ProfitBooking1 = txtProfitBooking1.Text
        mobjPortfolioMaster.ProfitBooking2 = txtProfitBooking2.Text
    End Sub

    Private Sub txtBrokerage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBrokerage.KeyPress
    End Sub

    Private Sub txtSTT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSTT.KeyPress
    End Sub

    ''' <summary>
    ''' Shows a message and returns False on the first failure; True only when both checks pass.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim bValid As Boolean = False

        If (Trim(txtPortfolioName.Text) = "") Then
            MsgBox("Please enter portfolio name!")
            Exit Function
        End If

        If (txtPortfolioName.Text <> "") Then
            Dim sSQL As String = "SELECT PortfolioName FROM TPMSMaster Where PortfolioName = " & DataLibrary.EncloseStrInQuotes(Trim(txtPortfolioName.Text))
            ' When editing, the current record is excluded, so saving it under its own unchanged
            ' name passes.
            If mbEdit = True Then sSQL = sSQL & " And PortfolioID <> " & Val(msPortfolioID)
            Dim oRs As OleDbDataReader
            oRs = OleDBLibrary.GetDataReader(sSQL, gsConStr)
            If oRs.HasRows Then
                MsgBox("Another portfolio with the name - " & txtPortfolioName.Text & ", already exist! Use a different name.")
                oRs.Close()
                Exit Function
            Else
                oRs.Close()
            End If
        End If

        bValid = True


        Return bValid
    End Function
    Private Sub cmdSave_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click

        If ValidateForm() = False Then Exit Sub

        ' An insert starts from a fresh object instead of the one held for editing.
        If mbEdit = False Then
            mobjPortfolioMaster = New CPMSMaster
        End If
        TransferControlValuesToMemory()

        If mbEdit = True Then
            mobjPortfolioMaster.UpdateRecord()
        Else
            mobjPortfolioMaster.InsertRecord()
        End If
        mobjPortfolioMaster = Nothing
        ' Setting DialogResult on a modal form closes it and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Options and futures are mutually exclusive: checking options clears and locks futures, and
    ''' shows brokerage as an amount rather than a percentage.
    ''' </summary>
    Private Sub chkOptionsPortfolio_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOptionsPortfolio.CheckedChanged
        If chkOptionsPortfolio.Checked = True Then
            chkFuturesPortfolio.Checked = False
            chkFuturesPortfolio.Enabled = False
            lblBrokerage.Text = "Brokerage (Rs.)"
            Panel1.Enabled = False
        Else
            chkFuturesPortfolio.Enabled = True
            lblBrokerage.Text = "Brokerage %"
            Panel1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A character that ValidateCharEntry rejects as non-integer is dropped by setting e.Handled.
    ''' </summary>
    Private Sub txtProfitBooking1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProfitBooking2.KeyPress, txtProfitBooking1.KeyPress, txtTotalStocks.KeyPress, txtTotalInvestment.KeyPress, txtTimeFrame.KeyPress
        'Pressing simulataneous key strokes like paste, delete will still be allowed
        If GeneralLibrary.ValidateCharEntry(Asc(e.KeyChar), GeneralLibrary.enmEntryType.IntegerOnly, sender, "") = False Then e.Handled = True
    End Sub

End Class
