<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTM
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboSystem = New System.Windows.Forms.ComboBox()
        Me.cmdStartStop = New System.Windows.Forms.Button()
        Me.lvSignals = New System.Windows.Forms.ListView()
        Me.colTime = New System.Windows.Forms.ColumnHeader()
        Me.colStock = New System.Windows.Forms.ColumnHeader()
        Me.colClose = New System.Windows.Forms.ColumnHeader()
        Me.colSignal = New System.Windows.Forms.ColumnHeader()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cboSystem
        '
        Me.cboSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSystem.Location = New System.Drawing.Point(8, 8)
        Me.cboSystem.Name = "cboSystem"
        Me.cboSystem.Size = New System.Drawing.Size(200, 21)
        Me.cboSystem.TabIndex = 0
        '
        'cmdStartStop
        '
        Me.cmdStartStop.Location = New System.Drawing.Point(216, 7)
        Me.cmdStartStop.Name = "cmdStartStop"
        Me.cmdStartStop.Size = New System.Drawing.Size(75, 23)
        Me.cmdStartStop.TabIndex = 1
        Me.cmdStartStop.Text = "Start"
        '
        'lvSignals
        '
        Me.lvSignals.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvSignals.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTime, Me.colStock, Me.colClose, Me.colSignal})
        Me.lvSignals.FullRowSelect = True
        Me.lvSignals.Location = New System.Drawing.Point(8, 36)
        Me.lvSignals.Name = "lvSignals"
        Me.lvSignals.Size = New System.Drawing.Size(300, 220)
        Me.lvSignals.TabIndex = 2
        Me.lvSignals.View = System.Windows.Forms.View.Details
        '
        'colTime
        '
        Me.colTime.Text = "Time"
        Me.colTime.Width = 50
        '
        'colStock
        '
        Me.colStock.Text = "Stock"
        Me.colStock.Width = 110
        '
        'colClose
        '
        Me.colClose.Text = "Close"
        Me.colClose.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colClose.Width = 70
        '
        'colSignal
        '
        Me.colSignal.Text = "Signal"
        Me.colSignal.Width = 50
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Location = New System.Drawing.Point(8, 262)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(300, 16)
        Me.lblStatus.TabIndex = 3
        '
        'frmTM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 284)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lvSignals)
        Me.Controls.Add(Me.cmdStartStop)
        Me.Controls.Add(Me.cboSystem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmTM"
        Me.Text = "Trading System Monitor"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboSystem As System.Windows.Forms.ComboBox
    Friend WithEvents cmdStartStop As System.Windows.Forms.Button
    Friend WithEvents lvSignals As System.Windows.Forms.ListView
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStock As System.Windows.Forms.ColumnHeader
    Friend WithEvents colClose As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSignal As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
