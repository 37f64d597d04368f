<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPortfolioMasterData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPortfolioMasterData))
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBrokerage = New System.Windows.Forms.Label()
        Me.txtBrokerage = New System.Windows.Forms.TextBox()
        Me.lblSTT = New System.Windows.Forms.Label()
        Me.txtSTT = New System.Windows.Forms.TextBox()
        Me.txtPortfolioName = New System.Windows.Forms.TextBox()
        Me.txtStampCharges = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtServiceTax = New System.Windows.Forms.TextBox()
        Me.lblServiceTax = New System.Windows.Forms.Label()
        Me.txtTransCharges = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkFuturesPortfolio = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkOptionsPortfolio = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTotalInvestment = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTimeFrame = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTotalStocks = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtProfitBooking1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtProfitBooking2 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(562, 491)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 19
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(643, 491)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Portfolio Name"
        '
        'lblBrokerage
        '
        Me.lblBrokerage.AutoSize = True
        Me.lblBrokerage.Location = New System.Drawing.Point(8, 417)
        Me.lblBrokerage.Name = "lblBrokerage"
        Me.lblBrokerage.Size = New System.Drawing.Size(67, 13)
        Me.lblBrokerage.TabIndex = 12
        Me.lblBrokerage.Text = "Brokerage %"
        '
        'txtBrokerage
        '
        Me.txtBrokerage.Location = New System.Drawing.Point(106, 414)
        Me.txtBrokerage.MaxLength = 12
        Me.txtBrokerage.Name = "txtBrokerage"
        Me.txtBrokerage.Size = New System.Drawing.Size(90, 20)
        Me.txtBrokerage.TabIndex = 13
        '
        'lblSTT
        '
        Me.lblSTT.AutoSize = True
        Me.lblSTT.Location = New System.Drawing.Point(8, 440)
        Me.lblSTT.Name = "lblSTT"
        Me.lblSTT.Size = New System.Drawing.Size(39, 13)
        Me.lblSTT.TabIndex = 14
        Me.lblSTT.Text = "STT %"
        '
        'txtSTT
        '
        Me.txtSTT.Location = New System.Drawing.Point(106, 440)
        Me.txtSTT.MaxLength = 12
        Me.txtSTT.Name = "txtSTT"
        Me.txtSTT.Size = New System.Drawing.Size(90, 20)
        Me.txtSTT.TabIndex = 15
        '
        'txtPortfolioName
        '
        Me.txtPortfolioName.Location = New System.Drawing.Point(106, 127)
        Me.txtPortfolioName.Name = "txtPortfolioName"
        Me.txtPortfolioName.Size = New System.Drawing.Size(226, 20)
        Me.txtPortfolioName.TabIndex = 2
        '
        'txtStampCharges
        '
        Me.txtStampCharges.Location = New System.Drawing.Point(106, 362)
        Me.txtStampCharges.MaxLength = 12
        Me.txtStampCharges.Name = "txtStampCharges"
        Me.txtStampCharges.Size = New System.Drawing.Size(90, 20)
        Me.txtStampCharges.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 365)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Stamp Charges %"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.Location = New System.Drawing.Point(106, 336)
        Me.txtServiceTax.MaxLength = 12
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.Size = New System.Drawing.Size(90, 20)
        Me.txtServiceTax.TabIndex = 7
        '
        'lblServiceTax
        '
        Me.lblServiceTax.AutoSize = True
        Me.lblServiceTax.Location = New System.Drawing.Point(8, 339)
        Me.lblServiceTax.Name = "lblServiceTax"
        Me.lblServiceTax.Size = New System.Drawing.Size(75, 13)
        Me.lblServiceTax.TabIndex = 6
        Me.lblServiceTax.Text = "Service Tax %"
        '
        'txtTransCharges
        '
        Me.txtTransCharges.Location = New System.Drawing.Point(106, 388)
        Me.txtTransCharges.MaxLength = 12
        Me.txtTransCharges.Name = "txtTransCharges"
        Me.txtTransCharges.Size = New System.Drawing.Size(90, 20)
        Me.txtTransCharges.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 391)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Trans. Charge %"
        '
        'chkFuturesPortfolio
        '
        Me.chkFuturesPortfolio.Location = New System.Drawing.Point(106, 466)
        Me.chkFuturesPortfolio.Name = "chkFuturesPortfolio"
        Me.chkFuturesPortfolio.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkFuturesPortfolio.Size = New System.Drawing.Size(17, 15)
        Me.chkFuturesPortfolio.TabIndex = 17
        Me.chkFuturesPortfolio.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 467)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 28)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Futures Portfolio?"
        '
        'chkOptionsPortfolio
        '
        Me.chkOptionsPortfolio.AutoSize = True
        Me.chkOptionsPortfolio.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOptionsPortfolio.Location = New System.Drawing.Point(534, 126)
        Me.chkOptionsPortfolio.Name = "chkOptionsPortfolio"
        Me.chkOptionsPortfolio.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkOptionsPortfolio.Size = New System.Drawing.Size(186, 17)
        Me.chkOptionsPortfolio.TabIndex = 18
        Me.chkOptionsPortfolio.Text = "This portfolio stores options trades"
        Me.chkOptionsPortfolio.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(8, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(209, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Portfolio Management Tracker Data"
        '
        'txtTotalInvestment
        '
        Me.txtTotalInvestment.Location = New System.Drawing.Point(101, 6)
        Me.txtTotalInvestment.MaxLength = 12
        Me.txtTotalInvestment.Name = "txtTotalInvestment"
        Me.txtTotalInvestment.Size = New System.Drawing.Size(90, 20)
        Me.txtTotalInvestment.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Total Investment"
        '
        'txtTimeFrame
        '
        Me.txtTimeFrame.Location = New System.Drawing.Point(101, 32)
        Me.txtTimeFrame.MaxLength = 12
        Me.txtTimeFrame.Name = "txtTimeFrame"
        Me.txtTimeFrame.Size = New System.Drawing.Size(90, 20)
        Me.txtTimeFrame.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Timeframe"
        '
        'txtTotalStocks
        '
        Me.txtTotalStocks.Location = New System.Drawing.Point(101, 58)
        Me.txtTotalStocks.MaxLength = 12
        Me.txtTotalStocks.Name = "txtTotalStocks"
        Me.txtTotalStocks.Size = New System.Drawing.Size(90, 20)
        Me.txtTotalStocks.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Stocks to be held"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 89)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(411, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Partial profit booking level (in percentage terms; e.g. 5%, 10%, 25% without the " &
    "% sign)"
        '
        'txtProfitBooking1
        '
        Me.txtProfitBooking1.Location = New System.Drawing.Point(101, 114)
        Me.txtProfitBooking1.MaxLength = 12
        Me.txtProfitBooking1.Name = "txtProfitBooking1"
        Me.txtProfitBooking1.Size = New System.Drawing.Size(90, 20)
        Me.txtProfitBooking1.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 117)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Level 1"
        '
        'txtProfitBooking2
        '
        Me.txtProfitBooking2.Location = New System.Drawing.Point(383, 114)
        Me.txtProfitBooking2.MaxLength = 12
        Me.txtProfitBooking2.Name = "txtProfitBooking2"
        Me.txtProfitBooking2.Size = New System.Drawing.Size(90, 20)
        Me.txtProfitBooking2.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(285, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Level 2"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(10, 317)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Transaction Charges"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(7, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(715, 102)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(197, 35)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "(days)"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.txtTotalInvestment)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtTimeFrame)
        Me.Panel1.Controls.Add(Me.txtProfitBooking2)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtTotalStocks)
        Me.Panel1.Controls.Add(Me.txtProfitBooking1)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Location = New System.Drawing.Point(5, 171)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(551, 140)
        Me.Panel1.TabIndex = 4
        '
        'frmPortfolioMasterData
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(730, 520)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkOptionsPortfolio)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkFuturesPortfolio)
        Me.Controls.Add(Me.txtTransCharges)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtStampCharges)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtServiceTax)
        Me.Controls.Add(Me.lblServiceTax)
        Me.Controls.Add(Me.txtPortfolioName)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtSTT)
        Me.Controls.Add(Me.lblSTT)
        Me.Controls.Add(Me.txtBrokerage)
        Me.Controls.Add(Me.lblBrokerage)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPortfolioMasterData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Portfolio Management Profile"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBrokerage As System.Windows.Forms.Label
    Friend WithEvents txtBrokerage As System.Windows.Forms.TextBox
    Friend WithEvents lblSTT As System.Windows.Forms.Label
    Friend WithEvents txtSTT As System.Windows.Forms.TextBox
    Friend WithEvents txtPortfolioName As System.Windows.Forms.TextBox
    Friend WithEvents txtStampCharges As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents lblServiceTax As System.Windows.Forms.Label
    Friend WithEvents txtTransCharges As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkFuturesPortfolio As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkOptionsPortfolio As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTotalInvestment As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTimeFrame As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTotalStocks As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtProfitBooking1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtProfitBooking2 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Panel
End Class
