<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateIntraStockPicksDetail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDate = New System.Windows.Forms.Label
        Me.txtRecoDate = New BELRATO.DateControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtStock = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPriceRange = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtStopLoss = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtBook50 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtBook25 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtSq100 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.txtTime = New BELRATO.TimeControl
        Me.rbBuy = New System.Windows.Forms.RadioButton
        Me.rbSell = New System.Windows.Forms.RadioButton
        Me.cboRemTemplate = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.chkSendSMS = New System.Windows.Forms.CheckBox
        Me.chkDate = New System.Windows.Forms.CheckBox
        Me.chkTime = New System.Windows.Forms.CheckBox
        Me.chkStock = New System.Windows.Forms.CheckBox
        Me.chkView = New System.Windows.Forms.CheckBox
        Me.chkPriceRange = New System.Windows.Forms.CheckBox
        Me.chkStopLoss = New System.Windows.Forms.CheckBox
        Me.chkRemarks = New System.Windows.Forms.CheckBox
        Me.chkBook50 = New System.Windows.Forms.CheckBox
        Me.chkBook25 = New System.Windows.Forms.CheckBox
        Me.chkBook100 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(36, 12)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(60, 13)
        Me.lblDate.TabIndex = 0
        Me.lblDate.Text = "Reco. date"
        '
        'txtRecoDate
        '
        Me.txtRecoDate.Location = New System.Drawing.Point(134, 12)
        Me.txtRecoDate.Name = "txtRecoDate"
        Me.txtRecoDate.seperater = "."
        Me.txtRecoDate.Size = New System.Drawing.Size(89, 20)
        Me.txtRecoDate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Time"
        '
        'txtStock
        '
        Me.txtStock.Location = New System.Drawing.Point(134, 64)
        Me.txtStock.MaxLength = 50
        Me.txtStock.Name = "txtStock"
        Me.txtStock.Size = New System.Drawing.Size(276, 20)
        Me.txtStock.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Stock"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(36, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "View"
        '
        'txtPriceRange
        '
        Me.txtPriceRange.Location = New System.Drawing.Point(134, 116)
        Me.txtPriceRange.MaxLength = 50
        Me.txtPriceRange.Name = "txtPriceRange"
        Me.txtPriceRange.Size = New System.Drawing.Size(174, 20)
        Me.txtPriceRange.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(36, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Price range"
        '
        'txtStopLoss
        '
        Me.txtStopLoss.Location = New System.Drawing.Point(134, 142)
        Me.txtStopLoss.MaxLength = 50
        Me.txtStopLoss.Name = "txtStopLoss"
        Me.txtStopLoss.Size = New System.Drawing.Size(89, 20)
        Me.txtStopLoss.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(36, 145)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Stop loss"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(134, 195)
        Me.txtRemarks.MaxLength = 50
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(276, 20)
        Me.txtRemarks.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 198)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Remarks"
        '
        'txtBook50
        '
        Me.txtBook50.Location = New System.Drawing.Point(134, 221)
        Me.txtBook50.MaxLength = 50
        Me.txtBook50.Name = "txtBook50"
        Me.txtBook50.Size = New System.Drawing.Size(89, 20)
        Me.txtBook50.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(36, 224)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Book 50%"
        '
        'txtBook25
        '
        Me.txtBook25.Location = New System.Drawing.Point(134, 247)
        Me.txtBook25.MaxLength = 50
        Me.txtBook25.Name = "txtBook25"
        Me.txtBook25.Size = New System.Drawing.Size(89, 20)
        Me.txtBook25.TabIndex = 20
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(36, 250)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Book 25%"
        '
        'txtSq100
        '
        Me.txtSq100.Location = New System.Drawing.Point(134, 273)
        Me.txtSq100.MaxLength = 50
        Me.txtSq100.Name = "txtSq100"
        Me.txtSq100.Size = New System.Drawing.Size(89, 20)
        Me.txtSq100.TabIndex = 22
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(36, 276)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Sq. off 100%"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(335, 294)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 24
        Me.cmdClose.Text = "Cancel"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(225, 294)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(104, 23)
        Me.cmdSave.TabIndex = 23
        Me.cmdSave.Text = "Send to clients"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'txtTime
        '
        Me.txtTime.Location = New System.Drawing.Point(134, 38)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.Size = New System.Drawing.Size(39, 20)
        Me.txtTime.TabIndex = 3
        '
        'rbBuy
        '
        Me.rbBuy.AutoSize = True
        Me.rbBuy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rbBuy.Location = New System.Drawing.Point(134, 91)
        Me.rbBuy.Name = "rbBuy"
        Me.rbBuy.Size = New System.Drawing.Size(47, 17)
        Me.rbBuy.TabIndex = 7
        Me.rbBuy.TabStop = True
        Me.rbBuy.Text = "BUY"
        Me.rbBuy.UseVisualStyleBackColor = True
        '
        'rbSell
        '
        Me.rbSell.AutoSize = True
        Me.rbSell.ForeColor = System.Drawing.Color.Red
        Me.rbSell.Location = New System.Drawing.Point(187, 91)
        Me.rbSell.Name = "rbSell"
        Me.rbSell.Size = New System.Drawing.Size(51, 17)
        Me.rbSell.TabIndex = 8
        Me.rbSell.TabStop = True
        Me.rbSell.Text = "SELL"
        Me.rbSell.UseVisualStyleBackColor = True
        '
        'cboRemTemplate
        '
        Me.cboRemTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRemTemplate.FormattingEnabled = True
        Me.cboRemTemplate.Location = New System.Drawing.Point(134, 168)
        Me.cboRemTemplate.Name = "cboRemTemplate"
        Me.cboRemTemplate.Size = New System.Drawing.Size(276, 21)
        Me.cboRemTemplate.TabIndex = 14
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(36, 171)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(75, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Rem. template"
        '
        'chkSendSMS
        '
        Me.chkSendSMS.AutoSize = True
        Me.chkSendSMS.Location = New System.Drawing.Point(39, 298)
        Me.chkSendSMS.Name = "chkSendSMS"
        Me.chkSendSMS.Size = New System.Drawing.Size(77, 17)
        Me.chkSendSMS.TabIndex = 25
        Me.chkSendSMS.Text = "Send SMS"
        Me.chkSendSMS.UseVisualStyleBackColor = True
        '
        'chkDate
        '
        Me.chkDate.AutoSize = True
        Me.chkDate.Location = New System.Drawing.Point(8, 12)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Size = New System.Drawing.Size(15, 14)
        Me.chkDate.TabIndex = 26
        Me.chkDate.UseVisualStyleBackColor = True
        '
        'chkTime
        '
        Me.chkTime.AutoSize = True
        Me.chkTime.Location = New System.Drawing.Point(8, 38)
        Me.chkTime.Name = "chkTime"
        Me.chkTime.Size = New System.Drawing.Size(15, 14)
        Me.chkTime.TabIndex = 27
        Me.chkTime.UseVisualStyleBackColor = True
        '
        'chkStock
        '
        Me.chkStock.AutoSize = True
        Me.chkStock.Location = New System.Drawing.Point(8, 67)
        Me.chkStock.Name = "chkStock"
        Me.chkStock.Size = New System.Drawing.Size(15, 14)
        Me.chkStock.TabIndex = 28
        Me.chkStock.UseVisualStyleBackColor = True
        '
        'chkView
        '
        Me.chkView.AutoSize = True
        Me.chkView.Location = New System.Drawing.Point(8, 91)
        Me.chkView.Name = "chkView"
        Me.chkView.Size = New System.Drawing.Size(15, 14)
        Me.chkView.TabIndex = 29
        Me.chkView.UseVisualStyleBackColor = True
        '
        'chkPriceRange
        '
        Me.chkPriceRange.AutoSize = True
        Me.chkPriceRange.Location = New System.Drawing.Point(8, 116)
        Me.chkPriceRange.Name = "chkPriceRange"
        Me.chkPriceRange.Size = New System.Drawing.Size(15, 14)
        Me.chkPriceRange.TabIndex = 30
        Me.chkPriceRange.UseVisualStyleBackColor = True
        '
        'chkStopLoss
        '
        Me.chkStopLoss.AutoSize = True
        Me.chkStopLoss.Location = New System.Drawing.Point(8, 142)
        Me.chkStopLoss.Name = "chkStopLoss"
        Me.chkStopLoss.Size = New System.Drawing.Size(15, 14)
        Me.chkStopLoss.TabIndex = 31
        Me.chkStopLoss.UseVisualStyleBackColor = True
        '
        'chkRemarks
        '
        Me.chkRemarks.AutoSize = True
        Me.chkRemarks.Location = New System.Drawing.Point(8, 198)
        Me.chkRemarks.Name = "chkRemarks"
        Me.chkRemarks.Size = New System.Drawing.Size(15, 14)
        Me.chkRemarks.TabIndex = 32
        Me.chkRemarks.UseVisualStyleBackColor = True
        '
        'chkBook50
        '
        Me.chkBook50.AutoSize = True
        Me.chkBook50.Location = New System.Drawing.Point(8, 223)
        Me.chkBook50.Name = "chkBook50"
        Me.chkBook50.Size = New System.Drawing.Size(15, 14)
        Me.chkBook50.TabIndex = 33
        Me.chkBook50.UseVisualStyleBackColor = True
        '
        'chkBook25
        '
        Me.chkBook25.AutoSize = True
        Me.chkBook25.Location = New System.Drawing.Point(8, 247)
        Me.chkBook25.Name = "chkBook25"
        Me.chkBook25.Size = New System.Drawing.Size(15, 14)
        Me.chkBook25.TabIndex = 34
        Me.chkBook25.UseVisualStyleBackColor = True
        '
        'chkBook100
        '
        Me.chkBook100.AutoSize = True
        Me.chkBook100.Location = New System.Drawing.Point(8, 275)
        Me.chkBook100.Name = "chkBook100"
        Me.chkBook100.Size = New System.Drawing.Size(15, 14)
        Me.chkBook100.TabIndex = 35
        Me.chkBook100.UseVisualStyleBackColor = True
        '
        'frmUpdateIntraStockPicksDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 322)
        Me.Controls.Add(Me.chkBook100)
        Me.Controls.Add(Me.chkBook25)
        Me.Controls.Add(Me.chkBook50)
        Me.Controls.Add(Me.chkRemarks)
        Me.Controls.Add(Me.chkStopLoss)
        Me.Controls.Add(Me.chkPriceRange)
        Me.Controls.Add(Me.chkView)
        Me.Controls.Add(Me.chkStock)
        Me.Controls.Add(Me.chkTime)
        Me.Controls.Add(Me.chkDate)
        Me.Controls.Add(Me.chkSendSMS)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboRemTemplate)
        Me.Controls.Add(Me.rbSell)
        Me.Controls.Add(Me.rbBuy)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtSq100)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtBook25)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtBook50)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtStopLoss)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPriceRange)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtStock)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.txtRecoDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdateIntraStockPicksDetail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Intraday Stock Picks"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents txtRecoDate As BELRATO.DateControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStock As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPriceRange As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtStopLoss As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBook50 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBook25 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSq100 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtTime As BELRATO.TimeControl
    Friend WithEvents rbBuy As System.Windows.Forms.RadioButton
    Friend WithEvents rbSell As System.Windows.Forms.RadioButton
    Friend WithEvents cboRemTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkSendSMS As System.Windows.Forms.CheckBox
    Friend WithEvents chkDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkStock As System.Windows.Forms.CheckBox
    Friend WithEvents chkView As System.Windows.Forms.CheckBox
    Friend WithEvents chkPriceRange As System.Windows.Forms.CheckBox
    Friend WithEvents chkStopLoss As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemarks As System.Windows.Forms.CheckBox
    Friend WithEvents chkBook50 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBook25 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBook100 As System.Windows.Forms.CheckBox
End Class
