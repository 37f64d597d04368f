<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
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
    Friend WithEvents chkHideClosedPositions As System.Windows.Forms.CheckBox
    Friend WithEvents txtLastDate As BELRATO.DateControl
    Friend WithEvents lblLastDate As System.Windows.Forms.Label
    Friend WithEvents lblFirstDate As System.Windows.Forms.Label
    Friend WithEvents txtFirstDate As BELRATO.DateControl
    Friend WithEvents cmdView As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdExport = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdView = New System.Windows.Forms.Button
        Me.chkHideClosedPositions = New System.Windows.Forms.CheckBox
        Me.txtLastDate = New BELRATO.DateControl
        Me.lblLastDate = New System.Windows.Forms.Label
        Me.lblFirstDate = New System.Windows.Forms.Label
        Me.txtFirstDate = New BELRATO.DateControl
        Me.SuspendLayout()
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(171, 79)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(75, 23)
        Me.cmdExport.TabIndex = 8
        Me.cmdExport.Text = "&Export"
        Me.cmdExport.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(251, 79)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(170, 79)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(75, 23)
        Me.cmdView.TabIndex = 5
        Me.cmdView.Text = "&View"
        '
        'chkHideClosedPositions
        '
        Me.chkHideClosedPositions.AutoSize = True
        Me.chkHideClosedPositions.Location = New System.Drawing.Point(7, 47)
        Me.chkHideClosedPositions.Name = "chkHideClosedPositions"
        Me.chkHideClosedPositions.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkHideClosedPositions.Size = New System.Drawing.Size(128, 17)
        Me.chkHideClosedPositions.TabIndex = 4
        Me.chkHideClosedPositions.Text = "Hide Closed Positions"
        Me.chkHideClosedPositions.UseVisualStyleBackColor = True
        '
        'txtLastDate
        '
        Me.txtLastDate.Location = New System.Drawing.Point(251, 12)
        Me.txtLastDate.Name = "txtLastDate"
        Me.txtLastDate.seperater = "."
        Me.txtLastDate.Size = New System.Drawing.Size(89, 20)
        Me.txtLastDate.TabIndex = 3
        '
        'lblLastDate
        '
        Me.lblLastDate.AutoSize = True
        Me.lblLastDate.Location = New System.Drawing.Point(171, 12)
        Me.lblLastDate.Name = "lblLastDate"
        Me.lblLastDate.Size = New System.Drawing.Size(51, 13)
        Me.lblLastDate.TabIndex = 2
        Me.lblLastDate.Text = "&Last date"
        '
        'lblFirstDate
        '
        Me.lblFirstDate.AutoSize = True
        Me.lblFirstDate.Location = New System.Drawing.Point(4, 12)
        Me.lblFirstDate.Name = "lblFirstDate"
        Me.lblFirstDate.Size = New System.Drawing.Size(50, 13)
        Me.lblFirstDate.TabIndex = 0
        Me.lblFirstDate.Text = "&First date"
        '
        'txtFirstDate
        '
        Me.txtFirstDate.Location = New System.Drawing.Point(76, 12)
        Me.txtFirstDate.Name = "txtFirstDate"
        Me.txtFirstDate.seperater = "."
        Me.txtFirstDate.Size = New System.Drawing.Size(89, 20)
        Me.txtFirstDate.TabIndex = 1
        '
        'frmReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(338, 109)
        Me.Controls.Add(Me.txtLastDate)
        Me.Controls.Add(Me.lblLastDate)
        Me.Controls.Add(Me.lblFirstDate)
        Me.Controls.Add(Me.txtFirstDate)
        Me.Controls.Add(Me.chkHideClosedPositions)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
