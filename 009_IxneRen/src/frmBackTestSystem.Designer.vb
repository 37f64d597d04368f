<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBackTestSystem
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
        Me.cmdCopyToClipboard = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPoints = New System.Windows.Forms.TextBox
        Me.lvTMSignal = New System.Windows.Forms.ListView
        Me.colTime = New System.Windows.Forms.ColumnHeader
        Me.colPrice = New System.Windows.Forms.ColumnHeader
        Me.colSignal = New System.Windows.Forms.ColumnHeader
        Me.colPts = New System.Windows.Forms.ColumnHeader
        Me.colCommission = New System.Windows.Forms.ColumnHeader
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdBackTest = New System.Windows.Forms.Button
        Me.lblSystem = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.txtCommission = New System.Windows.Forms.TextBox
        Me.lblCommission = New System.Windows.Forms.Label
        Me.txtShares = New System.Windows.Forms.TextBox
        Me.lblShares = New System.Windows.Forms.Label
        Me.txtMarginAct = New System.Windows.Forms.TextBox
        Me.lblMargin = New System.Windows.Forms.Label
        Me.txtMarginSafety = New System.Windows.Forms.TextBox
        Me.lblMarginSafety = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboSystem = New System.Windows.Forms.ComboBox
        Me.txtTime = New BELRATO.TimeControl
        Me.txtMaxProfit = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtMaxLoss = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtEndTime = New BELRATO.TimeControl
        Me.cboTick = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtStopLoss = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cboApplyOn = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cmdCopyToClipboard
        '
        Me.cmdCopyToClipboard.Location = New System.Drawing.Point(382, 58)
        Me.cmdCopyToClipboard.Name = "cmdCopyToClipboard"
        Me.cmdCopyToClipboard.Size = New System.Drawing.Size(116, 23)
        Me.cmdCopyToClipboard.TabIndex = 31
        Me.cmdCopyToClipboard.Text = "Copy to Clipboard"
        Me.cmdCopyToClipboard.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(127, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "points"
        '
        'txtPoints
        '
        Me.txtPoints.Location = New System.Drawing.Point(90, 3)
        Me.txtPoints.MaxLength = 8
        Me.txtPoints.Name = "txtPoints"
        Me.txtPoints.Size = New System.Drawing.Size(31, 20)
        Me.txtPoints.TabIndex = 1
        Me.txtPoints.Text = "15"
        '
        'lvTMSignal
        '
        Me.lvTMSignal.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTime, Me.colPrice, Me.colSignal, Me.colPts, Me.colCommission})
        Me.lvTMSignal.FullRowSelect = True
        Me.lvTMSignal.GridLines = True
        Me.lvTMSignal.Location = New System.Drawing.Point(2, 234)
        Me.lvTMSignal.Name = "lvTMSignal"
        Me.lvTMSignal.Size = New System.Drawing.Size(496, 381)
        Me.lvTMSignal.TabIndex = 27
        Me.lvTMSignal.UseCompatibleStateImageBehavior = False
        Me.lvTMSignal.View = System.Windows.Forms.View.Details
        '
        'colTime
        '
        Me.colTime.Text = "TimDate/Time"
        Me.colTime.Width = 100
        '
        'colPrice
        '
        Me.colPrice.Text = "Price"
        Me.colPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colSignal
        '
        Me.colSignal.Text = "Signal"
        Me.colSignal.Width = 160
        '
        'colPts
        '
        Me.colPts.Text = "Points"
        Me.colPts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colPts.Width = 80
        '
        'colCommission
        '
        Me.colCommission.Text = "Commission"
        Me.colCommission.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colCommission.Width = 80
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(2, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Book profit after"
        '
        'cmdBackTest
        '
        Me.cmdBackTest.Location = New System.Drawing.Point(382, 3)
        Me.cmdBackTest.Name = "cmdBackTest"
        Me.cmdBackTest.Size = New System.Drawing.Size(116, 23)
        Me.cmdBackTest.TabIndex = 29
        Me.cmdBackTest.Text = "Start Backtesting"
        Me.cmdBackTest.UseVisualStyleBackColor = True
        '
        'lblSystem
        '
        Me.lblSystem.AutoSize = True
        Me.lblSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSystem.Location = New System.Drawing.Point(4, 56)
        Me.lblSystem.Name = "lblSystem"
        Me.lblSystem.Size = New System.Drawing.Size(80, 13)
        Me.lblSystem.TabIndex = 8
        Me.lblSystem.Text = "Trading System"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(2, 449)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(346, 95)
        Me.ListBox1.TabIndex = 28
        Me.ListBox1.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(382, 30)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(116, 23)
        Me.cmdClose.TabIndex = 30
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'txtCommission
        '
        Me.txtCommission.Location = New System.Drawing.Point(90, 79)
        Me.txtCommission.MaxLength = 8
        Me.txtCommission.Name = "txtCommission"
        Me.txtCommission.Size = New System.Drawing.Size(54, 20)
        Me.txtCommission.TabIndex = 11
        Me.txtCommission.Text = "0.05"
        '
        'lblCommission
        '
        Me.lblCommission.AutoSize = True
        Me.lblCommission.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCommission.Location = New System.Drawing.Point(5, 82)
        Me.lblCommission.Name = "lblCommission"
        Me.lblCommission.Size = New System.Drawing.Size(79, 13)
        Me.lblCommission.TabIndex = 10
        Me.lblCommission.Text = "Commission (%)"
        '
        'txtShares
        '
        Me.txtShares.Location = New System.Drawing.Point(243, 79)
        Me.txtShares.MaxLength = 8
        Me.txtShares.Name = "txtShares"
        Me.txtShares.Size = New System.Drawing.Size(54, 20)
        Me.txtShares.TabIndex = 13
        Me.txtShares.Text = "50"
        '
        'lblShares
        '
        Me.lblShares.AutoSize = True
        Me.lblShares.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblShares.Location = New System.Drawing.Point(158, 82)
        Me.lblShares.Name = "lblShares"
        Me.lblShares.Size = New System.Drawing.Size(40, 13)
        Me.lblShares.TabIndex = 12
        Me.lblShares.Text = "Shares"
        '
        'txtMarginAct
        '
        Me.txtMarginAct.Location = New System.Drawing.Point(90, 105)
        Me.txtMarginAct.MaxLength = 8
        Me.txtMarginAct.Name = "txtMarginAct"
        Me.txtMarginAct.Size = New System.Drawing.Size(54, 20)
        Me.txtMarginAct.TabIndex = 15
        Me.txtMarginAct.Text = "25"
        '
        'lblMargin
        '
        Me.lblMargin.AutoSize = True
        Me.lblMargin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMargin.Location = New System.Drawing.Point(5, 108)
        Me.lblMargin.Name = "lblMargin"
        Me.lblMargin.Size = New System.Drawing.Size(56, 13)
        Me.lblMargin.TabIndex = 14
        Me.lblMargin.Text = "Margin (%)"
        '
        'txtMarginSafety
        '
        Me.txtMarginSafety.Location = New System.Drawing.Point(243, 108)
        Me.txtMarginSafety.MaxLength = 8
        Me.txtMarginSafety.Name = "txtMarginSafety"
        Me.txtMarginSafety.Size = New System.Drawing.Size(24, 20)
        Me.txtMarginSafety.TabIndex = 17
        Me.txtMarginSafety.Text = "2"
        '
        'lblMarginSafety
        '
        Me.lblMarginSafety.AutoSize = True
        Me.lblMarginSafety.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMarginSafety.Location = New System.Drawing.Point(158, 111)
        Me.lblMarginSafety.Name = "lblMarginSafety"
        Me.lblMarginSafety.Size = New System.Drawing.Size(72, 13)
        Me.lblMarginSafety.TabIndex = 16
        Me.lblMarginSafety.Text = "Margin Safety"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(273, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(201, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "(margin amount is multiplied by this factor)"
        '
        'cboSystem
        '
        Me.cboSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSystem.FormattingEnabled = True
        Me.cboSystem.Location = New System.Drawing.Point(90, 53)
        Me.cboSystem.Name = "cboSystem"
        Me.cboSystem.Size = New System.Drawing.Size(207, 21)
        Me.cboSystem.TabIndex = 9
        '
        'txtTime
        '
        Me.txtTime.Location = New System.Drawing.Point(388, 182)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.Size = New System.Drawing.Size(39, 20)
        Me.txtTime.TabIndex = 24
        '
        'txtMaxProfit
        '
        Me.txtMaxProfit.Location = New System.Drawing.Point(388, 157)
        Me.txtMaxProfit.Name = "txtMaxProfit"
        Me.txtMaxProfit.Size = New System.Drawing.Size(100, 20)
        Me.txtMaxProfit.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(277, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Maximum profit after which trading should stop for the day"
        '
        'txtMaxLoss
        '
        Me.txtMaxLoss.Location = New System.Drawing.Point(388, 131)
        Me.txtMaxLoss.Name = "txtMaxLoss"
        Me.txtMaxLoss.Size = New System.Drawing.Size(100, 20)
        Me.txtMaxLoss.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(272, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Maximum loss after which trading should stop for the day"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(331, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Your prefered trading start time (24 hour format i.e. 01:00 pm = 13:00)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(329, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Your prefered trading end time (24 hour format i.e. 01:00 pm = 13:00)"
        '
        'txtEndTime
        '
        Me.txtEndTime.Location = New System.Drawing.Point(388, 208)
        Me.txtEndTime.Name = "txtEndTime"
        Me.txtEndTime.Size = New System.Drawing.Size(39, 20)
        Me.txtEndTime.TabIndex = 26
        '
        'cboTick
        '
        Me.cboTick.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTick.FormattingEnabled = True
        Me.cboTick.Items.AddRange(New Object() {"5 min", "15 min", "30 min", "60 min"})
        Me.cboTick.Location = New System.Drawing.Point(241, 3)
        Me.cboTick.Name = "cboTick"
        Me.cboTick.Size = New System.Drawing.Size(93, 21)
        Me.cboTick.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(184, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Interval"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(127, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "points"
        '
        'txtStopLoss
        '
        Me.txtStopLoss.Location = New System.Drawing.Point(90, 29)
        Me.txtStopLoss.MaxLength = 8
        Me.txtStopLoss.Name = "txtStopLoss"
        Me.txtStopLoss.Size = New System.Drawing.Size(31, 20)
        Me.txtStopLoss.TabIndex = 6
        Me.txtStopLoss.Text = "5"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(2, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Stop loss"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(184, 33)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 13)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "Apply on"
        '
        'cboApplyOn
        '
        Me.cboApplyOn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboApplyOn.FormattingEnabled = True
        Me.cboApplyOn.Items.AddRange(New Object() {"Open", "High", "Low", "Close", "Median"})
        Me.cboApplyOn.Location = New System.Drawing.Point(241, 30)
        Me.cboApplyOn.Name = "cboApplyOn"
        Me.cboApplyOn.Size = New System.Drawing.Size(93, 21)
        Me.cboApplyOn.TabIndex = 33
        '
        'frmBackTestSystem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(499, 617)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cboApplyOn)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtStopLoss)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cboTick)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtEndTime)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtMaxProfit)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtMaxLoss)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.cboSystem)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMarginSafety)
        Me.Controls.Add(Me.lblMarginSafety)
        Me.Controls.Add(Me.txtMarginAct)
        Me.Controls.Add(Me.lblMargin)
        Me.Controls.Add(Me.txtShares)
        Me.Controls.Add(Me.lblShares)
        Me.Controls.Add(Me.txtCommission)
        Me.Controls.Add(Me.lblCommission)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.lblSystem)
        Me.Controls.Add(Me.cmdCopyToClipboard)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPoints)
        Me.Controls.Add(Me.lvTMSignal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdBackTest)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBackTestSystem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "System Backtesting"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCopyToClipboard As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPoints As System.Windows.Forms.TextBox
    Friend WithEvents lvTMSignal As System.Windows.Forms.ListView
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSignal As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPts As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdBackTest As System.Windows.Forms.Button
    Friend WithEvents lblSystem As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents colCommission As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtCommission As System.Windows.Forms.TextBox
    Friend WithEvents lblCommission As System.Windows.Forms.Label
    Friend WithEvents txtShares As System.Windows.Forms.TextBox
    Friend WithEvents lblShares As System.Windows.Forms.Label
    Friend WithEvents txtMarginAct As System.Windows.Forms.TextBox
    Friend WithEvents lblMargin As System.Windows.Forms.Label
    Friend WithEvents txtMarginSafety As System.Windows.Forms.TextBox
    Friend WithEvents lblMarginSafety As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSystem As System.Windows.Forms.ComboBox
    Friend WithEvents txtTime As BELRATO.TimeControl
    Friend WithEvents txtMaxProfit As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMaxLoss As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEndTime As BELRATO.TimeControl
    Friend WithEvents cboTick As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtStopLoss As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboApplyOn As System.Windows.Forms.ComboBox
End Class
