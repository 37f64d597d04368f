<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExplorerParam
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboPeriodicity As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblParamName As System.Windows.Forms.Label
    Friend WithEvents txtEntry As System.Windows.Forms.TextBox
    Friend WithEvents txtDate As BELRATO.DateControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblParamName = New System.Windows.Forms.Label()
        Me.cboPeriodicity = New System.Windows.Forms.ComboBox()
        Me.txtEntry = New System.Windows.Forms.TextBox()
        Me.txtDate = New BELRATO.DateControl()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(152, 152)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        '
        'lblParamName
        '
        Me.lblParamName.AutoSize = True
        Me.lblParamName.Location = New System.Drawing.Point(4, 4)
        Me.lblParamName.Name = "lblParamName"
        Me.lblParamName.Size = New System.Drawing.Size(57, 16)
        Me.lblParamName.TabIndex = 1
        Me.lblParamName.Text = "Periodicity"
        '
        'cboPeriodicity
        '
        Me.cboPeriodicity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeriodicity.Location = New System.Drawing.Point(68, 4)
        Me.cboPeriodicity.Name = "cboPeriodicity"
        Me.cboPeriodicity.Size = New System.Drawing.Size(116, 21)
        Me.cboPeriodicity.TabIndex = 8
        '
        'txtEntry
        '
        Me.txtEntry.Location = New System.Drawing.Point(164, 64)
        Me.txtEntry.Name = "txtEntry"
        Me.txtEntry.Size = New System.Drawing.Size(116, 20)
        Me.txtEntry.TabIndex = 9
        Me.txtEntry.Text = ""
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(68, 32)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.seperater = "."
        Me.txtDate.Size = New System.Drawing.Size(89, 20)
        Me.txtDate.TabIndex = 10
        '
        'frmExplorerParam
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(322, 187)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.txtEntry)
        Me.Controls.Add(Me.cboPeriodicity)
        Me.Controls.Add(Me.lblParamName)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExplorerParam"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Explore Parameters"
        Me.ResumeLayout(False)

    End Sub

End Class
