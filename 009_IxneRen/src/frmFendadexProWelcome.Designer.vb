<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFendadexProWelcome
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
        Me.lblHello = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbGood = New System.Windows.Forms.RadioButton()
        Me.rbBad = New System.Windows.Forms.RadioButton()
        Me.rbNoView = New System.Windows.Forms.RadioButton()
        Me.rbYesView = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbNoSec = New System.Windows.Forms.RadioButton()
        Me.rbYesSec = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblView = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmdPerformance = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHello
        '
        Me.lblHello.AutoSize = True
        Me.lblHello.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHello.ForeColor = System.Drawing.Color.Blue
        Me.lblHello.Location = New System.Drawing.Point(12, 9)
        Me.lblHello.Name = "lblHello"
        Me.lblHello.Size = New System.Drawing.Size(57, 20)
        Me.lblHello.TabIndex = 0
        Me.lblHello.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(592, 30)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Intraday Trading is a high risk business. If you are thinking of trading today th" &
    "en please answer the following question:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "How is your mood today?"
        '
        'rbGood
        '
        Me.rbGood.AutoSize = True
        Me.rbGood.Location = New System.Drawing.Point(8, 3)
        Me.rbGood.Name = "rbGood"
        Me.rbGood.Size = New System.Drawing.Size(51, 17)
        Me.rbGood.TabIndex = 3
        Me.rbGood.TabStop = True
        Me.rbGood.Text = "Good"
        Me.rbGood.UseVisualStyleBackColor = True
        '
        'rbBad
        '
        Me.rbBad.AutoSize = True
        Me.rbBad.Location = New System.Drawing.Point(98, 3)
        Me.rbBad.Name = "rbBad"
        Me.rbBad.Size = New System.Drawing.Size(44, 17)
        Me.rbBad.TabIndex = 4
        Me.rbBad.TabStop = True
        Me.rbBad.Text = "Bad"
        Me.rbBad.UseVisualStyleBackColor = True
        '
        'rbNoView
        '
        Me.rbNoView.AutoSize = True
        Me.rbNoView.Location = New System.Drawing.Point(98, 3)
        Me.rbNoView.Name = "rbNoView"
        Me.rbNoView.Size = New System.Drawing.Size(39, 17)
        Me.rbNoView.TabIndex = 7
        Me.rbNoView.TabStop = True
        Me.rbNoView.Text = "No"
        Me.rbNoView.UseVisualStyleBackColor = True
        '
        'rbYesView
        '
        Me.rbYesView.AutoSize = True
        Me.rbYesView.Location = New System.Drawing.Point(8, 3)
        Me.rbYesView.Name = "rbYesView"
        Me.rbYesView.Size = New System.Drawing.Size(43, 17)
        Me.rbYesView.TabIndex = 6
        Me.rbYesView.TabStop = True
        Me.rbYesView.Text = "Yes"
        Me.rbYesView.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(62, 324)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(194, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "2. Have you read the Guidelines today?"
        Me.Label3.Visible = False
        '
        'rbNoSec
        '
        Me.rbNoSec.AutoSize = True
        Me.rbNoSec.Location = New System.Drawing.Point(98, 6)
        Me.rbNoSec.Name = "rbNoSec"
        Me.rbNoSec.Size = New System.Drawing.Size(39, 17)
        Me.rbNoSec.TabIndex = 10
        Me.rbNoSec.TabStop = True
        Me.rbNoSec.Text = "No"
        Me.rbNoSec.UseVisualStyleBackColor = True
        '
        'rbYesSec
        '
        Me.rbYesSec.AutoSize = True
        Me.rbYesSec.Location = New System.Drawing.Point(8, 4)
        Me.rbYesSec.Name = "rbYesSec"
        Me.rbYesSec.Size = New System.Drawing.Size(43, 17)
        Me.rbYesSec.TabIndex = 9
        Me.rbYesSec.TabStop = True
        Me.rbYesSec.Text = "Yes"
        Me.rbYesSec.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(62, 350)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(222, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "3. Have you identified one or more securities?"
        Me.Label4.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(13, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(163, 20)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "FENDADEX Pro view:"
        '
        'lblView
        '
        Me.lblView.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblView.Location = New System.Drawing.Point(20, 141)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(503, 48)
        Me.lblView.TabIndex = 13
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(530, 166)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Tag = "Closes the dialog box."
        Me.cmdCancel.Text = "Close"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbBad)
        Me.Panel1.Controls.Add(Me.rbGood)
        Me.Panel1.Location = New System.Drawing.Point(289, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 23)
        Me.Panel1.TabIndex = 16
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbNoView)
        Me.Panel2.Controls.Add(Me.rbYesView)
        Me.Panel2.Location = New System.Drawing.Point(338, 317)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 20)
        Me.Panel2.TabIndex = 17
        Me.Panel2.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.rbNoSec)
        Me.Panel3.Controls.Add(Me.rbYesSec)
        Me.Panel3.Location = New System.Drawing.Point(338, 344)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 20)
        Me.Panel3.TabIndex = 18
        Me.Panel3.Visible = False
        '
        'cmdPerformance
        '
        Me.cmdPerformance.Location = New System.Drawing.Point(17, 198)
        Me.cmdPerformance.Name = "cmdPerformance"
        Me.cmdPerformance.Size = New System.Drawing.Size(588, 25)
        Me.cmdPerformance.TabIndex = 19
        Me.cmdPerformance.Text = "Click here to know the performance of FENDADEX Pro"
        Me.cmdPerformance.UseVisualStyleBackColor = True
        '
        'frmFendadexProWelcome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(608, 227)
        Me.Controls.Add(Me.cmdPerformance)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblView)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblHello)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFendadexProWelcome"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENDADEX Pro WELCOME SCREEN"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHello As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbGood As System.Windows.Forms.RadioButton
    Friend WithEvents rbBad As System.Windows.Forms.RadioButton
    Friend WithEvents rbNoView As System.Windows.Forms.RadioButton
    Friend WithEvents rbYesView As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbNoSec As System.Windows.Forms.RadioButton
    Friend WithEvents rbYesSec As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdPerformance As System.Windows.Forms.Button
End Class
