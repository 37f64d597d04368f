<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSystemParam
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSystemParam))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDefExchange = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLicensed = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.chkPromptDate = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDataLocation = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtIndexLocation = New System.Windows.Forms.TextBox()
        Me.chkShowEntireChart = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtUPDPath = New System.Windows.Forms.TextBox()
        Me.chkShowDataWindow = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.rbPointer = New System.Windows.Forms.RadioButton()
        Me.rbCrosshair = New System.Windows.Forms.RadioButton()
        Me.chkProxyAuth = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblFendadexUsername = New System.Windows.Forms.Label()
        Me.txtFendadexUsername = New System.Windows.Forms.TextBox()
        Me.rbSymbol = New System.Windows.Forms.RadioButton()
        Me.rbName = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboChartTimeFrame = New System.Windows.Forms.ComboBox()
        Me.cmdCheckIntradayStatus = New System.Windows.Forms.Button()
        Me.chkIntradayActive = New System.Windows.Forms.CheckBox()
        Me.chkEODActive = New System.Windows.Forms.CheckBox()
        Me.cmdCheckEODStatus = New System.Windows.Forms.Button()
        Me.grpProSettings = New System.Windows.Forms.GroupBox()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtChatServer = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.opacityud = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmdSelDir = New System.Windows.Forms.Button()
        Me.txtIntraSavePath = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.grpEODSettings = New System.Windows.Forms.GroupBox()
        Me.grpIDSettings = New System.Windows.Forms.GroupBox()
        Me.txtTransCharges = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtStampCharges = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtServiceTax = New System.Windows.Forms.TextBox()
        Me.lblServiceTax = New System.Windows.Forms.Label()
        Me.txtSTT = New System.Windows.Forms.TextBox()
        Me.lblSTT = New System.Windows.Forms.Label()
        Me.txtBrokerage = New System.Windows.Forms.TextBox()
        Me.lblBrokerage = New System.Windows.Forms.Label()
        Me.chkCommoditiesProActive = New System.Windows.Forms.CheckBox()
        Me.cmdCheckIntradayCommoditiesStatus = New System.Windows.Forms.Button()
        Me.chkForexProActive = New System.Windows.Forms.CheckBox()
        Me.cmdCheckIntradayForexStatus = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkIDSP = New System.Windows.Forms.CheckBox()
        Me.cmdGetIDSPStatus = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpProSettings.SuspendLayout()
        CType(Me.opacityud, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEODSettings.SuspendLayout()
        Me.grpIDSettings.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Default Exchange"
        '
        'txtDefExchange
        '
        Me.txtDefExchange.Location = New System.Drawing.Point(104, 16)
        Me.txtDefExchange.Name = "txtDefExchange"
        Me.txtDefExchange.Size = New System.Drawing.Size(189, 20)
        Me.txtDefExchange.TabIndex = 5
        Me.txtDefExchange.Tag = "The default exchange that should be selected on the quick search dialog box."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Browse File (First column)"
        '
        'txtLicensed
        '
        Me.txtLicensed.Location = New System.Drawing.Point(428, 151)
        Me.txtLicensed.Name = "txtLicensed"
        Me.txtLicensed.Size = New System.Drawing.Size(189, 20)
        Me.txtLicensed.TabIndex = 15
        Me.txtLicensed.Tag = "The default exchange that should be selected on the quick search dialog box."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(330, 154)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Licensed to"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(462, 393)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 130
        Me.cmdSave.Tag = "Saves the system parameters."
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(542, 393)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 135
        Me.cmdClose.Tag = "Closes the dialog box."
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'chkPromptDate
        '
        Me.chkPromptDate.AutoSize = True
        Me.chkPromptDate.Location = New System.Drawing.Point(6, 42)
        Me.chkPromptDate.Name = "chkPromptDate"
        Me.chkPromptDate.Size = New System.Drawing.Size(223, 17)
        Me.chkPromptDate.TabIndex = 35
        Me.chkPromptDate.Tag = "When checked, FENDADEX will prompt for date range while opening a chart."
        Me.chkPromptDate.Text = "Prompt for date range while opening chart"
        Me.chkPromptDate.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Data Directory"
        '
        'txtDataLocation
        '
        Me.txtDataLocation.Location = New System.Drawing.Point(101, 65)
        Me.txtDataLocation.Name = "txtDataLocation"
        Me.txtDataLocation.Size = New System.Drawing.Size(189, 20)
        Me.txtDataLocation.TabIndex = 45
        Me.txtDataLocation.Tag = "The directory where PRO$ISION data is located on the hard disk."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Index Directory"
        '
        'txtIndexLocation
        '
        Me.txtIndexLocation.Location = New System.Drawing.Point(101, 91)
        Me.txtIndexLocation.Name = "txtIndexLocation"
        Me.txtIndexLocation.Size = New System.Drawing.Size(189, 20)
        Me.txtIndexLocation.TabIndex = 55
        Me.txtIndexLocation.Tag = "The directory where the PRO$ISION index data folder is located on the hard disk." & _
            ""
        '
        'chkShowEntireChart
        '
        Me.chkShowEntireChart.AutoSize = True
        Me.chkShowEntireChart.Location = New System.Drawing.Point(6, 273)
        Me.chkShowEntireChart.Name = "chkShowEntireChart"
        Me.chkShowEntireChart.Size = New System.Drawing.Size(174, 17)
        Me.chkShowEntireChart.TabIndex = 70
        Me.chkShowEntireChart.Tag = "When selected, FENDADEX will display the entire stock chart i.e. from first date" & _
            " till last date. When  not selected only the last 200 candles are displayed."
        Me.chkShowEntireChart.Text = "Show entire chart after opening"
        Me.chkShowEntireChart.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "UPD Path"
        Me.Label5.Visible = False
        '
        'txtUPDPath
        '
        Me.txtUPDPath.Location = New System.Drawing.Point(101, 117)
        Me.txtUPDPath.Name = "txtUPDPath"
        Me.txtUPDPath.Size = New System.Drawing.Size(189, 20)
        Me.txtUPDPath.TabIndex = 65
        Me.txtUPDPath.Visible = False
        '
        'chkShowDataWindow
        '
        Me.chkShowDataWindow.AutoSize = True
        Me.chkShowDataWindow.Location = New System.Drawing.Point(6, 195)
        Me.chkShowDataWindow.Name = "chkShowDataWindow"
        Me.chkShowDataWindow.Size = New System.Drawing.Size(208, 17)
        Me.chkShowDataWindow.TabIndex = 75
        Me.chkShowDataWindow.Tag = "When selected, the data window displaying Open, High, Low, Close and Volume data" & _
            " for a candle is displayed."
        Me.chkShowDataWindow.Text = "Display data window (overlay on chart)"
        Me.chkShowDataWindow.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 218)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 13)
        Me.Label6.TabIndex = 80
        Me.Label6.Text = "Default chart cursor type"
        '
        'rbPointer
        '
        Me.rbPointer.AutoSize = True
        Me.rbPointer.Location = New System.Drawing.Point(3, 3)
        Me.rbPointer.Name = "rbPointer"
        Me.rbPointer.Size = New System.Drawing.Size(58, 17)
        Me.rbPointer.TabIndex = 85
        Me.rbPointer.TabStop = True
        Me.rbPointer.Tag = "Set the 'Pointer' option if you want the default cursor on the chart to be a poin" & _
            "ter."
        Me.rbPointer.Text = "Pointer"
        Me.rbPointer.UseVisualStyleBackColor = True
        '
        'rbCrosshair
        '
        Me.rbCrosshair.AutoSize = True
        Me.rbCrosshair.Location = New System.Drawing.Point(99, 3)
        Me.rbCrosshair.Name = "rbCrosshair"
        Me.rbCrosshair.Size = New System.Drawing.Size(68, 17)
        Me.rbCrosshair.TabIndex = 90
        Me.rbCrosshair.TabStop = True
        Me.rbCrosshair.Tag = "Set the 'Pointer' option if you want the default cursor on the chart to be crossh" & _
            "air cursor."
        Me.rbCrosshair.Text = "Crosshair"
        Me.rbCrosshair.UseVisualStyleBackColor = True
        '
        'chkProxyAuth
        '
        Me.chkProxyAuth.AutoSize = True
        Me.chkProxyAuth.Location = New System.Drawing.Point(330, 180)
        Me.chkProxyAuth.Name = "chkProxyAuth"
        Me.chkProxyAuth.Size = New System.Drawing.Size(158, 17)
        Me.chkProxyAuth.TabIndex = 95
        Me.chkProxyAuth.Tag = resources.GetString("chkProxyAuth.Tag")
        Me.chkProxyAuth.Text = "Enable Proxy authentication"
        Me.chkProxyAuth.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(327, 206)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 100
        Me.Label8.Text = "Username"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(428, 203)
        Me.txtUsername.MaxLength = 50
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(189, 20)
        Me.txtUsername.TabIndex = 105
        Me.txtUsername.Tag = "The username required by the proxy server."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(327, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 110
        Me.Label7.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(428, 229)
        Me.txtPassword.MaxLength = 50
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(189, 20)
        Me.txtPassword.TabIndex = 115
        Me.txtPassword.Tag = "The password for the proxy server."
        '
        'lblFendadexUsername
        '
        Me.lblFendadexUsername.Location = New System.Drawing.Point(328, 255)
        Me.lblFendadexUsername.Name = "lblFendadexUsername"
        Me.lblFendadexUsername.Size = New System.Drawing.Size(92, 31)
        Me.lblFendadexUsername.TabIndex = 120
        Me.lblFendadexUsername.Text = "--"
        '
        'txtFendadexUsername
        '
        Me.txtFendadexUsername.Location = New System.Drawing.Point(428, 255)
        Me.txtFendadexUsername.MaxLength = 50
        Me.txtFendadexUsername.Name = "txtFendadexUsername"
        Me.txtFendadexUsername.Size = New System.Drawing.Size(189, 20)
        Me.txtFendadexUsername.TabIndex = 125
        Me.txtFendadexUsername.Tag = "The username that is used by FENDADEX to access the Northwind Charting server" & _
            "."
        '
        'rbSymbol
        '
        Me.rbSymbol.AutoSize = True
        Me.rbSymbol.Location = New System.Drawing.Point(3, 3)
        Me.rbSymbol.Name = "rbSymbol"
        Me.rbSymbol.Size = New System.Drawing.Size(59, 17)
        Me.rbSymbol.TabIndex = 25
        Me.rbSymbol.TabStop = True
        Me.rbSymbol.Tag = "Select the 'Symbol' option to display symbo in the first column of scrip selectio" & _
            "n dialog box."
        Me.rbSymbol.Text = "Symbol"
        Me.rbSymbol.UseVisualStyleBackColor = True
        '
        'rbName
        '
        Me.rbName.AutoSize = True
        Me.rbName.Location = New System.Drawing.Point(99, 3)
        Me.rbName.Name = "rbName"
        Me.rbName.Size = New System.Drawing.Size(53, 17)
        Me.rbName.TabIndex = 30
        Me.rbName.TabStop = True
        Me.rbName.Tag = "Select the 'Name' option to display scrip name in the first column of scrip selec" & _
            "tion dialog box."
        Me.rbName.Text = "Name"
        Me.rbName.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbSymbol)
        Me.Panel1.Controls.Add(Me.rbName)
        Me.Panel1.Location = New System.Drawing.Point(6, 162)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(189, 23)
        Me.Panel1.TabIndex = 21
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbPointer)
        Me.Panel2.Controls.Add(Me.rbCrosshair)
        Me.Panel2.Location = New System.Drawing.Point(6, 237)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(189, 27)
        Me.Panel2.TabIndex = 81
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 299)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 13)
        Me.Label10.TabIndex = 136
        Me.Label10.Text = "Chart timeframe"
        '
        'cboChartTimeFrame
        '
        Me.cboChartTimeFrame.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChartTimeFrame.FormattingEnabled = True
        Me.cboChartTimeFrame.Items.AddRange(New Object() {"<Default>", "Daily", "Weekly", "Monthly", "Quarterly", "Yearly"})
        Me.cboChartTimeFrame.Location = New System.Drawing.Point(105, 294)
        Me.cboChartTimeFrame.Name = "cboChartTimeFrame"
        Me.cboChartTimeFrame.Size = New System.Drawing.Size(189, 21)
        Me.cboChartTimeFrame.TabIndex = 137
        '
        'cmdCheckIntradayStatus
        '
        Me.cmdCheckIntradayStatus.Location = New System.Drawing.Point(489, 308)
        Me.cmdCheckIntradayStatus.Name = "cmdCheckIntradayStatus"
        Me.cmdCheckIntradayStatus.Size = New System.Drawing.Size(128, 23)
        Me.cmdCheckIntradayStatus.TabIndex = 138
        Me.cmdCheckIntradayStatus.Text = "Get status from server"
        Me.cmdCheckIntradayStatus.UseVisualStyleBackColor = True
        '
        'chkIntradayActive
        '
        Me.chkIntradayActive.AutoSize = True
        Me.chkIntradayActive.Enabled = False
        Me.chkIntradayActive.Location = New System.Drawing.Point(333, 313)
        Me.chkIntradayActive.Name = "chkIntradayActive"
        Me.chkIntradayActive.Size = New System.Drawing.Size(113, 17)
        Me.chkIntradayActive.TabIndex = 140
        Me.chkIntradayActive.Text = "Futures Pro Active"
        Me.chkIntradayActive.UseVisualStyleBackColor = True
        '
        'chkEODActive
        '
        Me.chkEODActive.AutoSize = True
        Me.chkEODActive.Enabled = False
        Me.chkEODActive.Location = New System.Drawing.Point(333, 286)
        Me.chkEODActive.Name = "chkEODActive"
        Me.chkEODActive.Size = New System.Drawing.Size(120, 17)
        Me.chkEODActive.TabIndex = 142
        Me.chkEODActive.Text = "EOD Version Active"
        Me.chkEODActive.UseVisualStyleBackColor = True
        '
        'cmdCheckEODStatus
        '
        Me.cmdCheckEODStatus.Location = New System.Drawing.Point(489, 281)
        Me.cmdCheckEODStatus.Name = "cmdCheckEODStatus"
        Me.cmdCheckEODStatus.Size = New System.Drawing.Size(128, 23)
        Me.cmdCheckEODStatus.TabIndex = 141
        Me.cmdCheckEODStatus.Text = "Get status from server"
        Me.cmdCheckEODStatus.UseVisualStyleBackColor = True
        '
        'grpProSettings
        '
        Me.grpProSettings.Controls.Add(Me.txtPort)
        Me.grpProSettings.Controls.Add(Me.Label17)
        Me.grpProSettings.Controls.Add(Me.txtChatServer)
        Me.grpProSettings.Controls.Add(Me.Label14)
        Me.grpProSettings.Controls.Add(Me.Label12)
        Me.grpProSettings.Controls.Add(Me.opacityud)
        Me.grpProSettings.Controls.Add(Me.Label13)
        Me.grpProSettings.Controls.Add(Me.cmdSelDir)
        Me.grpProSettings.Controls.Add(Me.txtIntraSavePath)
        Me.grpProSettings.Controls.Add(Me.Label11)
        Me.grpProSettings.Location = New System.Drawing.Point(331, 12)
        Me.grpProSettings.Name = "grpProSettings"
        Me.grpProSettings.Size = New System.Drawing.Size(306, 130)
        Me.grpProSettings.TabIndex = 143
        Me.grpProSettings.TabStop = False
        Me.grpProSettings.Text = "Fendadex Pro Settings"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(106, 96)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(64, 20)
        Me.txtPort.TabIndex = 36
        Me.txtPort.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 101)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 13)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "Server port"
        Me.Label17.Visible = False
        '
        'txtChatServer
        '
        Me.txtChatServer.Location = New System.Drawing.Point(106, 73)
        Me.txtChatServer.Name = "txtChatServer"
        Me.txtChatServer.Size = New System.Drawing.Size(141, 20)
        Me.txtChatServer.TabIndex = 34
        Me.txtChatServer.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 78)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 13)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Chat server"
        Me.Label14.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(155, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(15, 13)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "%"
        '
        'opacityud
        '
        Me.opacityud.Location = New System.Drawing.Point(106, 45)
        Me.opacityud.Name = "opacityud"
        Me.opacityud.Size = New System.Drawing.Size(43, 20)
        Me.opacityud.TabIndex = 31
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 47)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 13)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Window opacity"
        '
        'cmdSelDir
        '
        Me.cmdSelDir.Location = New System.Drawing.Point(253, 16)
        Me.cmdSelDir.Name = "cmdSelDir"
        Me.cmdSelDir.Size = New System.Drawing.Size(27, 23)
        Me.cmdSelDir.TabIndex = 29
        Me.cmdSelDir.Text = "..."
        Me.cmdSelDir.UseVisualStyleBackColor = True
        '
        'txtIntraSavePath
        '
        Me.txtIntraSavePath.Location = New System.Drawing.Point(106, 19)
        Me.txtIntraSavePath.Name = "txtIntraSavePath"
        Me.txtIntraSavePath.Size = New System.Drawing.Size(141, 20)
        Me.txtIntraSavePath.TabIndex = 28
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Study Save Folder"
        '
        'grpEODSettings
        '
        Me.grpEODSettings.Controls.Add(Me.Label1)
        Me.grpEODSettings.Controls.Add(Me.txtDefExchange)
        Me.grpEODSettings.Controls.Add(Me.chkPromptDate)
        Me.grpEODSettings.Controls.Add(Me.Label3)
        Me.grpEODSettings.Controls.Add(Me.txtDataLocation)
        Me.grpEODSettings.Controls.Add(Me.Label4)
        Me.grpEODSettings.Controls.Add(Me.cboChartTimeFrame)
        Me.grpEODSettings.Controls.Add(Me.txtIndexLocation)
        Me.grpEODSettings.Controls.Add(Me.Label10)
        Me.grpEODSettings.Controls.Add(Me.Label5)
        Me.grpEODSettings.Controls.Add(Me.Panel2)
        Me.grpEODSettings.Controls.Add(Me.txtUPDPath)
        Me.grpEODSettings.Controls.Add(Me.Panel1)
        Me.grpEODSettings.Controls.Add(Me.Label6)
        Me.grpEODSettings.Controls.Add(Me.chkShowDataWindow)
        Me.grpEODSettings.Controls.Add(Me.chkShowEntireChart)
        Me.grpEODSettings.Controls.Add(Me.Label2)
        Me.grpEODSettings.Location = New System.Drawing.Point(12, 12)
        Me.grpEODSettings.Name = "grpEODSettings"
        Me.grpEODSettings.Size = New System.Drawing.Size(313, 327)
        Me.grpEODSettings.TabIndex = 144
        Me.grpEODSettings.TabStop = False
        Me.grpEODSettings.Text = "EOD Settings"
        '
        'grpIDSettings
        '
        Me.grpIDSettings.Controls.Add(Me.txtTransCharges)
        Me.grpIDSettings.Controls.Add(Me.Label15)
        Me.grpIDSettings.Controls.Add(Me.txtStampCharges)
        Me.grpIDSettings.Controls.Add(Me.Label16)
        Me.grpIDSettings.Controls.Add(Me.txtServiceTax)
        Me.grpIDSettings.Controls.Add(Me.lblServiceTax)
        Me.grpIDSettings.Controls.Add(Me.txtSTT)
        Me.grpIDSettings.Controls.Add(Me.lblSTT)
        Me.grpIDSettings.Controls.Add(Me.txtBrokerage)
        Me.grpIDSettings.Controls.Add(Me.lblBrokerage)
        Me.grpIDSettings.Location = New System.Drawing.Point(643, 12)
        Me.grpIDSettings.Name = "grpIDSettings"
        Me.grpIDSettings.Size = New System.Drawing.Size(273, 147)
        Me.grpIDSettings.TabIndex = 145
        Me.grpIDSettings.TabStop = False
        Me.grpIDSettings.Text = "Fendadex Pro Intraday Portfolio default settings"
        '
        'txtTransCharges
        '
        Me.txtTransCharges.Location = New System.Drawing.Point(104, 70)
        Me.txtTransCharges.MaxLength = 8
        Me.txtTransCharges.Name = "txtTransCharges"
        Me.txtTransCharges.Size = New System.Drawing.Size(90, 20)
        Me.txtTransCharges.TabIndex = 17
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 73)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 13)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Trans. Charge %"
        '
        'txtStampCharges
        '
        Me.txtStampCharges.Location = New System.Drawing.Point(104, 44)
        Me.txtStampCharges.MaxLength = 8
        Me.txtStampCharges.Name = "txtStampCharges"
        Me.txtStampCharges.Size = New System.Drawing.Size(90, 20)
        Me.txtStampCharges.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 47)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Stamp Charges %"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.Location = New System.Drawing.Point(104, 18)
        Me.txtServiceTax.MaxLength = 8
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.Size = New System.Drawing.Size(90, 20)
        Me.txtServiceTax.TabIndex = 13
        '
        'lblServiceTax
        '
        Me.lblServiceTax.AutoSize = True
        Me.lblServiceTax.Location = New System.Drawing.Point(6, 21)
        Me.lblServiceTax.Name = "lblServiceTax"
        Me.lblServiceTax.Size = New System.Drawing.Size(75, 13)
        Me.lblServiceTax.TabIndex = 12
        Me.lblServiceTax.Text = "Service Tax %"
        '
        'txtSTT
        '
        Me.txtSTT.Location = New System.Drawing.Point(104, 122)
        Me.txtSTT.MaxLength = 8
        Me.txtSTT.Name = "txtSTT"
        Me.txtSTT.Size = New System.Drawing.Size(90, 20)
        Me.txtSTT.TabIndex = 21
        '
        'lblSTT
        '
        Me.lblSTT.AutoSize = True
        Me.lblSTT.Location = New System.Drawing.Point(6, 125)
        Me.lblSTT.Name = "lblSTT"
        Me.lblSTT.Size = New System.Drawing.Size(39, 13)
        Me.lblSTT.TabIndex = 20
        Me.lblSTT.Text = "STT %"
        '
        'txtBrokerage
        '
        Me.txtBrokerage.Location = New System.Drawing.Point(104, 96)
        Me.txtBrokerage.MaxLength = 8
        Me.txtBrokerage.Name = "txtBrokerage"
        Me.txtBrokerage.Size = New System.Drawing.Size(90, 20)
        Me.txtBrokerage.TabIndex = 19
        '
        'lblBrokerage
        '
        Me.lblBrokerage.AutoSize = True
        Me.lblBrokerage.Location = New System.Drawing.Point(6, 99)
        Me.lblBrokerage.Name = "lblBrokerage"
        Me.lblBrokerage.Size = New System.Drawing.Size(67, 13)
        Me.lblBrokerage.TabIndex = 18
        Me.lblBrokerage.Text = "Brokerage %"
        '
        'chkCommoditiesProActive
        '
        Me.chkCommoditiesProActive.AutoSize = True
        Me.chkCommoditiesProActive.Enabled = False
        Me.chkCommoditiesProActive.Location = New System.Drawing.Point(333, 342)
        Me.chkCommoditiesProActive.Name = "chkCommoditiesProActive"
        Me.chkCommoditiesProActive.Size = New System.Drawing.Size(137, 17)
        Me.chkCommoditiesProActive.TabIndex = 147
        Me.chkCommoditiesProActive.Text = "Commodities Pro Active"
        Me.chkCommoditiesProActive.UseVisualStyleBackColor = True
        '
        'cmdCheckIntradayCommoditiesStatus
        '
        Me.cmdCheckIntradayCommoditiesStatus.Location = New System.Drawing.Point(489, 337)
        Me.cmdCheckIntradayCommoditiesStatus.Name = "cmdCheckIntradayCommoditiesStatus"
        Me.cmdCheckIntradayCommoditiesStatus.Size = New System.Drawing.Size(128, 23)
        Me.cmdCheckIntradayCommoditiesStatus.TabIndex = 146
        Me.cmdCheckIntradayCommoditiesStatus.Text = "Get status from server"
        Me.cmdCheckIntradayCommoditiesStatus.UseVisualStyleBackColor = True
        '
        'chkForexProActive
        '
        Me.chkForexProActive.AutoSize = True
        Me.chkForexProActive.Enabled = False
        Me.chkForexProActive.Location = New System.Drawing.Point(333, 371)
        Me.chkForexProActive.Name = "chkForexProActive"
        Me.chkForexProActive.Size = New System.Drawing.Size(104, 17)
        Me.chkForexProActive.TabIndex = 149
        Me.chkForexProActive.Text = "Forex Pro Active"
        Me.chkForexProActive.UseVisualStyleBackColor = True
        '
        'cmdCheckIntradayForexStatus
        '
        Me.cmdCheckIntradayForexStatus.Location = New System.Drawing.Point(489, 366)
        Me.cmdCheckIntradayForexStatus.Name = "cmdCheckIntradayForexStatus"
        Me.cmdCheckIntradayForexStatus.Size = New System.Drawing.Size(128, 23)
        Me.cmdCheckIntradayForexStatus.TabIndex = 148
        Me.cmdCheckIntradayForexStatus.Text = "Get status from server"
        Me.cmdCheckIntradayForexStatus.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkIDSP)
        Me.GroupBox1.Controls.Add(Me.cmdGetIDSPStatus)
        Me.GroupBox1.Location = New System.Drawing.Point(643, 169)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(273, 100)
        Me.GroupBox1.TabIndex = 150
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Add-On's"
        Me.GroupBox1.Visible = False
        '
        'chkIDSP
        '
        Me.chkIDSP.AutoSize = True
        Me.chkIDSP.Enabled = False
        Me.chkIDSP.Location = New System.Drawing.Point(9, 19)
        Me.chkIDSP.Name = "chkIDSP"
        Me.chkIDSP.Size = New System.Drawing.Size(121, 17)
        Me.chkIDSP.TabIndex = 144
        Me.chkIDSP.Text = "Intraday stock picks"
        Me.chkIDSP.UseVisualStyleBackColor = True
        '
        'cmdGetIDSPStatus
        '
        Me.cmdGetIDSPStatus.Location = New System.Drawing.Point(139, 15)
        Me.cmdGetIDSPStatus.Name = "cmdGetIDSPStatus"
        Me.cmdGetIDSPStatus.Size = New System.Drawing.Size(128, 23)
        Me.cmdGetIDSPStatus.TabIndex = 143
        Me.cmdGetIDSPStatus.Text = "Get status from server"
        Me.cmdGetIDSPStatus.UseVisualStyleBackColor = True
        '
        'frmSystemParam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(921, 421)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkForexProActive)
        Me.Controls.Add(Me.cmdCheckIntradayForexStatus)
        Me.Controls.Add(Me.chkCommoditiesProActive)
        Me.Controls.Add(Me.cmdCheckIntradayCommoditiesStatus)
        Me.Controls.Add(Me.grpIDSettings)
        Me.Controls.Add(Me.grpEODSettings)
        Me.Controls.Add(Me.grpProSettings)
        Me.Controls.Add(Me.chkEODActive)
        Me.Controls.Add(Me.cmdCheckEODStatus)
        Me.Controls.Add(Me.chkIntradayActive)
        Me.Controls.Add(Me.cmdCheckIntradayStatus)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtLicensed)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chkProxyAuth)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFendadexUsername)
        Me.Controls.Add(Me.lblFendadexUsername)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSystemParam"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "System Parameters"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpProSettings.ResumeLayout(False)
        Me.grpProSettings.PerformLayout()
        CType(Me.opacityud, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEODSettings.ResumeLayout(False)
        Me.grpEODSettings.PerformLayout()
        Me.grpIDSettings.ResumeLayout(False)
        Me.grpIDSettings.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDefExchange As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents chkPromptDate As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDataLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLicensed As System.Windows.Forms.TextBox
    Friend WithEvents txtIndexLocation As System.Windows.Forms.TextBox
    Friend WithEvents chkShowEntireChart As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUPDPath As System.Windows.Forms.TextBox
    Friend WithEvents chkShowDataWindow As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rbPointer As System.Windows.Forms.RadioButton
    Friend WithEvents rbCrosshair As System.Windows.Forms.RadioButton
    Friend WithEvents chkProxyAuth As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblFendadexUsername As System.Windows.Forms.Label
    Friend WithEvents txtFendadexUsername As System.Windows.Forms.TextBox
    Friend WithEvents rbSymbol As System.Windows.Forms.RadioButton
    Friend WithEvents rbName As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboChartTimeFrame As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCheckIntradayStatus As System.Windows.Forms.Button
    Friend WithEvents chkIntradayActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkEODActive As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCheckEODStatus As System.Windows.Forms.Button
    Friend WithEvents grpProSettings As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSelDir As System.Windows.Forms.Button
    Friend WithEvents txtIntraSavePath As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents opacityud As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents grpEODSettings As System.Windows.Forms.GroupBox
    Friend WithEvents grpIDSettings As System.Windows.Forms.GroupBox
    Friend WithEvents txtTransCharges As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtStampCharges As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents lblServiceTax As System.Windows.Forms.Label
    Friend WithEvents txtSTT As System.Windows.Forms.TextBox
    Friend WithEvents lblSTT As System.Windows.Forms.Label
    Friend WithEvents txtBrokerage As System.Windows.Forms.TextBox
    Friend WithEvents lblBrokerage As System.Windows.Forms.Label
    Friend WithEvents chkCommoditiesProActive As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCheckIntradayCommoditiesStatus As System.Windows.Forms.Button
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtChatServer As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkForexProActive As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCheckIntradayForexStatus As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIDSP As System.Windows.Forms.CheckBox
    Friend WithEvents cmdGetIDSPStatus As System.Windows.Forms.Button
End Class
