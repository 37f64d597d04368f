Partial Class frmDateRange
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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
    Friend WithEvents chkBSE As System.Windows.Forms.CheckBox
    Friend WithEvents chkNSE As System.Windows.Forms.CheckBox
    Friend WithEvents chkCommodities As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblFirstDate As System.Windows.Forms.Label
    Friend WithEvents txtFirstDate As BELRATO.DateControl
    Friend WithEvents txtLastDate As BELRATO.DateControl
    Friend WithEvents lblLastDate As System.Windows.Forms.Label
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFirstDate = New System.Windows.Forms.Label()
        Me.txtFirstDate = New BELRATO.DateControl()
        Me.txtLastDate = New BELRATO.DateControl()
        Me.lblLastDate = New System.Windows.Forms.Label()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.chkBSE = New System.Windows.Forms.CheckBox()
        Me.chkNSE = New System.Windows.Forms.CheckBox()
        Me.chkCommodities = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblFirstDate
        '
        Me.lblFirstDate.AutoSize = True
        Me.lblFirstDate.Location = New System.Drawing.Point(4, 4)
        Me.lblFirstDate.Name = "lblFirstDate"
        Me.lblFirstDate.Size = New System.Drawing.Size(50, 13)
        Me.lblFirstDate.TabIndex = 0
        Me.lblFirstDate.Text = "&First date"
        '
        'txtFirstDate
        '
        Me.txtFirstDate.Location = New System.Drawing.Point(76, 4)
        Me.txtFirstDate.Name = "txtFirstDate"
        Me.txtFirstDate.seperater = "."
        Me.txtFirstDate.Size = New System.Drawing.Size(89, 20)
        Me.txtFirstDate.TabIndex = 1
        '
        'txtLastDate
        '
        Me.txtLastDate.Location = New System.Drawing.Point(76, 28)
        Me.txtLastDate.Name = "txtLastDate"
        Me.txtLastDate.seperater = "."
        Me.txtLastDate.Size = New System.Drawing.Size(89, 20)
        Me.txtLastDate.TabIndex = 3
        '
        'lblLastDate
        '
        Me.lblLastDate.AutoSize = True
        Me.lblLastDate.Location = New System.Drawing.Point(4, 28)
        Me.lblLastDate.Name = "lblLastDate"
        Me.lblLastDate.Size = New System.Drawing.Size(51, 13)
        Me.lblLastDate.TabIndex = 2
        Me.lblLastDate.Text = "&Last date"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(12, 56)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpen.TabIndex = 7
        Me.cmdOpen.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(92, 56)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        '
        'chkBSE
        '
        Me.chkBSE.AutoSize = True
        Me.chkBSE.Checked = True
        Me.chkBSE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBSE.Location = New System.Drawing.Point(190, 4)
        Me.chkBSE.Name = "chkBSE"
        Me.chkBSE.Size = New System.Drawing.Size(88, 17)
        Me.chkBSE.TabIndex = 9
        Me.chkBSE.Text = "Process BSE"
        Me.chkBSE.UseVisualStyleBackColor = True
        '
        'chkNSE
        '
        Me.chkNSE.AutoSize = True
        Me.chkNSE.Checked = True
        Me.chkNSE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNSE.Location = New System.Drawing.Point(190, 24)
        Me.chkNSE.Name = "chkNSE"
        Me.chkNSE.Size = New System.Drawing.Size(89, 17)
        Me.chkNSE.TabIndex = 10
        Me.chkNSE.Text = "Process NSE"
        Me.chkNSE.UseVisualStyleBackColor = True
        '
        'chkCommodities
        '
        Me.chkCommodities.AutoSize = True
        Me.chkCommodities.Checked = True
        Me.chkCommodities.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCommodities.Location = New System.Drawing.Point(190, 47)
        Me.chkCommodities.Name = "chkCommodities"
        Me.chkCommodities.Size = New System.Drawing.Size(126, 17)
        Me.chkCommodities.TabIndex = 11
        Me.chkCommodities.Text = "Process Commodities"
        Me.chkCommodities.UseVisualStyleBackColor = True
        '
        'frmDateRange
        '
        Me.AcceptButton = Me.cmdOpen
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(175, 83)
        Me.Controls.Add(Me.chkCommodities)
        Me.Controls.Add(Me.chkNSE)
        Me.Controls.Add(Me.chkBSE)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtLastDate)
        Me.Controls.Add(Me.lblLastDate)
        Me.Controls.Add(Me.lblFirstDate)
        Me.Controls.Add(Me.txtFirstDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDateRange"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Date Range"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
