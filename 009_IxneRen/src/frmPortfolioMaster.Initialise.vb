' Loads the portfolio picker from the TPMSMaster table, showing either intraday or non-intraday
' portfolios, and turns the portfolio action buttons on or off depending on whether any portfolio
' was found. Initialise records the mode, clears and re-binds the combo, calls SetButtonState,
' restores the previous selection (or picks the first entry), and then clears the loading flag.
' Help requests and Ctrl+C copying of the list are handled here too.
Partial Public Class frmPortfolioMaster
    Inherits System.Windows.Forms.Form

    Public Sub Initialise(ByVal bIntraday As Boolean)
        Dim sFilter As String = ""
        Dim oData As DataTable

        mbIntraday = bIntraday

        Me.cboPortfolio.DataSource = Nothing
        lvPM.Tag = "011111111"

        ' A bound ComboBox's Items cannot be cleared directly, so the data source is detached
        ' first.
        If cboPortfolio.Items.Count > 0 Then
            cboPortfolio.DataSource = Nothing
            cboPortfolio.Items.Clear()
        End If

        If bIntraday Then
            Me.Text = " Portfolio Tracker : Intraday"
            sFilter = " WHERE Intraday = 1 "
            oData = BELRATO.OleDBLibrary.GetDataTable("SELECT * FROM TPMSMaster " & sFilter & " ORDER BY PortfolioID DESC", "PM", gsConStr, Nothing, 0)
        Else
            ' Rows with a NULL Intraday count as non-intraday, and they are sorted by name, while
            ' intraday portfolios are listed newest ID first.
            sFilter = " WHERE Intraday = 0 OR Intraday IS NULL "
            oData = BELRATO.OleDBLibrary.GetDataTable("SELECT * FROM TPMSMaster " & sFilter & " ORDER BY PortfolioName", "PM", gsConStr, Nothing, 0)
        End If

        ' The display and value members are set before the data source, so binding uses them
        ' straight away.
        cboPortfolio.DisplayMember = "PortfolioName"
        cboPortfolio.ValueMember = "PortfolioID"

        cboPortfolio.DataSource = oData

        ' This runs after binding, so Items.Count reflects the rows just loaded.
        SetButtonState()

        Try
            If msSelectedPortfolio IsNot Nothing Then
                ' The stored selection is converted to the column's own type so it can match
                ' SelectedValue, for example turning "12" into 12 for an integer column. Errors
                ' are swallowed, such as setting SelectedIndex 0 on an empty list.
                cboPortfolio.SelectedValue = Convert.ChangeType(msSelectedPortfolio, oData.Columns("PortfolioID").DataType)
            Else
                cboPortfolio.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try

        ' The flag is cleared even when restoring the selection failed.
        mbLoading = False
    End Sub

    Private Sub ContextHelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles lvPM.HelpRequested, cmdCancel.HelpRequested, cboPortfolio.HelpRequested, cmdAdd.HelpRequested, cmdModify.HelpRequested, cmdDelete.HelpRequested, cmdDeletePortfolioDetail.HelpRequested, cmdAddPortfolioDetail.HelpRequested, cmdViewPortfolioDetail.HelpRequested, cmdReport.HelpRequested, lblUnrealisedPLTotal.HelpRequested, lblRealisedPLTotal.HelpRequested, lblValueCostTotal.HelpRequested, lblValueMarketTotal.HelpRequested, lblValueCostTotalLbl.HelpRequested, lblValueMarketTotalLbl.HelpRequested, lblRealisedPLTotalLbl.HelpRequested, lblUnrealisedPLTotalLbl.HelpRequested, chkHideClosedPositions.HelpRequested, lblUnrealisedPLPercent.HelpRequested, cmdPrint.HelpRequested, cmdOpen.HelpRequested, cmdLoad.HelpRequested, cmdSave.HelpRequested, cmdOpenAll.HelpRequested, cmdCopy2Clip.HelpRequested, Button1.HelpRequested, cmdSetSLTarget.HelpRequested
        If sender Is lvPM Then
            Call General.ShowContextHelp("Displays stocks/commodities that comprise your portfolio", "", "")
        Else
            If CStr(sender.Tag).Trim <> "" Then Call General.ShowContextHelp(CStr(sender.Tag), "", "")
        End If
        ' Marking the event handled stops any further processing of the help request.
        hlpevent.Handled = True
    End Sub

    Private Sub frmPortfolioMaster_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If (e.KeyCode = Keys.C) And (e.Control) Then
            ' An empty list is never copied.
            If lvPM.Items.Count = 0 Then
                Exit Sub
            End If

            Call General.CopyListToClipboard(lvPM)

        End If
    End Sub

    Private Sub SetButtonState()
        ' cmdAdd is left untouched, so a first portfolio can still be created when the list is
        ' empty.
        If cboPortfolio.Items.Count = 0 Then
            cmdDelete.Enabled = False
            cmdReport.Enabled = False
            cmdModify.Enabled = False
            cmdAddPortfolioDetail.Enabled = False
            cmdViewPortfolioDetail.Enabled = False
            cmdDeletePortfolioDetail.Enabled = False
            cmdPrint.Enabled = False
        Else
            cmdDelete.Enabled = True
            cmdReport.Enabled = True
            cmdModify.Enabled = True
            cmdAddPortfolioDetail.Enabled = True
            cmdViewPortfolioDetail.Enabled = True
            cmdDeletePortfolioDetail.Enabled = True
            cmdPrint.Enabled = True
        End If
    End Sub
End Class
