<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefineTSDetail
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
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.txtSystemName = New System.Windows.Forms.TextBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.grpBuy = New System.Windows.Forms.GroupBox()
        Me.cboBuyColor = New System.Windows.Forms.ComboBox()
        Me.lblBuyColor = New System.Windows.Forms.Label()
        Me.grpBuy2MA = New System.Windows.Forms.GroupBox()
        Me.txtBuy2Period = New System.Windows.Forms.TextBox()
        Me.lblBuy2Period = New System.Windows.Forms.Label()
        Me.grpBuy1MA = New System.Windows.Forms.GroupBox()
        Me.txtBuy1Period = New System.Windows.Forms.TextBox()
        Me.lblBuy1Period = New System.Windows.Forms.Label()
        Me.cboBuy2Indicator = New System.Windows.Forms.ComboBox()
        Me.lblBuy2Indicator = New System.Windows.Forms.Label()
        Me.cboBuyAction = New System.Windows.Forms.ComboBox()
        Me.lblBuyAction = New System.Windows.Forms.Label()
        Me.cboBuy1Indicator = New System.Windows.Forms.ComboBox()
        Me.lblBuy1Indicator = New System.Windows.Forms.Label()
        Me.grpSell = New System.Windows.Forms.GroupBox()
        Me.cboSellColor = New System.Windows.Forms.ComboBox()
        Me.lblSellColor = New System.Windows.Forms.Label()
        Me.grpSell2MA = New System.Windows.Forms.GroupBox()
        Me.txtSell2Period = New System.Windows.Forms.TextBox()
        Me.lblSell2Period = New System.Windows.Forms.Label()
        Me.grpSell1MA = New System.Windows.Forms.GroupBox()
        Me.txtSell1Period = New System.Windows.Forms.TextBox()
        Me.lblSell1Period = New System.Windows.Forms.Label()
        Me.cboSell2Indicator = New System.Windows.Forms.ComboBox()
        Me.lblSell2Indicator = New System.Windows.Forms.Label()
        Me.cboSellAction = New System.Windows.Forms.ComboBox()
        Me.lblSellAction = New System.Windows.Forms.Label()
        Me.cboSell1Indicator = New System.Windows.Forms.ComboBox()
        Me.lblSell1Indicator = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.chkShowArrows = New System.Windows.Forms.CheckBox()
        Me.lblBuyText = New System.Windows.Forms.Label()
        Me.lblSellText = New System.Windows.Forms.Label()
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.chkProtected = New System.Windows.Forms.CheckBox()
        Me.txtBuy1M1 = New System.Windows.Forms.TextBox()
        Me.lblBuy1M1 = New System.Windows.Forms.Label()
        Me.txtBuy1M2 = New System.Windows.Forms.TextBox()
        Me.lblBuy1M2 = New System.Windows.Forms.Label()
        Me.txtBuy2M2 = New System.Windows.Forms.TextBox()
        Me.lblBuy2M2 = New System.Windows.Forms.Label()
        Me.txtBuy2M1 = New System.Windows.Forms.TextBox()
        Me.lblBuy2M1 = New System.Windows.Forms.Label()
        Me.txtSell1M1 = New System.Windows.Forms.TextBox()
        Me.lblSell1M1 = New System.Windows.Forms.Label()
        Me.txtSell1M2 = New System.Windows.Forms.TextBox()
        Me.lblSell1M2 = New System.Windows.Forms.Label()
        Me.txtSell2M2 = New System.Windows.Forms.TextBox()
        Me.lblSell2M2 = New System.Windows.Forms.Label()
        Me.txtSell2M1 = New System.Windows.Forms.TextBox()
        Me.lblSell2M1 = New System.Windows.Forms.Label()
        Me.grpBuy.SuspendLayout()
        Me.grpBuy2MA.SuspendLayout()
        Me.grpBuy1MA.SuspendLayout()
        Me.grpSell.SuspendLayout()
        Me.grpSell2MA.SuspendLayout()
        Me.grpSell1MA.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 9)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(72, 13)
        Me.lblName.TabIndex = 10
        Me.lblName.Text = "System Name"
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Location = New System.Drawing.Point(12, 32)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(60, 13)
        Me.lblDesc.TabIndex = 40
        Me.lblDesc.Text = "Description"
        '
        'txtSystemName
        '
        Me.txtSystemName.Location = New System.Drawing.Point(105, 6)
        Me.txtSystemName.MaxLength = 50
        Me.txtSystemName.Name = "txtSystemName"
        Me.txtSystemName.Size = New System.Drawing.Size(275, 20)
        Me.txtSystemName.TabIndex = 20
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(105, 32)
        Me.txtDescription.MaxLength = 255
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(565, 20)
        Me.txtDescription.TabIndex = 50
        '
        'grpBuy
        '
        Me.grpBuy.Controls.Add(Me.cboBuyColor)
        Me.grpBuy.Controls.Add(Me.lblBuyColor)
        Me.grpBuy.Controls.Add(Me.grpBuy2MA)
        Me.grpBuy.Controls.Add(Me.grpBuy1MA)
        Me.grpBuy.Controls.Add(Me.cboBuy2Indicator)
        Me.grpBuy.Controls.Add(Me.lblBuy2Indicator)
        Me.grpBuy.Controls.Add(Me.cboBuyAction)
        Me.grpBuy.Controls.Add(Me.lblBuyAction)
        Me.grpBuy.Controls.Add(Me.cboBuy1Indicator)
        Me.grpBuy.Controls.Add(Me.lblBuy1Indicator)
        Me.grpBuy.ForeColor = System.Drawing.Color.Green
        Me.grpBuy.Location = New System.Drawing.Point(12, 58)
        Me.grpBuy.Name = "grpBuy"
        Me.grpBuy.Size = New System.Drawing.Size(658, 126)
        Me.grpBuy.TabIndex = 60
        Me.grpBuy.TabStop = False
        Me.grpBuy.Text = "Buy"
        '
        'cboBuyColor
        '
        Me.cboBuyColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuyColor.FormattingEnabled = True
        Me.cboBuyColor.Location = New System.Drawing.Point(305, 58)
        Me.cboBuyColor.Name = "cboBuyColor"
        Me.cboBuyColor.Size = New System.Drawing.Size(100, 21)
        Me.cboBuyColor.TabIndex = 122
        '
        'lblBuyColor
        '
        Me.lblBuyColor.AutoSize = True
        Me.lblBuyColor.Location = New System.Drawing.Point(263, 61)
        Me.lblBuyColor.Name = "lblBuyColor"
        Me.lblBuyColor.Size = New System.Drawing.Size(31, 13)
        Me.lblBuyColor.TabIndex = 121
        Me.lblBuyColor.Text = "Color"
        '
        'grpBuy2MA
        '
        Me.grpBuy2MA.Controls.Add(Me.txtBuy2M2)
        Me.grpBuy2MA.Controls.Add(Me.lblBuy2M2)
        Me.grpBuy2MA.Controls.Add(Me.txtBuy2M1)
        Me.grpBuy2MA.Controls.Add(Me.lblBuy2M1)
        Me.grpBuy2MA.Controls.Add(Me.txtBuy2Period)
        Me.grpBuy2MA.Controls.Add(Me.lblBuy2Period)
        Me.grpBuy2MA.Location = New System.Drawing.Point(420, 50)
        Me.grpBuy2MA.Name = "grpBuy2MA"
        Me.grpBuy2MA.Size = New System.Drawing.Size(212, 66)
        Me.grpBuy2MA.TabIndex = 9
        Me.grpBuy2MA.TabStop = False
        Me.grpBuy2MA.Visible = False
        '
        'txtBuy2Period
        '
        Me.txtBuy2Period.Location = New System.Drawing.Point(61, 13)
        Me.txtBuy2Period.MaxLength = 4
        Me.txtBuy2Period.Name = "txtBuy2Period"
        Me.txtBuy2Period.Size = New System.Drawing.Size(42, 20)
        Me.txtBuy2Period.TabIndex = 160
        '
        'lblBuy2Period
        '
        Me.lblBuy2Period.AutoSize = True
        Me.lblBuy2Period.Location = New System.Drawing.Point(9, 16)
        Me.lblBuy2Period.Name = "lblBuy2Period"
        Me.lblBuy2Period.Size = New System.Drawing.Size(37, 13)
        Me.lblBuy2Period.TabIndex = 150
        Me.lblBuy2Period.Text = "Period"
        '
        'grpBuy1MA
        '
        Me.grpBuy1MA.Controls.Add(Me.txtBuy1M2)
        Me.grpBuy1MA.Controls.Add(Me.lblBuy1M2)
        Me.grpBuy1MA.Controls.Add(Me.txtBuy1M1)
        Me.grpBuy1MA.Controls.Add(Me.lblBuy1M1)
        Me.grpBuy1MA.Controls.Add(Me.txtBuy1Period)
        Me.grpBuy1MA.Controls.Add(Me.lblBuy1Period)
        Me.grpBuy1MA.Location = New System.Drawing.Point(15, 50)
        Me.grpBuy1MA.Name = "grpBuy1MA"
        Me.grpBuy1MA.Size = New System.Drawing.Size(212, 66)
        Me.grpBuy1MA.TabIndex = 8
        Me.grpBuy1MA.TabStop = False
        Me.grpBuy1MA.Visible = False
        '
        'txtBuy1Period
        '
        Me.txtBuy1Period.Location = New System.Drawing.Point(61, 13)
        Me.txtBuy1Period.MaxLength = 4
        Me.txtBuy1Period.Name = "txtBuy1Period"
        Me.txtBuy1Period.Size = New System.Drawing.Size(42, 20)
        Me.txtBuy1Period.TabIndex = 140
        '
        'lblBuy1Period
        '
        Me.lblBuy1Period.AutoSize = True
        Me.lblBuy1Period.Location = New System.Drawing.Point(9, 16)
        Me.lblBuy1Period.Name = "lblBuy1Period"
        Me.lblBuy1Period.Size = New System.Drawing.Size(37, 13)
        Me.lblBuy1Period.TabIndex = 130
        Me.lblBuy1Period.Text = "Period"
        '
        'cboBuy2Indicator
        '
        Me.cboBuy2Indicator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuy2Indicator.FormattingEnabled = True
        Me.cboBuy2Indicator.Location = New System.Drawing.Point(471, 23)
        Me.cboBuy2Indicator.Name = "cboBuy2Indicator"
        Me.cboBuy2Indicator.Size = New System.Drawing.Size(180, 21)
        Me.cboBuy2Indicator.TabIndex = 120
        '
        'lblBuy2Indicator
        '
        Me.lblBuy2Indicator.AutoSize = True
        Me.lblBuy2Indicator.Location = New System.Drawing.Point(417, 26)
        Me.lblBuy2Indicator.Name = "lblBuy2Indicator"
        Me.lblBuy2Indicator.Size = New System.Drawing.Size(48, 13)
        Me.lblBuy2Indicator.TabIndex = 110
        Me.lblBuy2Indicator.Text = "Indicator"
        '
        'cboBuyAction
        '
        Me.cboBuyAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuyAction.FormattingEnabled = True
        Me.cboBuyAction.Location = New System.Drawing.Point(305, 23)
        Me.cboBuyAction.Name = "cboBuyAction"
        Me.cboBuyAction.Size = New System.Drawing.Size(100, 21)
        Me.cboBuyAction.TabIndex = 100
        '
        'lblBuyAction
        '
        Me.lblBuyAction.AutoSize = True
        Me.lblBuyAction.Location = New System.Drawing.Point(263, 26)
        Me.lblBuyAction.Name = "lblBuyAction"
        Me.lblBuyAction.Size = New System.Drawing.Size(37, 13)
        Me.lblBuyAction.TabIndex = 90
        Me.lblBuyAction.Text = "Action"
        '
        'cboBuy1Indicator
        '
        Me.cboBuy1Indicator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuy1Indicator.FormattingEnabled = True
        Me.cboBuy1Indicator.Location = New System.Drawing.Point(76, 23)
        Me.cboBuy1Indicator.Name = "cboBuy1Indicator"
        Me.cboBuy1Indicator.Size = New System.Drawing.Size(181, 21)
        Me.cboBuy1Indicator.TabIndex = 80
        '
        'lblBuy1Indicator
        '
        Me.lblBuy1Indicator.AutoSize = True
        Me.lblBuy1Indicator.Location = New System.Drawing.Point(12, 26)
        Me.lblBuy1Indicator.Name = "lblBuy1Indicator"
        Me.lblBuy1Indicator.Size = New System.Drawing.Size(48, 13)
        Me.lblBuy1Indicator.TabIndex = 70
        Me.lblBuy1Indicator.Text = "Indicator"
        '
        'grpSell
        '
        Me.grpSell.Controls.Add(Me.cboSellColor)
        Me.grpSell.Controls.Add(Me.lblSellColor)
        Me.grpSell.Controls.Add(Me.grpSell2MA)
        Me.grpSell.Controls.Add(Me.grpSell1MA)
        Me.grpSell.Controls.Add(Me.cboSell2Indicator)
        Me.grpSell.Controls.Add(Me.lblSell2Indicator)
        Me.grpSell.Controls.Add(Me.cboSellAction)
        Me.grpSell.Controls.Add(Me.lblSellAction)
        Me.grpSell.Controls.Add(Me.cboSell1Indicator)
        Me.grpSell.Controls.Add(Me.lblSell1Indicator)
        Me.grpSell.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grpSell.Location = New System.Drawing.Point(12, 235)
        Me.grpSell.Name = "grpSell"
        Me.grpSell.Size = New System.Drawing.Size(658, 130)
        Me.grpSell.TabIndex = 180
        Me.grpSell.TabStop = False
        Me.grpSell.Text = "Sell"
        '
        'cboSellColor
        '
        Me.cboSellColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSellColor.FormattingEnabled = True
        Me.cboSellColor.Location = New System.Drawing.Point(305, 62)
        Me.cboSellColor.Name = "cboSellColor"
        Me.cboSellColor.Size = New System.Drawing.Size(100, 21)
        Me.cboSellColor.TabIndex = 242
        '
        'lblSellColor
        '
        Me.lblSellColor.AutoSize = True
        Me.lblSellColor.Location = New System.Drawing.Point(263, 65)
        Me.lblSellColor.Name = "lblSellColor"
        Me.lblSellColor.Size = New System.Drawing.Size(31, 13)
        Me.lblSellColor.TabIndex = 241
        Me.lblSellColor.Text = "Color"
        '
        'grpSell2MA
        '
        Me.grpSell2MA.Controls.Add(Me.txtSell2M2)
        Me.grpSell2MA.Controls.Add(Me.lblSell2M2)
        Me.grpSell2MA.Controls.Add(Me.txtSell2M1)
        Me.grpSell2MA.Controls.Add(Me.lblSell2M1)
        Me.grpSell2MA.Controls.Add(Me.txtSell2Period)
        Me.grpSell2MA.Controls.Add(Me.lblSell2Period)
        Me.grpSell2MA.Location = New System.Drawing.Point(420, 50)
        Me.grpSell2MA.Name = "grpSell2MA"
        Me.grpSell2MA.Size = New System.Drawing.Size(212, 70)
        Me.grpSell2MA.TabIndex = 9
        Me.grpSell2MA.TabStop = False
        Me.grpSell2MA.Visible = False
        '
        'txtSell2Period
        '
        Me.txtSell2Period.Location = New System.Drawing.Point(61, 13)
        Me.txtSell2Period.MaxLength = 4
        Me.txtSell2Period.Name = "txtSell2Period"
        Me.txtSell2Period.Size = New System.Drawing.Size(42, 20)
        Me.txtSell2Period.TabIndex = 280
        '
        'lblSell2Period
        '
        Me.lblSell2Period.AutoSize = True
        Me.lblSell2Period.Location = New System.Drawing.Point(9, 16)
        Me.lblSell2Period.Name = "lblSell2Period"
        Me.lblSell2Period.Size = New System.Drawing.Size(37, 13)
        Me.lblSell2Period.TabIndex = 270
        Me.lblSell2Period.Text = "Period"
        '
        'grpSell1MA
        '
        Me.grpSell1MA.Controls.Add(Me.txtSell1M2)
        Me.grpSell1MA.Controls.Add(Me.lblSell1M2)
        Me.grpSell1MA.Controls.Add(Me.txtSell1M1)
        Me.grpSell1MA.Controls.Add(Me.lblSell1M1)
        Me.grpSell1MA.Controls.Add(Me.txtSell1Period)
        Me.grpSell1MA.Controls.Add(Me.lblSell1Period)
        Me.grpSell1MA.Location = New System.Drawing.Point(15, 50)
        Me.grpSell1MA.Name = "grpSell1MA"
        Me.grpSell1MA.Size = New System.Drawing.Size(212, 70)
        Me.grpSell1MA.TabIndex = 8
        Me.grpSell1MA.TabStop = False
        Me.grpSell1MA.Visible = False
        '
        'txtSell1Period
        '
        Me.txtSell1Period.Location = New System.Drawing.Point(61, 13)
        Me.txtSell1Period.MaxLength = 4
        Me.txtSell1Period.Name = "txtSell1Period"
        Me.txtSell1Period.Size = New System.Drawing.Size(42, 20)
        Me.txtSell1Period.TabIndex = 260
        '
        'lblSell1Period
        '
        Me.lblSell1Period.AutoSize = True
        Me.lblSell1Period.Location = New System.Drawing.Point(9, 16)
        Me.lblSell1Period.Name = "lblSell1Period"
        Me.lblSell1Period.Size = New System.Drawing.Size(37, 13)
        Me.lblSell1Period.TabIndex = 250
        Me.lblSell1Period.Text = "Period"
        '
        'cboSell2Indicator
        '
        Me.cboSell2Indicator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSell2Indicator.FormattingEnabled = True
        Me.cboSell2Indicator.Location = New System.Drawing.Point(471, 23)
        Me.cboSell2Indicator.Name = "cboSell2Indicator"
        Me.cboSell2Indicator.Size = New System.Drawing.Size(180, 21)
        Me.cboSell2Indicator.TabIndex = 240
        '
        'lblSell2Indicator
        '
        Me.lblSell2Indicator.AutoSize = True
        Me.lblSell2Indicator.Location = New System.Drawing.Point(417, 26)
        Me.lblSell2Indicator.Name = "lblSell2Indicator"
        Me.lblSell2Indicator.Size = New System.Drawing.Size(48, 13)
        Me.lblSell2Indicator.TabIndex = 230
        Me.lblSell2Indicator.Text = "Indicator"
        '
        'cboSellAction
        '
        Me.cboSellAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSellAction.FormattingEnabled = True
        Me.cboSellAction.Location = New System.Drawing.Point(305, 23)
        Me.cboSellAction.Name = "cboSellAction"
        Me.cboSellAction.Size = New System.Drawing.Size(100, 21)
        Me.cboSellAction.TabIndex = 220
        '
        'lblSellAction
        '
        Me.lblSellAction.AutoSize = True
        Me.lblSellAction.Location = New System.Drawing.Point(263, 26)
        Me.lblSellAction.Name = "lblSellAction"
        Me.lblSellAction.Size = New System.Drawing.Size(37, 13)
        Me.lblSellAction.TabIndex = 210
        Me.lblSellAction.Text = "Action"
        '
        'cboSell1Indicator
        '
        Me.cboSell1Indicator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSell1Indicator.FormattingEnabled = True
        Me.cboSell1Indicator.Location = New System.Drawing.Point(76, 23)
        Me.cboSell1Indicator.Name = "cboSell1Indicator"
        Me.cboSell1Indicator.Size = New System.Drawing.Size(181, 21)
        Me.cboSell1Indicator.TabIndex = 200
        '
        'lblSell1Indicator
        '
        Me.lblSell1Indicator.AutoSize = True
        Me.lblSell1Indicator.Location = New System.Drawing.Point(12, 26)
        Me.lblSell1Indicator.Name = "lblSell1Indicator"
        Me.lblSell1Indicator.Size = New System.Drawing.Size(48, 13)
        Me.lblSell1Indicator.TabIndex = 190
        Me.lblSell1Indicator.Text = "Indicator"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(516, 409)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 290
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(596, 409)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 300
        Me.cmdCancel.Text = "Cancel"
        '
        'chkShowArrows
        '
        Me.chkShowArrows.AutoSize = True
        Me.chkShowArrows.Location = New System.Drawing.Point(396, 8)
        Me.chkShowArrows.Name = "chkShowArrows"
        Me.chkShowArrows.Size = New System.Drawing.Size(120, 17)
        Me.chkShowArrows.TabIndex = 30
        Me.chkShowArrows.Text = "Show Signal Arrows"
        Me.chkShowArrows.UseVisualStyleBackColor = True
        '
        'lblBuyText
        '
        Me.lblBuyText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBuyText.Location = New System.Drawing.Point(12, 190)
        Me.lblBuyText.Name = "lblBuyText"
        Me.lblBuyText.Size = New System.Drawing.Size(603, 38)
        Me.lblBuyText.TabIndex = 12
        '
        'lblSellText
        '
        Me.lblSellText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSellText.Location = New System.Drawing.Point(12, 368)
        Me.lblSellText.Name = "lblSellText"
        Me.lblSellText.Size = New System.Drawing.Size(658, 38)
        Me.lblSellText.TabIndex = 13
        '
        'cmdCopy
        '
        Me.cmdCopy.Location = New System.Drawing.Point(621, 190)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(49, 38)
        Me.cmdCopy.TabIndex = 170
        Me.cmdCopy.Text = "Copy Below"
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'chkProtected
        '
        Me.chkProtected.AutoSize = True
        Me.chkProtected.Location = New System.Drawing.Point(534, 8)
        Me.chkProtected.Name = "chkProtected"
        Me.chkProtected.Size = New System.Drawing.Size(72, 17)
        Me.chkProtected.TabIndex = 301
        Me.chkProtected.Text = "Protected"
        Me.chkProtected.UseVisualStyleBackColor = True
        Me.chkProtected.Visible = False
        '
        'txtBuy1M1
        '
        Me.txtBuy1M1.Location = New System.Drawing.Point(61, 39)
        Me.txtBuy1M1.MaxLength = 4
        Me.txtBuy1M1.Name = "txtBuy1M1"
        Me.txtBuy1M1.Size = New System.Drawing.Size(42, 20)
        Me.txtBuy1M1.TabIndex = 142
        '
        'lblBuy1M1
        '
        Me.lblBuy1M1.AutoSize = True
        Me.lblBuy1M1.Location = New System.Drawing.Point(9, 42)
        Me.lblBuy1M1.Name = "lblBuy1M1"
        Me.lblBuy1M1.Size = New System.Drawing.Size(22, 13)
        Me.lblBuy1M1.TabIndex = 141
        Me.lblBuy1M1.Text = "M1"
        '
        'txtBuy1M2
        '
        Me.txtBuy1M2.Location = New System.Drawing.Point(164, 39)
        Me.txtBuy1M2.MaxLength = 4
        Me.txtBuy1M2.Name = "txtBuy1M2"
        Me.txtBuy1M2.Size = New System.Drawing.Size(42, 20)
        Me.txtBuy1M2.TabIndex = 144
        '
        'lblBuy1M2
        '
        Me.lblBuy1M2.AutoSize = True
        Me.lblBuy1M2.Location = New System.Drawing.Point(112, 42)
        Me.lblBuy1M2.Name = "lblBuy1M2"
        Me.lblBuy1M2.Size = New System.Drawing.Size(22, 13)
        Me.lblBuy1M2.TabIndex = 143
        Me.lblBuy1M2.Text = "M2"
        '
        'txtBuy2M2
        '
        Me.txtBuy2M2.Location = New System.Drawing.Point(164, 40)
        Me.txtBuy2M2.MaxLength = 4
        Me.txtBuy2M2.Name = "txtBuy2M2"
        Me.txtBuy2M2.Size = New System.Drawing.Size(42, 20)
        Me.txtBuy2M2.TabIndex = 164
        '
        'lblBuy2M2
        '
        Me.lblBuy2M2.AutoSize = True
        Me.lblBuy2M2.Location = New System.Drawing.Point(112, 43)
        Me.lblBuy2M2.Name = "lblBuy2M2"
        Me.lblBuy2M2.Size = New System.Drawing.Size(22, 13)
        Me.lblBuy2M2.TabIndex = 163
        Me.lblBuy2M2.Text = "M2"
        '
        'txtBuy2M1
        '
        Me.txtBuy2M1.Location = New System.Drawing.Point(61, 40)
        Me.txtBuy2M1.MaxLength = 4
        Me.txtBuy2M1.Name = "txtBuy2M1"
        Me.txtBuy2M1.Size = New System.Drawing.Size(42, 20)
        Me.txtBuy2M1.TabIndex = 162
        '
        'lblBuy2M1
        '
        Me.lblBuy2M1.AutoSize = True
        Me.lblBuy2M1.Location = New System.Drawing.Point(9, 44)
        Me.lblBuy2M1.Name = "lblBuy2M1"
        Me.lblBuy2M1.Size = New System.Drawing.Size(22, 13)
        Me.lblBuy2M1.TabIndex = 161
        Me.lblBuy2M1.Text = "M1"
        '
        'txtSell1M1
        '
        Me.txtSell1M1.Location = New System.Drawing.Point(61, 39)
        Me.txtSell1M1.MaxLength = 4
        Me.txtSell1M1.Name = "txtSell1M1"
        Me.txtSell1M1.Size = New System.Drawing.Size(42, 20)
        Me.txtSell1M1.TabIndex = 262
        '
        'lblSell1M1
        '
        Me.lblSell1M1.AutoSize = True
        Me.lblSell1M1.Location = New System.Drawing.Point(9, 42)
        Me.lblSell1M1.Name = "lblSell1M1"
        Me.lblSell1M1.Size = New System.Drawing.Size(22, 13)
        Me.lblSell1M1.TabIndex = 261
        Me.lblSell1M1.Text = "M1"
        '
        'txtSell1M2
        '
        Me.txtSell1M2.Location = New System.Drawing.Point(164, 39)
        Me.txtSell1M2.MaxLength = 4
        Me.txtSell1M2.Name = "txtSell1M2"
        Me.txtSell1M2.Size = New System.Drawing.Size(42, 20)
        Me.txtSell1M2.TabIndex = 264
        '
        'lblSell1M2
        '
        Me.lblSell1M2.AutoSize = True
        Me.lblSell1M2.Location = New System.Drawing.Point(112, 42)
        Me.lblSell1M2.Name = "lblSell1M2"
        Me.lblSell1M2.Size = New System.Drawing.Size(22, 13)
        Me.lblSell1M2.TabIndex = 263
        Me.lblSell1M2.Text = "M2"
        '
        'txtSell2M2
        '
        Me.txtSell2M2.Location = New System.Drawing.Point(164, 39)
        Me.txtSell2M2.MaxLength = 4
        Me.txtSell2M2.Name = "txtSell2M2"
        Me.txtSell2M2.Size = New System.Drawing.Size(42, 20)
        Me.txtSell2M2.TabIndex = 284
        '
        'lblSell2M2
        '
        Me.lblSell2M2.AutoSize = True
        Me.lblSell2M2.Location = New System.Drawing.Point(112, 42)
        Me.lblSell2M2.Name = "lblSell2M2"
        Me.lblSell2M2.Size = New System.Drawing.Size(22, 13)
        Me.lblSell2M2.TabIndex = 283
        Me.lblSell2M2.Text = "M2"
        '
        'txtSell2M1
        '
        Me.txtSell2M1.Location = New System.Drawing.Point(61, 39)
        Me.txtSell2M1.MaxLength = 4
        Me.txtSell2M1.Name = "txtSell2M1"
        Me.txtSell2M1.Size = New System.Drawing.Size(42, 20)
        Me.txtSell2M1.TabIndex = 282
        '
        'lblSell2M1
        '
        Me.lblSell2M1.AutoSize = True
        Me.lblSell2M1.Location = New System.Drawing.Point(9, 42)
        Me.lblSell2M1.Name = "lblSell2M1"
        Me.lblSell2M1.Size = New System.Drawing.Size(22, 13)
        Me.lblSell2M1.TabIndex = 281
        Me.lblSell2M1.Text = "M1"
        '
        'frmDefineTSDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(674, 437)
        Me.Controls.Add(Me.chkProtected)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.lblSellText)
        Me.Controls.Add(Me.lblBuyText)
        Me.Controls.Add(Me.chkShowArrows)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpSell)
        Me.Controls.Add(Me.grpBuy)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtSystemName)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.lblName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDefineTSDetail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trading System"
        Me.grpBuy.ResumeLayout(False)
        Me.grpBuy.PerformLayout()
        Me.grpBuy2MA.ResumeLayout(False)
        Me.grpBuy2MA.PerformLayout()
        Me.grpBuy1MA.ResumeLayout(False)
        Me.grpBuy1MA.PerformLayout()
        Me.grpSell.ResumeLayout(False)
        Me.grpSell.PerformLayout()
        Me.grpSell2MA.ResumeLayout(False)
        Me.grpSell2MA.PerformLayout()
        Me.grpSell1MA.ResumeLayout(False)
        Me.grpSell1MA.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As Label
    Friend WithEvents lblDesc As Label
    Friend WithEvents txtSystemName As TextBox
    Friend WithEvents txtDescription As TextBox
    Friend WithEvents grpBuy As GroupBox
    Friend WithEvents cboBuyAction As ComboBox
    Friend WithEvents lblBuyAction As Label
    Friend WithEvents cboBuy1Indicator As ComboBox
    Friend WithEvents lblBuy1Indicator As Label
    Friend WithEvents cboBuy2Indicator As ComboBox
    Friend WithEvents lblBuy2Indicator As Label
    Friend WithEvents grpBuy2MA As GroupBox
    Friend WithEvents txtBuy2Period As TextBox
    Friend WithEvents lblBuy2Period As Label
    Friend WithEvents grpBuy1MA As GroupBox
    Friend WithEvents txtBuy1Period As TextBox
    Friend WithEvents lblBuy1Period As Label
    Friend WithEvents grpSell As GroupBox
    Friend WithEvents grpSell2MA As GroupBox
    Friend WithEvents txtSell2Period As TextBox
    Friend WithEvents lblSell2Period As Label
    Friend WithEvents grpSell1MA As GroupBox
    Friend WithEvents txtSell1Period As TextBox
    Friend WithEvents lblSell1Period As Label
    Friend WithEvents cboSell2Indicator As ComboBox
    Friend WithEvents lblSell2Indicator As Label
    Friend WithEvents cboSellAction As ComboBox
    Friend WithEvents lblSellAction As Label
    Friend WithEvents cboSell1Indicator As ComboBox
    Friend WithEvents lblSell1Indicator As Label
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents chkShowArrows As CheckBox
    Friend WithEvents lblBuyText As Label
    Friend WithEvents lblSellText As Label
    Friend WithEvents cmdCopy As Button
    Friend WithEvents cboBuyColor As ComboBox
    Friend WithEvents lblBuyColor As Label
    Friend WithEvents cboSellColor As ComboBox
    Friend WithEvents lblSellColor As Label
    Friend WithEvents chkProtected As CheckBox
    Friend WithEvents txtBuy2M2 As TextBox
    Friend WithEvents lblBuy2M2 As Label
    Friend WithEvents txtBuy2M1 As TextBox
    Friend WithEvents lblBuy2M1 As Label
    Friend WithEvents txtBuy1M2 As TextBox
    Friend WithEvents lblBuy1M2 As Label
    Friend WithEvents txtBuy1M1 As TextBox
    Friend WithEvents lblBuy1M1 As Label
    Friend WithEvents txtSell2M2 As TextBox
    Friend WithEvents lblSell2M2 As Label
    Friend WithEvents txtSell2M1 As TextBox
    Friend WithEvents lblSell2M1 As Label
    Friend WithEvents txtSell1M2 As TextBox
    Friend WithEvents lblSell1M2 As Label
    Friend WithEvents txtSell1M1 As TextBox
    Friend WithEvents lblSell1M1 As Label
End Class
