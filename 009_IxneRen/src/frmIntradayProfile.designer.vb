<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntradayProfile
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIntradayProfile))
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtMaxLoss = New System.Windows.Forms.TextBox()
		Me.txtMaxProfit = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.txtMaxTrades = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.txtMaxOpenTrades = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.cmdSave = New System.Windows.Forms.Button()
		Me.txtTime = New BELRATO.TimeControl()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.txtEndTime = New BELRATO.TimeControl()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.txtCommEndTime = New BELRATO.TimeControl()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.txtCommTime = New BELRATO.TimeControl()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.txtInvPerStock = New System.Windows.Forms.TextBox()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(3, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(528, 89)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = resources.GetString("Label1.Text")
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.ForeColor = System.Drawing.Color.Red
		Me.Label2.Location = New System.Drawing.Point(5, 142)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(306, 13)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "Maximum loss that you can comfortably accept on a trading day"
		'
		'txtMaxLoss
		'
		Me.txtMaxLoss.Location = New System.Drawing.Point(432, 139)
		Me.txtMaxLoss.Name = "txtMaxLoss"
		Me.txtMaxLoss.Size = New System.Drawing.Size(100, 20)
		Me.txtMaxLoss.TabIndex = 4
		'
		'txtMaxProfit
		'
		Me.txtMaxProfit.Location = New System.Drawing.Point(432, 165)
		Me.txtMaxProfit.Name = "txtMaxProfit"
		Me.txtMaxProfit.Size = New System.Drawing.Size(100, 20)
		Me.txtMaxProfit.TabIndex = 6
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(3, 168)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(371, 13)
		Me.Label3.TabIndex = 5
		Me.Label3.Text = "Maximum profit on a trading day after which you could stop trading for the day"
		'
		'txtMaxTrades
		'
		Me.txtMaxTrades.Location = New System.Drawing.Point(432, 191)
		Me.txtMaxTrades.Name = "txtMaxTrades"
		Me.txtMaxTrades.Size = New System.Drawing.Size(100, 20)
		Me.txtMaxTrades.TabIndex = 8
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.ForeColor = System.Drawing.Color.Red
		Me.Label4.Location = New System.Drawing.Point(3, 194)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(269, 13)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "Maximum trades that you may do on a given trading day"
		'
		'txtMaxOpenTrades
		'
		Me.txtMaxOpenTrades.Location = New System.Drawing.Point(432, 217)
		Me.txtMaxOpenTrades.Name = "txtMaxOpenTrades"
		Me.txtMaxOpenTrades.Size = New System.Drawing.Size(100, 20)
		Me.txtMaxOpenTrades.TabIndex = 10
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(3, 220)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(308, 13)
		Me.Label5.TabIndex = 9
		Me.Label5.Text = "Maximum trades that you may keep open on a given trading day"
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.ForeColor = System.Drawing.Color.Red
		Me.Label6.Location = New System.Drawing.Point(3, 246)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(373, 13)
		Me.Label6.TabIndex = 11
		Me.Label6.Text = "Your prefered trading start time (24 hour format i.e. 01:00 pm = 13:00) (Stocks)"
		'
		'cmdClose
		'
		Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdClose.Location = New System.Drawing.Point(457, 348)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(75, 23)
		Me.cmdClose.TabIndex = 21
		Me.cmdClose.Text = "Close"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'cmdSave
		'
		Me.cmdSave.Location = New System.Drawing.Point(371, 348)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.Size = New System.Drawing.Size(75, 23)
		Me.cmdSave.TabIndex = 20
		Me.cmdSave.Text = "&Save"
		Me.cmdSave.UseVisualStyleBackColor = True
		'
		'txtTime
		'
		Me.txtTime.Location = New System.Drawing.Point(497, 243)
		Me.txtTime.Name = "txtTime"
		Me.txtTime.Size = New System.Drawing.Size(39, 20)
		Me.txtTime.TabIndex = 12
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(3, 383)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(487, 30)
		Me.Label7.TabIndex = 22
		Me.Label7.Text = "Disclaimer: You understand that entering the wrong details or not entering any de" &
    "tails in this window will increase risk for you. "
		'
		'txtEndTime
		'
		Me.txtEndTime.Location = New System.Drawing.Point(497, 269)
		Me.txtEndTime.Name = "txtEndTime"
		Me.txtEndTime.Size = New System.Drawing.Size(39, 20)
		Me.txtEndTime.TabIndex = 14
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.ForeColor = System.Drawing.Color.Red
		Me.Label8.Location = New System.Drawing.Point(3, 269)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(371, 13)
		Me.Label8.TabIndex = 13
		Me.Label8.Text = "Your prefered trading end time (24 hour format i.e. 01:00 pm = 13:00) (Stocks)"
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.ForeColor = System.Drawing.Color.Red
		Me.Label9.Location = New System.Drawing.Point(3, 353)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(182, 13)
		Me.Label9.TabIndex = 19
		Me.Label9.Text = "Fields marked in RED are mandatory."
		'
		'txtCommEndTime
		'
		Me.txtCommEndTime.Location = New System.Drawing.Point(497, 321)
		Me.txtCommEndTime.Name = "txtCommEndTime"
		Me.txtCommEndTime.Size = New System.Drawing.Size(39, 20)
		Me.txtCommEndTime.TabIndex = 18
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.ForeColor = System.Drawing.Color.Red
		Me.Label10.Location = New System.Drawing.Point(3, 318)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(397, 13)
		Me.Label10.TabIndex = 17
		Me.Label10.Text = "Your prefered trading end time (24 hour format i.e. 01:00 pm = 13:00) (Commoditie" &
    "s)"
		'
		'txtCommTime
		'
		Me.txtCommTime.Location = New System.Drawing.Point(497, 295)
		Me.txtCommTime.Name = "txtCommTime"
		Me.txtCommTime.Size = New System.Drawing.Size(39, 20)
		Me.txtCommTime.TabIndex = 16
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.ForeColor = System.Drawing.Color.Red
		Me.Label11.Location = New System.Drawing.Point(3, 295)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(399, 13)
		Me.Label11.TabIndex = 15
		Me.Label11.Text = "Your prefered trading start time (24 hour format i.e. 01:00 pm = 13:00) (Commoditi" &
    "es)"
		'
		'txtInvPerStock
		'
		Me.txtInvPerStock.Location = New System.Drawing.Point(434, 113)
		Me.txtInvPerStock.Name = "txtInvPerStock"
		Me.txtInvPerStock.Size = New System.Drawing.Size(97, 20)
		Me.txtInvPerStock.TabIndex = 2
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.ForeColor = System.Drawing.Color.Red
		Me.Label12.Location = New System.Drawing.Point(5, 116)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(393, 13)
		Me.Label12.TabIndex = 1
		Me.Label12.Text = "Investment per stock (based on this value the quantity will be displayed for stoc" &
    "ks)"
		'
		'frmIntradayProfile
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.cmdClose
		Me.ClientSize = New System.Drawing.Size(539, 422)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.txtInvPerStock)
		Me.Controls.Add(Me.txtCommEndTime)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.txtCommTime)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.txtEndTime)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.txtTime)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.cmdSave)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.txtMaxOpenTrades)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.txtMaxTrades)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.txtMaxProfit)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtMaxLoss)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmIntradayProfile"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Intraday Trading Profile"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtMaxLoss As TextBox
    Friend WithEvents txtMaxProfit As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtMaxTrades As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtMaxOpenTrades As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents txtTime As BELRATO.TimeControl
    Friend WithEvents Label7 As Label
    Friend WithEvents txtEndTime As BELRATO.TimeControl
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtCommEndTime As BELRATO.TimeControl
    Friend WithEvents Label10 As Label
    Friend WithEvents txtCommTime As BELRATO.TimeControl
    Friend WithEvents Label11 As Label
    Friend WithEvents txtInvPerStock As TextBox
    Friend WithEvents Label12 As Label
End Class
