<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RRCalculator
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
        Me.txtMarketPrice = New System.Windows.Forms.TextBox()
        Me.lblQuantity = New System.Windows.Forms.Label()
        Me.txtStopLoss = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdCalculate = New System.Windows.Forms.Button()
        Me.cmdClearValues = New System.Windows.Forms.Button()
        Me.lblRR = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblReward = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblRisk = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtMarketPrice
        '
        Me.txtMarketPrice.Location = New System.Drawing.Point(83, 12)
        Me.txtMarketPrice.MaxLength = 10
        Me.txtMarketPrice.Name = "txtMarketPrice"
        Me.txtMarketPrice.Size = New System.Drawing.Size(90, 20)
        Me.txtMarketPrice.TabIndex = 1
        '
        'lblQuantity
        '
        Me.lblQuantity.AutoSize = True
        Me.lblQuantity.Location = New System.Drawing.Point(3, 15)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(67, 13)
        Me.lblQuantity.TabIndex = 0
        Me.lblQuantity.Text = "Market Price"
        '
        'txtStopLoss
        '
        Me.txtStopLoss.Location = New System.Drawing.Point(83, 38)
        Me.txtStopLoss.MaxLength = 10
        Me.txtStopLoss.Name = "txtStopLoss"
        Me.txtStopLoss.Size = New System.Drawing.Size(90, 20)
        Me.txtStopLoss.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Stop Loss"
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(83, 64)
        Me.txtTarget.MaxLength = 10
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(90, 20)
        Me.txtTarget.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Target"
        '
        'cmdCalculate
        '
        Me.cmdCalculate.Location = New System.Drawing.Point(192, 12)
        Me.cmdCalculate.Name = "cmdCalculate"
        Me.cmdCalculate.Size = New System.Drawing.Size(75, 23)
        Me.cmdCalculate.TabIndex = 6
        Me.cmdCalculate.Text = "Calculate"
        Me.cmdCalculate.UseVisualStyleBackColor = True
        '
        'cmdClearValues
        '
        Me.cmdClearValues.Location = New System.Drawing.Point(192, 61)
        Me.cmdClearValues.Name = "cmdClearValues"
        Me.cmdClearValues.Size = New System.Drawing.Size(75, 23)
        Me.cmdClearValues.TabIndex = 7
        Me.cmdClearValues.Text = "Clear Values"
        Me.cmdClearValues.UseVisualStyleBackColor = True
        '
        'lblRR
        '
        Me.lblRR.Location = New System.Drawing.Point(388, 67)
        Me.lblRR.MaxLength = 10
        Me.lblRR.Name = "lblRR"
        Me.lblRR.ReadOnly = True
        Me.lblRR.Size = New System.Drawing.Size(90, 20)
        Me.lblRR.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(286, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Risk/Reward Ratio"
        '
        'lblReward
        '
        Me.lblReward.Location = New System.Drawing.Point(388, 41)
        Me.lblReward.MaxLength = 10
        Me.lblReward.Name = "lblReward"
        Me.lblReward.ReadOnly = True
        Me.lblReward.Size = New System.Drawing.Size(90, 20)
        Me.lblReward.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(286, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Reward"
        '
        'lblRisk
        '
        Me.lblRisk.Location = New System.Drawing.Point(388, 15)
        Me.lblRisk.MaxLength = 10
        Me.lblRisk.Name = "lblRisk"
        Me.lblRisk.ReadOnly = True
        Me.lblRisk.Size = New System.Drawing.Size(90, 20)
        Me.lblRisk.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(286, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Risk"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(403, 93)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'RRCalculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(483, 121)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblRR)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblReward)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblRisk)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdClearValues)
        Me.Controls.Add(Me.cmdCalculate)
        Me.Controls.Add(Me.txtTarget)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtStopLoss)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMarketPrice)
        Me.Controls.Add(Me.lblQuantity)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RRCalculator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Risk Reward Calculator"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtMarketPrice As System.Windows.Forms.TextBox
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents txtStopLoss As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdCalculate As System.Windows.Forms.Button
    Friend WithEvents cmdClearValues As System.Windows.Forms.Button
    Friend WithEvents lblRR As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblReward As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRisk As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
