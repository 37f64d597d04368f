<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProGuidelines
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
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdIAgree = New System.Windows.Forms.Button()
        Me.lblGuidelines = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(421, 20)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "GUIDELINES"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(335, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Guidelines to be followed while using Run Trading System"
        '
        'cmdIAgree
        '
        Me.cmdIAgree.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdIAgree.Location = New System.Drawing.Point(181, 210)
        Me.cmdIAgree.Name = "cmdIAgree"
        Me.cmdIAgree.Size = New System.Drawing.Size(75, 23)
        Me.cmdIAgree.TabIndex = 18
        Me.cmdIAgree.Text = "I Agree"
        Me.cmdIAgree.UseVisualStyleBackColor = True
        '
        'lblGuidelines
        '
        Me.lblGuidelines.Location = New System.Drawing.Point(15, 66)
        Me.lblGuidelines.Name = "lblGuidelines"
        Me.lblGuidelines.Size = New System.Drawing.Size(409, 124)
        Me.lblGuidelines.TabIndex = 19
        Me.lblGuidelines.Text = "Label2"
        '
        'frmProGuidelines
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdIAgree
        Me.ClientSize = New System.Drawing.Size(425, 238)
        Me.Controls.Add(Me.lblGuidelines)
        Me.Controls.Add(Me.cmdIAgree)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProGuidelines"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Guidelines"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdIAgree As System.Windows.Forms.Button
    Friend WithEvents lblGuidelines As System.Windows.Forms.Label
End Class
