<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPraticalSheet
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticalSheet))
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtStock = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtClose = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCS = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.txtPeriodicity = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtVolume = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMA = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtStoc = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtRSI = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtMACD = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCSinfo = New System.Windows.Forms.TextBox()
        Me.txtSupport1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbVolatile = New System.Windows.Forms.RadioButton()
        Me.rbNormal = New System.Windows.Forms.RadioButton()
        Me.txtStopLoss = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtSupport2 = New System.Windows.Forms.TextBox()
        Me.txtSupport3 = New System.Windows.Forms.TextBox()
        Me.txtResistance3 = New System.Windows.Forms.TextBox()
        Me.txtResistance2 = New System.Windows.Forms.TextBox()
        Me.txtResistance1 = New System.Windows.Forms.TextBox()
        Me.txtRisk = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtReward = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtRR = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtRRInfo = New System.Windows.Forms.TextBox()
        Me.cboCSPattern = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboPricePattern = New System.Windows.Forms.ComboBox()
        Me.txtTimeTarget = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblIndecision = New System.Windows.Forms.Label()
        Me.lblPatternHelp = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblPHelp = New System.Windows.Forms.Label()
        Me.cboVerdict = New System.Windows.Forms.ComboBox()
        Me.lblIndVolume = New System.Windows.Forms.Label()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtLine1 = New System.Windows.Forms.TextBox()
        Me.txtLine2 = New System.Windows.Forms.TextBox()
        Me.txtLine3 = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(812, 9)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 52
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(812, 38)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 53
        Me.cmdCancel.Text = "Cancel"
        '
        'txtStock
        '
        Me.txtStock.Location = New System.Drawing.Point(106, 53)
        Me.txtStock.MaxLength = 50
        Me.txtStock.Name = "txtStock"
        Me.txtStock.ReadOnly = True
        Me.txtStock.Size = New System.Drawing.Size(341, 20)
        Me.txtStock.TabIndex = 6
        Me.txtStock.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Stock"
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(106, 27)
        Me.txtDate.MaxLength = 50
        Me.txtDate.Name = "txtDate"
        Me.txtDate.ReadOnly = True
        Me.txtDate.Size = New System.Drawing.Size(112, 20)
        Me.txtDate.TabIndex = 2
        Me.txtDate.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Date"
        '
        'txtClose
        '
        Me.txtClose.Location = New System.Drawing.Point(601, 30)
        Me.txtClose.MaxLength = 50
        Me.txtClose.Name = "txtClose"
        Me.txtClose.ReadOnly = True
        Me.txtClose.Size = New System.Drawing.Size(112, 20)
        Me.txtClose.TabIndex = 4
        Me.txtClose.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(503, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Close"
        '
        'txtCS
        '
        Me.txtCS.Location = New System.Drawing.Point(106, 79)
        Me.txtCS.MaxLength = 50
        Me.txtCS.Name = "txtCS"
        Me.txtCS.ReadOnly = True
        Me.txtCS.Size = New System.Drawing.Size(112, 20)
        Me.txtCS.TabIndex = 10
        Me.txtCS.TabStop = False
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(5, 82)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(62, 13)
        Me.label5.TabIndex = 9
        Me.label5.Text = "Candlestick"
        '
        'txtPeriodicity
        '
        Me.txtPeriodicity.Location = New System.Drawing.Point(601, 56)
        Me.txtPeriodicity.MaxLength = 50
        Me.txtPeriodicity.Name = "txtPeriodicity"
        Me.txtPeriodicity.ReadOnly = True
        Me.txtPeriodicity.Size = New System.Drawing.Size(112, 20)
        Me.txtPeriodicity.TabIndex = 8
        Me.txtPeriodicity.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(503, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Periodicity"
        '
        'txtVolume
        '
        Me.txtVolume.Location = New System.Drawing.Point(335, 82)
        Me.txtVolume.MaxLength = 50
        Me.txtVolume.Name = "txtVolume"
        Me.txtVolume.ReadOnly = True
        Me.txtVolume.Size = New System.Drawing.Size(112, 20)
        Me.txtVolume.TabIndex = 12
        Me.txtVolume.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(268, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Volume"
        '
        'txtMA
        '
        Me.txtMA.Location = New System.Drawing.Point(106, 189)
        Me.txtMA.MaxLength = 50
        Me.txtMA.Name = "txtMA"
        Me.txtMA.ReadOnly = True
        Me.txtMA.Size = New System.Drawing.Size(112, 20)
        Me.txtMA.TabIndex = 20
        Me.txtMA.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Moving Average"
        '
        'txtStoc
        '
        Me.txtStoc.Location = New System.Drawing.Point(106, 215)
        Me.txtStoc.MaxLength = 50
        Me.txtStoc.Name = "txtStoc"
        Me.txtStoc.ReadOnly = True
        Me.txtStoc.Size = New System.Drawing.Size(112, 20)
        Me.txtStoc.TabIndex = 22
        Me.txtStoc.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 218)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Stochastics"
        '
        'txtRSI
        '
        Me.txtRSI.Location = New System.Drawing.Point(106, 241)
        Me.txtRSI.MaxLength = 50
        Me.txtRSI.Name = "txtRSI"
        Me.txtRSI.ReadOnly = True
        Me.txtRSI.Size = New System.Drawing.Size(112, 20)
        Me.txtRSI.TabIndex = 24
        Me.txtRSI.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 244)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "RSI"
        '
        'txtMACD
        '
        Me.txtMACD.Location = New System.Drawing.Point(106, 267)
        Me.txtMACD.MaxLength = 50
        Me.txtMACD.Name = "txtMACD"
        Me.txtMACD.ReadOnly = True
        Me.txtMACD.Size = New System.Drawing.Size(112, 20)
        Me.txtMACD.TabIndex = 26
        Me.txtMACD.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 270)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "MACD"
        '
        'txtCSinfo
        '
        Me.txtCSinfo.Location = New System.Drawing.Point(7, 109)
        Me.txtCSinfo.MaxLength = 50
        Me.txtCSinfo.Name = "txtCSinfo"
        Me.txtCSinfo.ReadOnly = True
        Me.txtCSinfo.Size = New System.Drawing.Size(440, 20)
        Me.txtCSinfo.TabIndex = 14
        Me.txtCSinfo.TabStop = False
        '
        'txtSupport1
        '
        Me.txtSupport1.Location = New System.Drawing.Point(106, 293)
        Me.txtSupport1.MaxLength = 50
        Me.txtSupport1.Name = "txtSupport1"
        Me.txtSupport1.ReadOnly = True
        Me.txtSupport1.Size = New System.Drawing.Size(112, 20)
        Me.txtSupport1.TabIndex = 28
        Me.txtSupport1.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 296)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Support"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 322)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 13)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Resistance"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 348)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 13)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Verdict"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbVolatile)
        Me.GroupBox1.Controls.Add(Me.rbNormal)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 371)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 47)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Market Condition"
        '
        'rbVolatile
        '
        Me.rbVolatile.AutoSize = True
        Me.rbVolatile.Location = New System.Drawing.Point(159, 19)
        Me.rbVolatile.Name = "rbVolatile"
        Me.rbVolatile.Size = New System.Drawing.Size(59, 17)
        Me.rbVolatile.TabIndex = 1
        Me.rbVolatile.Text = "Volatile"
        Me.rbVolatile.UseVisualStyleBackColor = True
        '
        'rbNormal
        '
        Me.rbNormal.AutoSize = True
        Me.rbNormal.Checked = True
        Me.rbNormal.Location = New System.Drawing.Point(6, 19)
        Me.rbNormal.Name = "rbNormal"
        Me.rbNormal.Size = New System.Drawing.Size(58, 17)
        Me.rbNormal.TabIndex = 0
        Me.rbNormal.TabStop = True
        Me.rbNormal.Text = "Normal"
        Me.rbNormal.UseVisualStyleBackColor = True
        '
        'txtStopLoss
        '
        Me.txtStopLoss.Location = New System.Drawing.Point(106, 424)
        Me.txtStopLoss.MaxLength = 50
        Me.txtStopLoss.Name = "txtStopLoss"
        Me.txtStopLoss.ReadOnly = True
        Me.txtStopLoss.Size = New System.Drawing.Size(112, 20)
        Me.txtStopLoss.TabIndex = 39
        Me.txtStopLoss.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 427)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "Stop Loss"
        '
        'txtSupport2
        '
        Me.txtSupport2.Location = New System.Drawing.Point(236, 293)
        Me.txtSupport2.MaxLength = 50
        Me.txtSupport2.Name = "txtSupport2"
        Me.txtSupport2.ReadOnly = True
        Me.txtSupport2.Size = New System.Drawing.Size(112, 20)
        Me.txtSupport2.TabIndex = 29
        Me.txtSupport2.TabStop = False
        '
        'txtSupport3
        '
        Me.txtSupport3.Location = New System.Drawing.Point(366, 293)
        Me.txtSupport3.MaxLength = 50
        Me.txtSupport3.Name = "txtSupport3"
        Me.txtSupport3.ReadOnly = True
        Me.txtSupport3.Size = New System.Drawing.Size(112, 20)
        Me.txtSupport3.TabIndex = 30
        Me.txtSupport3.TabStop = False
        '
        'txtResistance3
        '
        Me.txtResistance3.Location = New System.Drawing.Point(366, 322)
        Me.txtResistance3.MaxLength = 50
        Me.txtResistance3.Name = "txtResistance3"
        Me.txtResistance3.ReadOnly = True
        Me.txtResistance3.Size = New System.Drawing.Size(112, 20)
        Me.txtResistance3.TabIndex = 34
        Me.txtResistance3.TabStop = False
        '
        'txtResistance2
        '
        Me.txtResistance2.Location = New System.Drawing.Point(236, 322)
        Me.txtResistance2.MaxLength = 50
        Me.txtResistance2.Name = "txtResistance2"
        Me.txtResistance2.ReadOnly = True
        Me.txtResistance2.Size = New System.Drawing.Size(112, 20)
        Me.txtResistance2.TabIndex = 33
        Me.txtResistance2.TabStop = False
        '
        'txtResistance1
        '
        Me.txtResistance1.Location = New System.Drawing.Point(106, 322)
        Me.txtResistance1.MaxLength = 50
        Me.txtResistance1.Name = "txtResistance1"
        Me.txtResistance1.ReadOnly = True
        Me.txtResistance1.Size = New System.Drawing.Size(112, 20)
        Me.txtResistance1.TabIndex = 32
        Me.txtResistance1.TabStop = False
        '
        'txtRisk
        '
        Me.txtRisk.Location = New System.Drawing.Point(106, 450)
        Me.txtRisk.MaxLength = 50
        Me.txtRisk.Name = "txtRisk"
        Me.txtRisk.ReadOnly = True
        Me.txtRisk.Size = New System.Drawing.Size(112, 20)
        Me.txtRisk.TabIndex = 46
        Me.txtRisk.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 453)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(28, 13)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "Risk"
        '
        'txtReward
        '
        Me.txtReward.Location = New System.Drawing.Point(335, 450)
        Me.txtReward.MaxLength = 50
        Me.txtReward.Name = "txtReward"
        Me.txtReward.ReadOnly = True
        Me.txtReward.Size = New System.Drawing.Size(112, 20)
        Me.txtReward.TabIndex = 48
        Me.txtReward.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(237, 453)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(44, 13)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Reward"
        '
        'txtRR
        '
        Me.txtRR.Location = New System.Drawing.Point(601, 450)
        Me.txtRR.MaxLength = 50
        Me.txtRR.Name = "txtRR"
        Me.txtRR.ReadOnly = True
        Me.txtRR.Size = New System.Drawing.Size(112, 20)
        Me.txtRR.TabIndex = 50
        Me.txtRR.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(488, 453)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(98, 13)
        Me.Label17.TabIndex = 49
        Me.Label17.Text = "Risk/Reward Ratio"
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(335, 424)
        Me.txtTarget.MaxLength = 50
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(112, 20)
        Me.txtTarget.TabIndex = 41
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(237, 427)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 13)
        Me.Label18.TabIndex = 40
        Me.Label18.Text = "Price Target"
        '
        'txtRRInfo
        '
        Me.txtRRInfo.Enabled = False
        Me.txtRRInfo.ForeColor = System.Drawing.Color.Red
        Me.txtRRInfo.Location = New System.Drawing.Point(11, 476)
        Me.txtRRInfo.MaxLength = 50
        Me.txtRRInfo.Multiline = True
        Me.txtRRInfo.Name = "txtRRInfo"
        Me.txtRRInfo.ReadOnly = True
        Me.txtRRInfo.Size = New System.Drawing.Size(702, 128)
        Me.txtRRInfo.TabIndex = 51
        Me.txtRRInfo.TabStop = False
        Me.txtRRInfo.Text = resources.GetString("txtRRInfo.Text")
        '
        'cboCSPattern
        '
        Me.cboCSPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCSPattern.FormattingEnabled = True
        Me.cboCSPattern.Location = New System.Drawing.Point(106, 135)
        Me.cboCSPattern.Name = "cboCSPattern"
        Me.cboCSPattern.Size = New System.Drawing.Size(230, 21)
        Me.cboCSPattern.TabIndex = 16
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(5, 138)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(99, 13)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "Candlestick Pattern"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(8, 170)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(68, 13)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "Price Pattern"
        '
        'cboPricePattern
        '
        Me.cboPricePattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPricePattern.FormattingEnabled = True
        Me.cboPricePattern.Location = New System.Drawing.Point(106, 162)
        Me.cboPricePattern.Name = "cboPricePattern"
        Me.cboPricePattern.Size = New System.Drawing.Size(230, 21)
        Me.cboPricePattern.TabIndex = 18
        '
        'txtTimeTarget
        '
        Me.txtTimeTarget.Location = New System.Drawing.Point(601, 420)
        Me.txtTimeTarget.MaxLength = 50
        Me.txtTimeTarget.Name = "txtTimeTarget"
        Me.txtTimeTarget.Size = New System.Drawing.Size(112, 20)
        Me.txtTimeTarget.TabIndex = 43
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(488, 423)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(64, 13)
        Me.Label21.TabIndex = 42
        Me.Label21.Text = "Time Target"
        '
        'lblIndecision
        '
        Me.lblIndecision.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIndecision.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndecision.ForeColor = System.Drawing.Color.Red
        Me.lblIndecision.Location = New System.Drawing.Point(598, 136)
        Me.lblIndecision.Name = "lblIndecision"
        Me.lblIndecision.Size = New System.Drawing.Size(289, 199)
        Me.lblIndecision.TabIndex = 63
        Me.lblIndecision.Text = "Indecision Candle. Therefore no point in continuing the Practical. A strong cand" & _
    "le is the first input for invitation."
        Me.lblIndecision.Visible = False
        '
        'lblPatternHelp
        '
        Me.lblPatternHelp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPatternHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPatternHelp.ForeColor = System.Drawing.Color.Red
        Me.lblPatternHelp.Location = New System.Drawing.Point(598, 135)
        Me.lblPatternHelp.Name = "lblPatternHelp"
        Me.lblPatternHelp.Size = New System.Drawing.Size(289, 199)
        Me.lblPatternHelp.TabIndex = 51
        Me.lblPatternHelp.Text = "Identifying a wrong pattern or imposing a pattern on chart when it is not there c" & _
    "an change the verdict. Doing this may negatively impact the result."
        Me.lblPatternHelp.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(719, 423)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 13)
        Me.Label22.TabIndex = 44
        Me.Label22.Text = "(days/weeks/months)"
        '
        'lblPHelp
        '
        Me.lblPHelp.AutoSize = True
        Me.lblPHelp.ForeColor = System.Drawing.Color.Red
        Me.lblPHelp.Location = New System.Drawing.Point(504, 86)
        Me.lblPHelp.Name = "lblPHelp"
        Me.lblPHelp.Size = New System.Drawing.Size(0, 13)
        Me.lblPHelp.TabIndex = 13
        '
        'cboVerdict
        '
        Me.cboVerdict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVerdict.FormattingEnabled = True
        Me.cboVerdict.Items.AddRange(New Object() {"- choose -", "Indecision", "Buy", "Sell"})
        Me.cboVerdict.Location = New System.Drawing.Point(106, 348)
        Me.cboVerdict.Name = "cboVerdict"
        Me.cboVerdict.Size = New System.Drawing.Size(112, 21)
        Me.cboVerdict.TabIndex = 36
        '
        'lblIndVolume
        '
        Me.lblIndVolume.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIndVolume.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndVolume.ForeColor = System.Drawing.Color.Red
        Me.lblIndVolume.Location = New System.Drawing.Point(598, 135)
        Me.lblIndVolume.Name = "lblIndVolume"
        Me.lblIndVolume.Size = New System.Drawing.Size(289, 199)
        Me.lblIndVolume.TabIndex = 55
        Me.lblIndVolume.Text = "Indecision Volumes. Therefore No Point in Continuing the Practical. Low volumes i" & _
    "ndicate lesser participation."
        Me.lblIndVolume.Visible = False
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(812, 75)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 54
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(5, 9)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(470, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "ANALYSIS GIVES CLARITY OF THE RISK, HELPS TAKE INFORMED DECISIONS"
        '
        'txtLine1
        '
        Me.txtLine1.Location = New System.Drawing.Point(908, 11)
        Me.txtLine1.MaxLength = 50
        Me.txtLine1.Multiline = True
        Me.txtLine1.Name = "txtLine1"
        Me.txtLine1.Size = New System.Drawing.Size(289, 50)
        Me.txtLine1.TabIndex = 64
        Me.txtLine1.Visible = False
        '
        'txtLine2
        '
        Me.txtLine2.Location = New System.Drawing.Point(908, 67)
        Me.txtLine2.MaxLength = 50
        Me.txtLine2.Multiline = True
        Me.txtLine2.Name = "txtLine2"
        Me.txtLine2.Size = New System.Drawing.Size(289, 44)
        Me.txtLine2.TabIndex = 65
        Me.txtLine2.Visible = False
        '
        'txtLine3
        '
        Me.txtLine3.Location = New System.Drawing.Point(908, 117)
        Me.txtLine3.MaxLength = 50
        Me.txtLine3.Multiline = True
        Me.txtLine3.Name = "txtLine3"
        Me.txtLine3.Size = New System.Drawing.Size(289, 46)
        Me.txtLine3.TabIndex = 66
        Me.txtLine3.Visible = False
        '
        'frmPraticalSheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1209, 607)
        Me.Controls.Add(Me.txtLine3)
        Me.Controls.Add(Me.txtLine2)
        Me.Controls.Add(Me.txtLine1)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.lblIndVolume)
        Me.Controls.Add(Me.cboVerdict)
        Me.Controls.Add(Me.lblPHelp)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.lblPatternHelp)
        Me.Controls.Add(Me.lblIndecision)
        Me.Controls.Add(Me.txtTimeTarget)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.cboPricePattern)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.cboCSPattern)
        Me.Controls.Add(Me.txtRRInfo)
        Me.Controls.Add(Me.txtTarget)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtRR)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtReward)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtRisk)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtResistance3)
        Me.Controls.Add(Me.txtResistance2)
        Me.Controls.Add(Me.txtResistance1)
        Me.Controls.Add(Me.txtSupport3)
        Me.Controls.Add(Me.txtSupport2)
        Me.Controls.Add(Me.txtStopLoss)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtSupport1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtCSinfo)
        Me.Controls.Add(Me.txtMACD)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtRSI)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtStoc)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtMA)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtVolume)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtPeriodicity)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCS)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.txtClose)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtStock)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPraticalSheet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pratical Sheet"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtStock As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtClose As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCS As System.Windows.Forms.TextBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents txtPeriodicity As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtVolume As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMA As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtStoc As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtRSI As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMACD As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCSinfo As System.Windows.Forms.TextBox
    Friend WithEvents txtSupport1 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbNormal As System.Windows.Forms.RadioButton
    Friend WithEvents rbVolatile As System.Windows.Forms.RadioButton
    Friend WithEvents txtStopLoss As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSupport2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSupport3 As System.Windows.Forms.TextBox
    Friend WithEvents txtResistance3 As System.Windows.Forms.TextBox
    Friend WithEvents txtResistance2 As System.Windows.Forms.TextBox
    Friend WithEvents txtResistance1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRisk As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtReward As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtRR As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtRRInfo As System.Windows.Forms.TextBox
    Friend WithEvents cboCSPattern As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cboPricePattern As System.Windows.Forms.ComboBox
    Friend WithEvents txtTimeTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblIndecision As System.Windows.Forms.Label
    Friend WithEvents lblPatternHelp As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblPHelp As System.Windows.Forms.Label
    Friend WithEvents cboVerdict As System.Windows.Forms.ComboBox
    Friend WithEvents lblIndVolume As System.Windows.Forms.Label
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtLine1 As System.Windows.Forms.TextBox
    Friend WithEvents txtLine2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLine3 As System.Windows.Forms.TextBox
End Class
