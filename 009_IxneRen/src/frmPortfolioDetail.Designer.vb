<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPortfolioDetail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPortfolioDetail))
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboPortfolio = New System.Windows.Forms.ComboBox
        Me.lblSymbol = New System.Windows.Forms.Label
        Me.txtSymbol = New System.Windows.Forms.TextBox
        Me.lblQuantity = New System.Windows.Forms.Label
        Me.txtQuantity = New System.Windows.Forms.TextBox
        Me.lblRate = New System.Windows.Forms.Label
        Me.txtRate = New System.Windows.Forms.TextBox
        Me.lblBrokerage = New System.Windows.Forms.Label
        Me.txtBrokerage = New System.Windows.Forms.TextBox
        Me.lblSTT = New System.Windows.Forms.Label
        Me.txtSTT = New System.Windows.Forms.TextBox
        Me.lblOtherTaxes = New System.Windows.Forms.Label
        Me.txtOtherTaxes = New System.Windows.Forms.TextBox
        Me.txtActionDate = New BELRATO.DateControl
        Me.lblActionDate = New System.Windows.Forms.Label
        Me.lblActionType = New System.Windows.Forms.Label
        Me.rbActionTypeBuy = New System.Windows.Forms.RadioButton
        Me.rbActionTypeSell = New System.Windows.Forms.RadioButton
        Me.txtTransCharges = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtStampCharges = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtServiceTax = New System.Windows.Forms.TextBox
        Me.lblServiceTax = New System.Windows.Forms.Label
        Me.txtSecName = New System.Windows.Forms.TextBox
        Me.txtStopLoss = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTarget = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdSearchSymbol = New System.Windows.Forms.Button
        Me.cboOptStock = New System.Windows.Forms.ComboBox
        Me.rbWeekly = New System.Windows.Forms.RadioButton
        Me.rbDaily = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtTimeTarget = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(194, 361)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 38
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(275, 361)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 39
        Me.cmdCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Portfolio"
        '
        'cboPortfolio
        '
        Me.cboPortfolio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPortfolio.FormattingEnabled = True
        Me.cboPortfolio.Location = New System.Drawing.Point(83, 3)
        Me.cboPortfolio.Name = "cboPortfolio"
        Me.cboPortfolio.Size = New System.Drawing.Size(267, 21)
        Me.cboPortfolio.TabIndex = 1
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.Location = New System.Drawing.Point(3, 33)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(35, 13)
        Me.lblSymbol.TabIndex = 2
        Me.lblSymbol.Text = "St&ock"
        '
        'txtSymbol
        '
        Me.txtSymbol.Location = New System.Drawing.Point(83, 30)
        Me.txtSymbol.Name = "txtSymbol"
        Me.txtSymbol.ReadOnly = True
        Me.txtSymbol.Size = New System.Drawing.Size(88, 20)
        Me.txtSymbol.TabIndex = 3
        '
        'lblQuantity
        '
        Me.lblQuantity.AutoSize = True
        Me.lblQuantity.Location = New System.Drawing.Point(2, 85)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(46, 13)
        Me.lblQuantity.TabIndex = 8
        Me.lblQuantity.Text = "&Quantity"
        '
        'txtQuantity
        '
        Me.txtQuantity.Location = New System.Drawing.Point(82, 82)
        Me.txtQuantity.MaxLength = 10
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(90, 20)
        Me.txtQuantity.TabIndex = 9
        '
        'lblRate
        '
        Me.lblRate.AutoSize = True
        Me.lblRate.Location = New System.Drawing.Point(180, 85)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(30, 13)
        Me.lblRate.TabIndex = 10
        Me.lblRate.Text = "&Rate"
        '
        'txtRate
        '
        Me.txtRate.Location = New System.Drawing.Point(260, 82)
        Me.txtRate.MaxLength = 10
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Size = New System.Drawing.Size(90, 20)
        Me.txtRate.TabIndex = 11
        '
        'lblBrokerage
        '
        Me.lblBrokerage.AutoSize = True
        Me.lblBrokerage.Location = New System.Drawing.Point(1, 111)
        Me.lblBrokerage.Name = "lblBrokerage"
        Me.lblBrokerage.Size = New System.Drawing.Size(56, 13)
        Me.lblBrokerage.TabIndex = 12
        Me.lblBrokerage.Text = "Brokerage"
        '
        'txtBrokerage
        '
        Me.txtBrokerage.Location = New System.Drawing.Point(81, 104)
        Me.txtBrokerage.MaxLength = 10
        Me.txtBrokerage.Name = "txtBrokerage"
        Me.txtBrokerage.Size = New System.Drawing.Size(90, 20)
        Me.txtBrokerage.TabIndex = 13
        '
        'lblSTT
        '
        Me.lblSTT.AutoSize = True
        Me.lblSTT.Location = New System.Drawing.Point(180, 114)
        Me.lblSTT.Name = "lblSTT"
        Me.lblSTT.Size = New System.Drawing.Size(28, 13)
        Me.lblSTT.TabIndex = 14
        Me.lblSTT.Text = "STT"
        '
        'txtSTT
        '
        Me.txtSTT.Location = New System.Drawing.Point(260, 107)
        Me.txtSTT.MaxLength = 10
        Me.txtSTT.Name = "txtSTT"
        Me.txtSTT.Size = New System.Drawing.Size(90, 20)
        Me.txtSTT.TabIndex = 15
        '
        'lblOtherTaxes
        '
        Me.lblOtherTaxes.AutoSize = True
        Me.lblOtherTaxes.Location = New System.Drawing.Point(180, 162)
        Me.lblOtherTaxes.Name = "lblOtherTaxes"
        Me.lblOtherTaxes.Size = New System.Drawing.Size(65, 13)
        Me.lblOtherTaxes.TabIndex = 22
        Me.lblOtherTaxes.Text = "Other Taxes"
        '
        'txtOtherTaxes
        '
        Me.txtOtherTaxes.Location = New System.Drawing.Point(260, 159)
        Me.txtOtherTaxes.MaxLength = 10
        Me.txtOtherTaxes.Name = "txtOtherTaxes"
        Me.txtOtherTaxes.Size = New System.Drawing.Size(90, 20)
        Me.txtOtherTaxes.TabIndex = 23
        '
        'txtActionDate
        '
        Me.txtActionDate.Location = New System.Drawing.Point(83, 56)
        Me.txtActionDate.Name = "txtActionDate"
        Me.txtActionDate.seperater = "."
        Me.txtActionDate.Size = New System.Drawing.Size(89, 20)
        Me.txtActionDate.TabIndex = 7
        '
        'lblActionDate
        '
        Me.lblActionDate.AutoSize = True
        Me.lblActionDate.Location = New System.Drawing.Point(2, 59)
        Me.lblActionDate.Name = "lblActionDate"
        Me.lblActionDate.Size = New System.Drawing.Size(30, 13)
        Me.lblActionDate.TabIndex = 6
        Me.lblActionDate.Text = "&Date"
        '
        'lblActionType
        '
        Me.lblActionType.AutoSize = True
        Me.lblActionType.Location = New System.Drawing.Point(1, 184)
        Me.lblActionType.Name = "lblActionType"
        Me.lblActionType.Size = New System.Drawing.Size(31, 13)
        Me.lblActionType.TabIndex = 24
        Me.lblActionType.Text = "Type"
        '
        'rbActionTypeBuy
        '
        Me.rbActionTypeBuy.AutoSize = True
        Me.rbActionTypeBuy.Checked = True
        Me.rbActionTypeBuy.Location = New System.Drawing.Point(3, 3)
        Me.rbActionTypeBuy.Name = "rbActionTypeBuy"
        Me.rbActionTypeBuy.Size = New System.Drawing.Size(43, 17)
        Me.rbActionTypeBuy.TabIndex = 0
        Me.rbActionTypeBuy.TabStop = True
        Me.rbActionTypeBuy.Text = "&Buy"
        Me.rbActionTypeBuy.UseVisualStyleBackColor = True
        '
        'rbActionTypeSell
        '
        Me.rbActionTypeSell.AutoSize = True
        Me.rbActionTypeSell.Location = New System.Drawing.Point(52, 3)
        Me.rbActionTypeSell.Name = "rbActionTypeSell"
        Me.rbActionTypeSell.Size = New System.Drawing.Size(42, 17)
        Me.rbActionTypeSell.TabIndex = 1
        Me.rbActionTypeSell.Text = "&Sell"
        Me.rbActionTypeSell.UseVisualStyleBackColor = True
        '
        'txtTransCharges
        '
        Me.txtTransCharges.Location = New System.Drawing.Point(81, 156)
        Me.txtTransCharges.MaxLength = 5
        Me.txtTransCharges.Name = "txtTransCharges"
        Me.txtTransCharges.Size = New System.Drawing.Size(90, 20)
        Me.txtTransCharges.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 159)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Trans. Charge"
        '
        'txtStampCharges
        '
        Me.txtStampCharges.Location = New System.Drawing.Point(260, 133)
        Me.txtStampCharges.MaxLength = 5
        Me.txtStampCharges.Name = "txtStampCharges"
        Me.txtStampCharges.Size = New System.Drawing.Size(90, 20)
        Me.txtStampCharges.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(179, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Stamp Charges"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.Location = New System.Drawing.Point(81, 130)
        Me.txtServiceTax.MaxLength = 5
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.Size = New System.Drawing.Size(90, 20)
        Me.txtServiceTax.TabIndex = 17
        '
        'lblServiceTax
        '
        Me.lblServiceTax.AutoSize = True
        Me.lblServiceTax.Location = New System.Drawing.Point(0, 133)
        Me.lblServiceTax.Name = "lblServiceTax"
        Me.lblServiceTax.Size = New System.Drawing.Size(64, 13)
        Me.lblServiceTax.TabIndex = 16
        Me.lblServiceTax.Text = "Service Tax"
        '
        'txtSecName
        '
        Me.txtSecName.Location = New System.Drawing.Point(207, 30)
        Me.txtSecName.Name = "txtSecName"
        Me.txtSecName.ReadOnly = True
        Me.txtSecName.Size = New System.Drawing.Size(143, 20)
        Me.txtSecName.TabIndex = 5
        '
        'txtStopLoss
        '
        Me.txtStopLoss.Location = New System.Drawing.Point(81, 208)
        Me.txtStopLoss.MaxLength = 10
        Me.txtStopLoss.Name = "txtStopLoss"
        Me.txtStopLoss.Size = New System.Drawing.Size(90, 20)
        Me.txtStopLoss.TabIndex = 27
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 211)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Stop Loss"
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(260, 208)
        Me.txtTarget.MaxLength = 10
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(90, 20)
        Me.txtTarget.TabIndex = 29
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(180, 211)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Target"
        '
        'cmdSearchSymbol
        '
        Me.cmdSearchSymbol.Image = CType(resources.GetObject("cmdSearchSymbol.Image"), System.Drawing.Image)
        Me.cmdSearchSymbol.Location = New System.Drawing.Point(177, 30)
        Me.cmdSearchSymbol.Name = "cmdSearchSymbol"
        Me.cmdSearchSymbol.Size = New System.Drawing.Size(24, 24)
        Me.cmdSearchSymbol.TabIndex = 4
        '
        'cboOptStock
        '
        Me.cboOptStock.FormattingEnabled = True
        Me.cboOptStock.Location = New System.Drawing.Point(83, 30)
        Me.cboOptStock.Name = "cboOptStock"
        Me.cboOptStock.Size = New System.Drawing.Size(267, 21)
        Me.cboOptStock.TabIndex = 3
        Me.cboOptStock.Visible = False
        '
        'rbWeekly
        '
        Me.rbWeekly.AutoSize = True
        Me.rbWeekly.Location = New System.Drawing.Point(145, 305)
        Me.rbWeekly.Name = "rbWeekly"
        Me.rbWeekly.Size = New System.Drawing.Size(61, 17)
        Me.rbWeekly.TabIndex = 34
        Me.rbWeekly.Text = "Weekly"
        Me.rbWeekly.UseVisualStyleBackColor = True
        '
        'rbDaily
        '
        Me.rbDaily.AutoSize = True
        Me.rbDaily.Checked = True
        Me.rbDaily.Location = New System.Drawing.Point(80, 305)
        Me.rbDaily.Name = "rbDaily"
        Me.rbDaily.Size = New System.Drawing.Size(48, 17)
        Me.rbDaily.TabIndex = 33
        Me.rbDaily.TabStop = True
        Me.rbDaily.Text = "Daily"
        Me.rbDaily.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(-1, 305)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Periodicity"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(80, 234)
        Me.txtRemarks.MaxLength = 255
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(270, 62)
        Me.txtRemarks.TabIndex = 31
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(0, 234)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Remarks"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbActionTypeBuy)
        Me.Panel1.Controls.Add(Me.rbActionTypeSell)
        Me.Panel1.Location = New System.Drawing.Point(80, 182)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 21)
        Me.Panel1.TabIndex = 25
        '
        'txtTimeTarget
        '
        Me.txtTimeTarget.Location = New System.Drawing.Point(81, 328)
        Me.txtTimeTarget.MaxLength = 10
        Me.txtTimeTarget.Name = "txtTimeTarget"
        Me.txtTimeTarget.Size = New System.Drawing.Size(90, 20)
        Me.txtTimeTarget.TabIndex = 36
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(0, 331)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Time Target"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(177, 331)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "(mention period)"
        '
        'frmPortfolioDetail
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(352, 389)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtTimeTarget)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.rbWeekly)
        Me.Controls.Add(Me.rbDaily)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboOptStock)
        Me.Controls.Add(Me.txtStopLoss)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTarget)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSecName)
        Me.Controls.Add(Me.txtTransCharges)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtStampCharges)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtServiceTax)
        Me.Controls.Add(Me.lblServiceTax)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblActionType)
        Me.Controls.Add(Me.lblActionDate)
        Me.Controls.Add(Me.txtActionDate)
        Me.Controls.Add(Me.txtOtherTaxes)
        Me.Controls.Add(Me.lblOtherTaxes)
        Me.Controls.Add(Me.txtSTT)
        Me.Controls.Add(Me.lblSTT)
        Me.Controls.Add(Me.txtBrokerage)
        Me.Controls.Add(Me.lblBrokerage)
        Me.Controls.Add(Me.txtRate)
        Me.Controls.Add(Me.lblRate)
        Me.Controls.Add(Me.txtQuantity)
        Me.Controls.Add(Me.lblQuantity)
        Me.Controls.Add(Me.cmdSearchSymbol)
        Me.Controls.Add(Me.txtSymbol)
        Me.Controls.Add(Me.lblSymbol)
        Me.Controls.Add(Me.cboPortfolio)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPortfolioDetail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Portfolio Stock Information"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboPortfolio As System.Windows.Forms.ComboBox
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents txtSymbol As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearchSymbol As System.Windows.Forms.Button
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents txtQuantity As System.Windows.Forms.TextBox
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents txtRate As System.Windows.Forms.TextBox
    Friend WithEvents lblBrokerage As System.Windows.Forms.Label
    Friend WithEvents txtBrokerage As System.Windows.Forms.TextBox
    Friend WithEvents lblSTT As System.Windows.Forms.Label
    Friend WithEvents txtSTT As System.Windows.Forms.TextBox
    Friend WithEvents lblOtherTaxes As System.Windows.Forms.Label
    Friend WithEvents txtOtherTaxes As System.Windows.Forms.TextBox
    Friend WithEvents txtActionDate As BELRATO.DateControl
    Friend WithEvents lblActionDate As System.Windows.Forms.Label
    Friend WithEvents lblActionType As System.Windows.Forms.Label
    Friend WithEvents rbActionTypeBuy As System.Windows.Forms.RadioButton
    Friend WithEvents rbActionTypeSell As System.Windows.Forms.RadioButton
    Friend WithEvents txtTransCharges As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtStampCharges As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents lblServiceTax As System.Windows.Forms.Label
    Friend WithEvents txtSecName As System.Windows.Forms.TextBox
    Friend WithEvents txtStopLoss As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboOptStock As System.Windows.Forms.ComboBox
    Friend WithEvents rbWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents rbDaily As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtTimeTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
