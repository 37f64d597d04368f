<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProEvents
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTime = New BELRATO.TimeControl()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.lblImageFile = New System.Windows.Forms.Label()
        Me.cmdSelectFile = New System.Windows.Forms.Button()
        Me.txtNotificationFile = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtStockPrice = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkComm = New System.Windows.Forms.CheckBox()
        Me.rbBlue = New System.Windows.Forms.RadioButton()
        Me.rbRed = New System.Windows.Forms.RadioButton()
        Me.txtStopLoss = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbSell = New System.Windows.Forms.RadioButton()
        Me.rbBuy = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboComment = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.lvExistingSignals = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cboNewStatus = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdChangeStatus = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSqOffTime = New BELRATO.TimeControl()
        Me.txtSqOffPrice = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSqOffPriceUpdate = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSqOffTimeUpdate = New BELRATO.TimeControl()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Time"
        '
        'txtTime
        '
        Me.txtTime.Location = New System.Drawing.Point(83, 28)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.Size = New System.Drawing.Size(39, 20)
        Me.txtTime.TabIndex = 6
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(592, 112)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 10
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(511, 112)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "Send"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(83, 54)
        Me.txtMessage.MaxLength = 200
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(584, 20)
        Me.txtMessage.TabIndex = 8
        '
        'lblImageFile
        '
        Me.lblImageFile.AutoSize = True
        Me.lblImageFile.Location = New System.Drawing.Point(5, 57)
        Me.lblImageFile.Name = "lblImageFile"
        Me.lblImageFile.Size = New System.Drawing.Size(50, 13)
        Me.lblImageFile.TabIndex = 7
        Me.lblImageFile.Text = "Message"
        '
        'cmdSelectFile
        '
        Me.cmdSelectFile.Location = New System.Drawing.Point(222, 3)
        Me.cmdSelectFile.Name = "cmdSelectFile"
        Me.cmdSelectFile.Size = New System.Drawing.Size(27, 23)
        Me.cmdSelectFile.TabIndex = 2
        Me.cmdSelectFile.Text = "..."
        Me.cmdSelectFile.UseVisualStyleBackColor = True
        '
        'txtNotificationFile
        '
        Me.txtNotificationFile.Location = New System.Drawing.Point(83, 5)
        Me.txtNotificationFile.Name = "txtNotificationFile"
        Me.txtNotificationFile.Size = New System.Drawing.Size(133, 20)
        Me.txtNotificationFile.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Stock"
        '
        'txtStockPrice
        '
        Me.txtStockPrice.Location = New System.Drawing.Point(318, 5)
        Me.txtStockPrice.Name = "txtStockPrice"
        Me.txtStockPrice.Size = New System.Drawing.Size(86, 20)
        Me.txtStockPrice.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(267, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Price"
        '
        'chkComm
        '
        Me.chkComm.AutoSize = True
        Me.chkComm.Enabled = False
        Me.chkComm.Location = New System.Drawing.Point(424, 7)
        Me.chkComm.Name = "chkComm"
        Me.chkComm.Size = New System.Drawing.Size(77, 17)
        Me.chkComm.TabIndex = 11
        Me.chkComm.Text = "Commodity"
        Me.chkComm.UseVisualStyleBackColor = True
        '
        'rbBlue
        '
        Me.rbBlue.AutoSize = True
        Me.rbBlue.ForeColor = System.Drawing.Color.Green
        Me.rbBlue.Location = New System.Drawing.Point(83, 86)
        Me.rbBlue.Name = "rbBlue"
        Me.rbBlue.Size = New System.Drawing.Size(54, 17)
        Me.rbBlue.TabIndex = 12
        Me.rbBlue.TabStop = True
        Me.rbBlue.Text = "Green"
        Me.rbBlue.UseVisualStyleBackColor = True
        '
        'rbRed
        '
        Me.rbRed.AutoSize = True
        Me.rbRed.ForeColor = System.Drawing.Color.Red
        Me.rbRed.Location = New System.Drawing.Point(135, 86)
        Me.rbRed.Name = "rbRed"
        Me.rbRed.Size = New System.Drawing.Size(45, 17)
        Me.rbRed.TabIndex = 13
        Me.rbRed.TabStop = True
        Me.rbRed.Text = "Red"
        Me.rbRed.UseVisualStyleBackColor = True
        '
        'txtStopLoss
        '
        Me.txtStopLoss.Location = New System.Drawing.Point(318, 29)
        Me.txtStopLoss.Name = "txtStopLoss"
        Me.txtStopLoss.Size = New System.Drawing.Size(86, 20)
        Me.txtStopLoss.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(267, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Stoploss"
        '
        'rbSell
        '
        Me.rbSell.AutoSize = True
        Me.rbSell.ForeColor = System.Drawing.Color.Red
        Me.rbSell.Location = New System.Drawing.Point(63, 6)
        Me.rbSell.Name = "rbSell"
        Me.rbSell.Size = New System.Drawing.Size(42, 17)
        Me.rbSell.TabIndex = 17
        Me.rbSell.TabStop = True
        Me.rbSell.Text = "Sell"
        Me.rbSell.UseVisualStyleBackColor = True
        '
        'rbBuy
        '
        Me.rbBuy.AutoSize = True
        Me.rbBuy.ForeColor = System.Drawing.Color.Green
        Me.rbBuy.Location = New System.Drawing.Point(11, 6)
        Me.rbBuy.Name = "rbBuy"
        Me.rbBuy.Size = New System.Drawing.Size(43, 17)
        Me.rbBuy.TabIndex = 16
        Me.rbBuy.TabStop = True
        Me.rbBuy.Text = "Buy"
        Me.rbBuy.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbSell)
        Me.Panel1.Controls.Add(Me.rbBuy)
        Me.Panel1.Location = New System.Drawing.Point(204, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(123, 31)
        Me.Panel1.TabIndex = 18
        '
        'cboComment
        '
        Me.cboComment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComment.FormattingEnabled = True
        Me.cboComment.Location = New System.Drawing.Point(396, 85)
        Me.cboComment.Name = "cboComment"
        Me.cboComment.Size = New System.Drawing.Size(271, 21)
        Me.cboComment.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(340, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Comment"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 117)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Status"
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Items.AddRange(New Object() {"Open", "Stop Loss Triggered", "Profit Booked", "Square Off (Profit)", "Square Off (Loss)"})
        Me.cboStatus.Location = New System.Drawing.Point(83, 114)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(121, 21)
        Me.cboStatus.TabIndex = 22
        '
        'lvExistingSignals
        '
        Me.lvExistingSignals.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader5})
        Me.lvExistingSignals.FullRowSelect = True
        Me.lvExistingSignals.GridLines = True
        Me.lvExistingSignals.HideSelection = False
        Me.lvExistingSignals.Location = New System.Drawing.Point(10, 154)
        Me.lvExistingSignals.MultiSelect = False
        Me.lvExistingSignals.Name = "lvExistingSignals"
        Me.lvExistingSignals.Size = New System.Drawing.Size(651, 97)
        Me.lvExistingSignals.TabIndex = 23
        Me.lvExistingSignals.UseCompatibleStateImageBehavior = False
        Me.lvExistingSignals.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ID"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Stock"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Time"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Price"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Status"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Message"
        Me.ColumnHeader5.Width = 300
        '
        'cboNewStatus
        '
        Me.cboNewStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNewStatus.FormattingEnabled = True
        Me.cboNewStatus.Items.AddRange(New Object() {"Open", "Stop Loss Triggered", "Profit Booked", "Square Off (Profit)", "Square Off (Loss)"})
        Me.cboNewStatus.Location = New System.Drawing.Point(91, 257)
        Me.cboNewStatus.Name = "cboNewStatus"
        Me.cboNewStatus.Size = New System.Drawing.Size(121, 21)
        Me.cboNewStatus.TabIndex = 25
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 260)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Status"
        '
        'cmdChangeStatus
        '
        Me.cmdChangeStatus.Location = New System.Drawing.Point(215, 255)
        Me.cmdChangeStatus.Name = "cmdChangeStatus"
        Me.cmdChangeStatus.Size = New System.Drawing.Size(154, 23)
        Me.cmdChangeStatus.TabIndex = 26
        Me.cmdChangeStatus.Text = "Change Status"
        Me.cmdChangeStatus.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(524, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Sq. Off. time"
        Me.Label8.Visible = False
        '
        'txtSqOffTime
        '
        Me.txtSqOffTime.Location = New System.Drawing.Point(628, 6)
        Me.txtSqOffTime.Name = "txtSqOffTime"
        Me.txtSqOffTime.Size = New System.Drawing.Size(39, 20)
        Me.txtSqOffTime.TabIndex = 28
        Me.txtSqOffTime.Visible = False
        '
        'txtSqOffPrice
        '
        Me.txtSqOffPrice.Location = New System.Drawing.Point(600, 28)
        Me.txtSqOffPrice.Name = "txtSqOffPrice"
        Me.txtSqOffPrice.Size = New System.Drawing.Size(61, 20)
        Me.txtSqOffPrice.TabIndex = 30
        Me.txtSqOffPrice.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(524, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "Sq. Off. price"
        Me.Label9.Visible = False
        '
        'txtSqOffPriceUpdate
        '
        Me.txtSqOffPriceUpdate.Location = New System.Drawing.Point(91, 306)
        Me.txtSqOffPriceUpdate.Name = "txtSqOffPriceUpdate"
        Me.txtSqOffPriceUpdate.Size = New System.Drawing.Size(61, 20)
        Me.txtSqOffPriceUpdate.TabIndex = 34
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 309)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Sq. Off. price"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 285)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 13)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Sq. Off. time"
        '
        'txtSqOffTimeUpdate
        '
        Me.txtSqOffTimeUpdate.Location = New System.Drawing.Point(91, 282)
        Me.txtSqOffTimeUpdate.Name = "txtSqOffTimeUpdate"
        Me.txtSqOffTimeUpdate.Size = New System.Drawing.Size(39, 20)
        Me.txtSqOffTimeUpdate.TabIndex = 32
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Sq. Off Time"
        Me.ColumnHeader7.Width = 100
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Sq. Off. Price"
        Me.ColumnHeader8.Width = 100
        '
        'ProEvents
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 335)
        Me.Controls.Add(Me.txtSqOffPriceUpdate)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtSqOffTimeUpdate)
        Me.Controls.Add(Me.txtSqOffPrice)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtSqOffTime)
        Me.Controls.Add(Me.cmdChangeStatus)
        Me.Controls.Add(Me.cboNewStatus)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lvExistingSignals)
        Me.Controls.Add(Me.cboStatus)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboComment)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtStopLoss)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.rbRed)
        Me.Controls.Add(Me.rbBlue)
        Me.Controls.Add(Me.chkComm)
        Me.Controls.Add(Me.txtStockPrice)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdSelectFile)
        Me.Controls.Add(Me.txtNotificationFile)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.lblImageFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProEvents"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pro Events"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTime As BELRATO.TimeControl
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents lblImageFile As System.Windows.Forms.Label
    Friend WithEvents cmdSelectFile As System.Windows.Forms.Button
    Friend WithEvents txtNotificationFile As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtStockPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkComm As System.Windows.Forms.CheckBox
    Friend WithEvents rbBlue As System.Windows.Forms.RadioButton
    Friend WithEvents rbRed As System.Windows.Forms.RadioButton
    Friend WithEvents txtStopLoss As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbSell As System.Windows.Forms.RadioButton
    Friend WithEvents rbBuy As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboComment As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lvExistingSignals As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboNewStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdChangeStatus As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSqOffTime As BELRATO.TimeControl
    Friend WithEvents txtSqOffPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSqOffPriceUpdate As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSqOffTimeUpdate As BELRATO.TimeControl
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
End Class
