Partial Class frmPortfolioMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPortfolioMaster))
        Me.lvPM = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colQty = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colAvgPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPrevClose = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPChange = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRealisedPL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colUnrealisedPL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colReward = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSym = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTarget = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRemarks = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPeriodicity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTimeTarget = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStrength = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTaxStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboPortfolio = New System.Windows.Forms.ComboBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdModify = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdDeletePortfolioDetail = New System.Windows.Forms.Button()
        Me.cmdAddPortfolioDetail = New System.Windows.Forms.Button()
        Me.cmdViewPortfolioDetail = New System.Windows.Forms.Button()
        Me.cmdReport = New System.Windows.Forms.Button()
        Me.lblUnrealisedPLTotal = New System.Windows.Forms.Label()
        Me.lblRealisedPLTotal = New System.Windows.Forms.Label()
        Me.lblValueCostTotal = New System.Windows.Forms.Label()
        Me.lblValueMarketTotal = New System.Windows.Forms.Label()
        Me.lblValueCostTotalLbl = New System.Windows.Forms.Label()
        Me.lblValueMarketTotalLbl = New System.Windows.Forms.Label()
        Me.lblRealisedPLTotalLbl = New System.Windows.Forms.Label()
        Me.lblUnrealisedPLTotalLbl = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkHideClosedPositions = New System.Windows.Forms.CheckBox()
        Me.lblUnrealisedPLPercent = New System.Windows.Forms.Label()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.cmdLoad = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdOpenAll = New System.Windows.Forms.Button()
        Me.cmdCopy2Clip = New System.Windows.Forms.Button()
        Me.lblTotalStocks = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdSetSLTarget = New System.Windows.Forms.Button()
        Me.lvPMM = New System.Windows.Forms.ListView()
        Me.colMsg = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCurrentValuation = New System.Windows.Forms.Label()
        Me.lblCurrentValPercent = New System.Windows.Forms.Label()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvPM
        '
        Me.lvPM.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.colQty, Me.colAvgPrice, Me.colPrevClose, Me.colPChange, Me.ColumnHeader10, Me.ColumnHeader11, Me.colRealisedPL, Me.colUnrealisedPL, Me.colReward, Me.colSym, Me.colSL, Me.colTarget, Me.colRemarks, Me.colPeriodicity, Me.colTimeTarget, Me.colStrength, Me.colTaxStatus})
        Me.lvPM.FullRowSelect = True
        Me.lvPM.GridLines = True
        Me.lvPM.HideSelection = False
        Me.lvPM.LargeImageList = Me.ImageList1
        Me.lvPM.Location = New System.Drawing.Point(1, 32)
        Me.lvPM.Name = "lvPM"
        Me.lvPM.Size = New System.Drawing.Size(1173, 367)
        Me.lvPM.SmallImageList = Me.ImageList1
        Me.lvPM.TabIndex = 7
        Me.lvPM.UseCompatibleStateImageBehavior = False
        Me.lvPM.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Stock"
        Me.ColumnHeader5.Width = 200
        '
        'colQty
        '
        Me.colQty.Text = "Quantity"
        Me.colQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colAvgPrice
        '
        Me.colAvgPrice.Text = "Avg. Price"
        Me.colAvgPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colAvgPrice.Width = 70
        '
        'colPrevClose
        '
        Me.colPrevClose.Text = "Prev. Close"
        Me.colPrevClose.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colPrevClose.Width = 70
        '
        'colPChange
        '
        Me.colPChange.Text = "% Change"
        Me.colPChange.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Value (Cost)"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 70
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Value (market)"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader11.Width = 80
        '
        'colRealisedPL
        '
        Me.colRealisedPL.Text = "Realized P/L"
        Me.colRealisedPL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colRealisedPL.Width = 80
        '
        'colUnrealisedPL
        '
        Me.colUnrealisedPL.Text = "Unrealized P/L"
        Me.colUnrealisedPL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colUnrealisedPL.Width = 90
        '
        'colReward
        '
        Me.colReward.Text = "Reward"
        '
        'colSym
        '
        Me.colSym.Text = "Symbol"
        Me.colSym.Width = 0
        '
        'colSL
        '
        Me.colSL.Text = "Stop Loss"
        Me.colSL.Width = 0
        '
        'colTarget
        '
        Me.colTarget.Text = "Target"
        Me.colTarget.Width = 0
        '
        'colRemarks
        '
        Me.colRemarks.Text = "Remarks"
        Me.colRemarks.Width = 150
        '
        'colPeriodicity
        '
        Me.colPeriodicity.Text = "Stop Loss Periodicity"
        Me.colPeriodicity.Width = 0
        '
        'colTimeTarget
        '
        Me.colTimeTarget.Text = "Target Days"
        Me.colTimeTarget.Width = 0
        '
        'colStrength
        '
        Me.colStrength.Text = "Strength"
        Me.colStrength.Width = 90
        '
        'colTaxStatus
        '
        Me.colTaxStatus.Text = "Tax Status"
        Me.colTaxStatus.Width = 80
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "emptyicon.GIF")
        Me.ImageList1.Images.SetKeyName(1, "TRFFC14.ICO")
        Me.ImageList1.Images.SetKeyName(2, "FACE02.ICO")
        Me.ImageList1.Images.SetKeyName(3, "TRFFC17.ICO")
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(1092, 405)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(82, 23)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Tag = "Closes Portfolio Tracker"
        Me.cmdCancel.Text = "&Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Portfolio"
        '
        'cboPortfolio
        '
        Me.cboPortfolio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPortfolio.FormattingEnabled = True
        Me.cboPortfolio.Location = New System.Drawing.Point(57, 3)
        Me.cboPortfolio.Name = "cboPortfolio"
        Me.cboPortfolio.Size = New System.Drawing.Size(258, 21)
        Me.cboPortfolio.TabIndex = 1
        Me.cboPortfolio.Tag = "Displays the list of portfolios created"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(321, 4)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(96, 23)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Tag = resources.GetString("cmdAdd.Tag")
        Me.cmdAdd.Text = "Create Portfolio"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdModify
        '
        Me.cmdModify.Location = New System.Drawing.Point(423, 4)
        Me.cmdModify.Name = "cmdModify"
        Me.cmdModify.Size = New System.Drawing.Size(108, 23)
        Me.cmdModify.TabIndex = 3
        Me.cmdModify.Tag = "You can edit the portfolio data by clicking on this button. The Portfolio master " &
    "dialog box will popup."
        Me.cmdModify.Text = "Edit Portfolio"
        Me.cmdModify.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(537, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(94, 23)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Tag = "Deletes the selected portfolio."
        Me.cmdDelete.Text = "Delete Portfolio"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdDeletePortfolioDetail
        '
        Me.cmdDeletePortfolioDetail.Location = New System.Drawing.Point(679, 405)
        Me.cmdDeletePortfolioDetail.Name = "cmdDeletePortfolioDetail"
        Me.cmdDeletePortfolioDetail.Size = New System.Drawing.Size(118, 23)
        Me.cmdDeletePortfolioDetail.TabIndex = 13
        Me.cmdDeletePortfolioDetail.Tag = "Delete all transactions pertaining to a stock/commodity by clicking on this butto" &
    "n"
        Me.cmdDeletePortfolioDetail.Text = "Delete Transactions"
        Me.cmdDeletePortfolioDetail.UseVisualStyleBackColor = True
        '
        'cmdAddPortfolioDetail
        '
        Me.cmdAddPortfolioDetail.Location = New System.Drawing.Point(454, 405)
        Me.cmdAddPortfolioDetail.Name = "cmdAddPortfolioDetail"
        Me.cmdAddPortfolioDetail.Size = New System.Drawing.Size(108, 23)
        Me.cmdAddPortfolioDetail.TabIndex = 11
        Me.cmdAddPortfolioDetail.Tag = resources.GetString("cmdAddPortfolioDetail.Tag")
        Me.cmdAddPortfolioDetail.Text = "Add Transaction"
        Me.cmdAddPortfolioDetail.UseVisualStyleBackColor = True
        '
        'cmdViewPortfolioDetail
        '
        Me.cmdViewPortfolioDetail.Location = New System.Drawing.Point(568, 405)
        Me.cmdViewPortfolioDetail.Name = "cmdViewPortfolioDetail"
        Me.cmdViewPortfolioDetail.Size = New System.Drawing.Size(107, 23)
        Me.cmdViewPortfolioDetail.TabIndex = 12
        Me.cmdViewPortfolioDetail.Tag = "Displays a dialog box to review and possibly edit or delete already entered transa" &
    "ctions"
        Me.cmdViewPortfolioDetail.Text = "View Transactions"
        Me.cmdViewPortfolioDetail.UseVisualStyleBackColor = True
        '
        'cmdReport
        '
        Me.cmdReport.Location = New System.Drawing.Point(637, 4)
        Me.cmdReport.Name = "cmdReport"
        Me.cmdReport.Size = New System.Drawing.Size(111, 23)
        Me.cmdReport.TabIndex = 5
        Me.cmdReport.Tag = "Extended reporting"
        Me.cmdReport.Text = "Generate Report"
        Me.cmdReport.UseVisualStyleBackColor = True
        '
        'lblUnrealisedPLTotal
        '
        Me.lblUnrealisedPLTotal.Location = New System.Drawing.Point(230, 528)
        Me.lblUnrealisedPLTotal.Name = "lblUnrealisedPLTotal"
        Me.lblUnrealisedPLTotal.Size = New System.Drawing.Size(85, 13)
        Me.lblUnrealisedPLTotal.TabIndex = 11
        Me.lblUnrealisedPLTotal.Tag = "The notional profit or loss value for your stocks/commodities calculated using th" &
    "e previous closing price."
        Me.lblUnrealisedPLTotal.Text = "0.00"
        Me.lblUnrealisedPLTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRealisedPLTotal
        '
        Me.lblRealisedPLTotal.Location = New System.Drawing.Point(230, 505)
        Me.lblRealisedPLTotal.Name = "lblRealisedPLTotal"
        Me.lblRealisedPLTotal.Size = New System.Drawing.Size(85, 13)
        Me.lblRealisedPLTotal.TabIndex = 12
        Me.lblRealisedPLTotal.Tag = "The realized profit or loss made after selling one or more positions"
        Me.lblRealisedPLTotal.Text = "0.00"
        Me.lblRealisedPLTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValueCostTotal
        '
        Me.lblValueCostTotal.Location = New System.Drawing.Point(230, 459)
        Me.lblValueCostTotal.Name = "lblValueCostTotal"
        Me.lblValueCostTotal.Size = New System.Drawing.Size(85, 13)
        Me.lblValueCostTotal.TabIndex = 13
        Me.lblValueCostTotal.Tag = "Display the total investment done for the selected portfolio. This is the total i" &
    "nvestment value at cost price."
        Me.lblValueCostTotal.Text = "0.00"
        Me.lblValueCostTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValueMarketTotal
        '
        Me.lblValueMarketTotal.Location = New System.Drawing.Point(230, 481)
        Me.lblValueMarketTotal.Name = "lblValueMarketTotal"
        Me.lblValueMarketTotal.Size = New System.Drawing.Size(85, 13)
        Me.lblValueMarketTotal.TabIndex = 14
        Me.lblValueMarketTotal.Tag = "Display the current value of your investment for the selected portfolio. This is" &
    " the total investment value considerin the last closing price for each stock/com" &
    "modity."
        Me.lblValueMarketTotal.Text = "0.00"
        Me.lblValueMarketTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValueCostTotalLbl
        '
        Me.lblValueCostTotalLbl.AutoSize = True
        Me.lblValueCostTotalLbl.Location = New System.Drawing.Point(4, 459)
        Me.lblValueCostTotalLbl.Name = "lblValueCostTotalLbl"
        Me.lblValueCostTotalLbl.Size = New System.Drawing.Size(158, 13)
        Me.lblValueCostTotalLbl.TabIndex = 15
        Me.lblValueCostTotalLbl.Tag = "Display the total investment done for the selected portfolio. This is the total i" &
    "nvestment value at cost price."
        Me.lblValueCostTotalLbl.Text = "Total Value at Cost (Investment)"
        '
        'lblValueMarketTotalLbl
        '
        Me.lblValueMarketTotalLbl.AutoSize = True
        Me.lblValueMarketTotalLbl.Location = New System.Drawing.Point(4, 481)
        Me.lblValueMarketTotalLbl.Name = "lblValueMarketTotalLbl"
        Me.lblValueMarketTotalLbl.Size = New System.Drawing.Size(181, 13)
        Me.lblValueMarketTotalLbl.TabIndex = 16
        Me.lblValueMarketTotalLbl.Tag = "Display the current value of your investment for the selected portfolio. This is" &
    " the total investment value considerin the last closing price for each stock/com" &
    "modity."
        Me.lblValueMarketTotalLbl.Text = "Total Value at Market (Market Value)"
        '
        'lblRealisedPLTotalLbl
        '
        Me.lblRealisedPLTotalLbl.AutoSize = True
        Me.lblRealisedPLTotalLbl.Location = New System.Drawing.Point(4, 505)
        Me.lblRealisedPLTotalLbl.Name = "lblRealisedPLTotalLbl"
        Me.lblRealisedPLTotalLbl.Size = New System.Drawing.Size(164, 13)
        Me.lblRealisedPLTotalLbl.TabIndex = 17
        Me.lblRealisedPLTotalLbl.Tag = "The realized profit or loss made after selling one or more positions"
        Me.lblRealisedPLTotalLbl.Text = "Realized P/L (Booked profit/loss)"
        '
        'lblUnrealisedPLTotalLbl
        '
        Me.lblUnrealisedPLTotalLbl.AutoSize = True
        Me.lblUnrealisedPLTotalLbl.Location = New System.Drawing.Point(4, 528)
        Me.lblUnrealisedPLTotalLbl.Name = "lblUnrealisedPLTotalLbl"
        Me.lblUnrealisedPLTotalLbl.Size = New System.Drawing.Size(219, 13)
        Me.lblUnrealisedPLTotalLbl.TabIndex = 18
        Me.lblUnrealisedPLTotalLbl.Tag = "The notional profit or loss value for your stocks/commodities calculated using th" &
    "e previous closing price."
        Me.lblUnrealisedPLTotalLbl.Text = "Unrealized P/L (profit/loss on open positions)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(4, 440)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Summary"
        '
        'chkHideClosedPositions
        '
        Me.chkHideClosedPositions.AutoSize = True
        Me.chkHideClosedPositions.Location = New System.Drawing.Point(605, 438)
        Me.chkHideClosedPositions.Name = "chkHideClosedPositions"
        Me.chkHideClosedPositions.Size = New System.Drawing.Size(154, 17)
        Me.chkHideClosedPositions.TabIndex = 6
        Me.chkHideClosedPositions.Tag = "Hides closed stock/commodity positions in the list below."
        Me.chkHideClosedPositions.Text = "Hide Closed Positions in list"
        Me.chkHideClosedPositions.UseVisualStyleBackColor = True
        '
        'lblUnrealisedPLPercent
        '
        Me.lblUnrealisedPLPercent.Location = New System.Drawing.Point(324, 528)
        Me.lblUnrealisedPLPercent.Name = "lblUnrealisedPLPercent"
        Me.lblUnrealisedPLPercent.Size = New System.Drawing.Size(85, 13)
        Me.lblUnrealisedPLPercent.TabIndex = 21
        Me.lblUnrealisedPLPercent.Tag = "The notional profit or loss value for your stocks/commodities calculated using th" &
    "e previous closing price. (Displayed in percentage to value at cost)"
        Me.lblUnrealisedPLPercent.Visible = False
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(368, 405)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 23)
        Me.cmdPrint.TabIndex = 10
        Me.cmdPrint.Tag = "Prints the portfolio list displayed above"
        Me.cmdPrint.Text = "Print Portfolio"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(1, 405)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(83, 23)
        Me.cmdOpen.TabIndex = 23
        Me.cmdOpen.Tag = "Opens the chart for the selected stock"
        Me.cmdOpen.Text = "Open Chart"
        Me.cmdOpen.UseVisualStyleBackColor = True
        '
        'cmdLoad
        '
        Me.cmdLoad.Location = New System.Drawing.Point(191, 405)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(83, 23)
        Me.cmdLoad.TabIndex = 8
        Me.cmdLoad.Tag = "Loads a already saved portfolio"
        Me.cmdLoad.Text = "Load Portfolio"
        Me.cmdLoad.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(279, 405)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(83, 23)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Tag = "Saves the portfolio to a file on disk"
        Me.cmdSave.Text = "Save Portfolio"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Portfolio Data (*.pts)|*.pts"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Portfolio Data (*.pts)|*.pts"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(396, 440)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Indicates defined stop loss triggered"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(395, 465)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Indicates defined target reached"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(396, 487)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(240, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Indicates stop loss as well as target level reached"
        '
        'cmdOpenAll
        '
        Me.cmdOpenAll.Location = New System.Drawing.Point(90, 405)
        Me.cmdOpenAll.Name = "cmdOpenAll"
        Me.cmdOpenAll.Size = New System.Drawing.Size(83, 23)
        Me.cmdOpenAll.TabIndex = 30
        Me.cmdOpenAll.Tag = "Opens the chart for all stocks"
        Me.cmdOpenAll.Text = "Open All"
        Me.cmdOpenAll.UseVisualStyleBackColor = True
        '
        'cmdCopy2Clip
        '
        Me.cmdCopy2Clip.Location = New System.Drawing.Point(904, 405)
        Me.cmdCopy2Clip.Name = "cmdCopy2Clip"
        Me.cmdCopy2Clip.Size = New System.Drawing.Size(125, 23)
        Me.cmdCopy2Clip.TabIndex = 31
        Me.cmdCopy2Clip.Tag = "Copy the portfolio information to clipboard for pasting in Excel"
        Me.cmdCopy2Clip.Text = "Copy to Clipboard"
        Me.cmdCopy2Clip.UseVisualStyleBackColor = True
        '
        'lblTotalStocks
        '
        Me.lblTotalStocks.Location = New System.Drawing.Point(874, 11)
        Me.lblTotalStocks.Name = "lblTotalStocks"
        Me.lblTotalStocks.Size = New System.Drawing.Size(85, 13)
        Me.lblTotalStocks.TabIndex = 32
        Me.lblTotalStocks.Tag = ""
        Me.lblTotalStocks.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(754, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 23)
        Me.Button1.TabIndex = 33
        Me.Button1.Tag = "Displays Stock list in ledger format"
        Me.Button1.Text = "Stock Ledger"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.TRFFC17
        Me.PictureBox3.InitialImage = My.Resources.Resources.TRFFC17
        Me.PictureBox3.Location = New System.Drawing.Point(373, 484)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.FACE02
        Me.PictureBox2.InitialImage = My.Resources.Resources.FACE02
        Me.PictureBox2.Location = New System.Drawing.Point(373, 462)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.TabIndex = 25
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.TRFFC14
        Me.PictureBox1.InitialImage = My.Resources.Resources.TRFFC14
        Me.PictureBox1.Location = New System.Drawing.Point(373, 440)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        '
        'cmdSetSLTarget
        '
        Me.cmdSetSLTarget.Location = New System.Drawing.Point(800, 405)
        Me.cmdSetSLTarget.Name = "cmdSetSLTarget"
        Me.cmdSetSLTarget.Size = New System.Drawing.Size(98, 23)
        Me.cmdSetSLTarget.TabIndex = 34
        Me.cmdSetSLTarget.Tag = "Sets stop loss/target levels and remarks for the stock"
        Me.cmdSetSLTarget.Text = "Set SL/Target"
        Me.cmdSetSLTarget.UseVisualStyleBackColor = True
        Me.cmdSetSLTarget.Visible = False
        '
        'lvPMM
        '
        Me.lvPMM.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colMsg})
        Me.lvPMM.FullRowSelect = True
        Me.lvPMM.Location = New System.Drawing.Point(7, 596)
        Me.lvPMM.MultiSelect = False
        Me.lvPMM.Name = "lvPMM"
        Me.lvPMM.Size = New System.Drawing.Size(1167, 164)
        Me.lvPMM.TabIndex = 35
        Me.lvPMM.UseCompatibleStateImageBehavior = False
        Me.lvPMM.View = System.Windows.Forms.View.Details
        '
        'colMsg
        '
        Me.colMsg.Text = "Message"
        Me.colMsg.Width = 1380
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(6, 578)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(190, 13)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Portfolio Management Messages"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 550)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(132, 13)
        Me.Label7.TabIndex = 38
        Me.Label7.Tag = "The notional profit or loss value for your stocks/commodities calculated using th" &
    "e previous closing price."
        Me.Label7.Text = "Current Portfolio Valuation "
        '
        'lblCurrentValuation
        '
        Me.lblCurrentValuation.Location = New System.Drawing.Point(230, 550)
        Me.lblCurrentValuation.Name = "lblCurrentValuation"
        Me.lblCurrentValuation.Size = New System.Drawing.Size(85, 13)
        Me.lblCurrentValuation.TabIndex = 37
        Me.lblCurrentValuation.Tag = "The notional profit or loss value for your stocks/commodities calculated using th" &
    "e previous closing price."
        Me.lblCurrentValuation.Text = "0.00"
        Me.lblCurrentValuation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCurrentValPercent
        '
        Me.lblCurrentValPercent.Location = New System.Drawing.Point(324, 550)
        Me.lblCurrentValPercent.Name = "lblCurrentValPercent"
        Me.lblCurrentValPercent.Size = New System.Drawing.Size(85, 13)
        Me.lblCurrentValPercent.TabIndex = 39
        Me.lblCurrentValPercent.Tag = "The notional profit or loss value for your stocks/commodities calculated using th" &
    "e previous closing price. (Displayed in percentage to value at cost)"
        '
        'frmPortfolioMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1176, 765)
        Me.Controls.Add(Me.lblCurrentValPercent)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblCurrentValuation)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lvPMM)
        Me.Controls.Add(Me.cmdSetSLTarget)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblTotalStocks)
        Me.Controls.Add(Me.cmdCopy2Clip)
        Me.Controls.Add(Me.cmdOpenAll)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdLoad)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.lblUnrealisedPLPercent)
        Me.Controls.Add(Me.chkHideClosedPositions)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblUnrealisedPLTotalLbl)
        Me.Controls.Add(Me.lblRealisedPLTotalLbl)
        Me.Controls.Add(Me.lblValueMarketTotalLbl)
        Me.Controls.Add(Me.lblValueCostTotalLbl)
        Me.Controls.Add(Me.lblValueMarketTotal)
        Me.Controls.Add(Me.lblValueCostTotal)
        Me.Controls.Add(Me.lblRealisedPLTotal)
        Me.Controls.Add(Me.lblUnrealisedPLTotal)
        Me.Controls.Add(Me.cmdReport)
        Me.Controls.Add(Me.cmdDeletePortfolioDetail)
        Me.Controls.Add(Me.cmdViewPortfolioDetail)
        Me.Controls.Add(Me.cmdAddPortfolioDetail)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdModify)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cboPortfolio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lvPM)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPortfolioMaster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Portfolio Tracker"
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
