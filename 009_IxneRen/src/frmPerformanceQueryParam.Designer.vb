<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPerformanceQueryParam
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblFirstDate As System.Windows.Forms.Label
    Friend WithEvents txtFirstDate As BELRATO.DateControl
    Friend WithEvents lblVolume As System.Windows.Forms.Label
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents txtVolume As System.Windows.Forms.TextBox
    Friend WithEvents txtFirstTime As BELRATO.TimeControl
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFirstDate = New System.Windows.Forms.Label
        Me.txtFirstDate = New BELRATO.DateControl
        Me.lblVolume = New System.Windows.Forms.Label
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.txtVolume = New System.Windows.Forms.TextBox
        Me.txtFirstTime = New BELRATO.TimeControl
        Me.SuspendLayout()
        '
        'lblFirstDate
        '
        Me.lblFirstDate.AutoSize = True
        Me.lblFirstDate.Location = New System.Drawing.Point(4, 4)
        Me.lblFirstDate.Name = "lblFirstDate"
        Me.lblFirstDate.Size = New System.Drawing.Size(81, 13)
        Me.lblFirstDate.TabIndex = 0
        Me.lblFirstDate.Text = "Reference date"
        '
        'txtFirstDate
        '
        Me.txtFirstDate.Location = New System.Drawing.Point(98, 4)
        Me.txtFirstDate.Name = "txtFirstDate"
        Me.txtFirstDate.seperater = "."
        Me.txtFirstDate.Size = New System.Drawing.Size(89, 20)
        Me.txtFirstDate.TabIndex = 1
        '
        'lblVolume
        '
        Me.lblVolume.AutoSize = True
        Me.lblVolume.Location = New System.Drawing.Point(4, 28)
        Me.lblVolume.Name = "lblVolume"
        Me.lblVolume.Size = New System.Drawing.Size(42, 13)
        Me.lblVolume.TabIndex = 3
        Me.lblVolume.Text = "Volume"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(71, 52)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpen.TabIndex = 5
        Me.cmdOpen.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(151, 52)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'txtVolume
        '
        Me.txtVolume.Location = New System.Drawing.Point(98, 26)
        Me.txtVolume.Name = "txtVolume"
        Me.txtVolume.Size = New System.Drawing.Size(128, 20)
        Me.txtVolume.TabIndex = 4
        '
        'txtFirstTime
        '
        Me.txtFirstTime.Location = New System.Drawing.Point(187, 4)
        Me.txtFirstTime.Name = "txtFirstTime"
        Me.txtFirstTime.Size = New System.Drawing.Size(39, 20)
        Me.txtFirstTime.TabIndex = 2
        '
        'frmPerformanceQueryParam
        '
        Me.AcceptButton = Me.cmdOpen
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(228, 83)
        Me.Controls.Add(Me.txtFirstTime)
        Me.Controls.Add(Me.txtVolume)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblVolume)
        Me.Controls.Add(Me.lblFirstDate)
        Me.Controls.Add(Me.txtFirstDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPerformanceQueryParam"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Query Parameter"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
