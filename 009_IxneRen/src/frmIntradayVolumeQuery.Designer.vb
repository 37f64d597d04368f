<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntradayVolumeQuery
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPeriod = New System.Windows.Forms.TextBox()
        Me.cmdExecute = New System.Windows.Forms.Button()
        Me.lvResult = New System.Windows.Forms.ListView()
        Me.colStock = New System.Windows.Forms.ColumnHeader()
        Me.colClose = New System.Windows.Forms.ColumnHeader()
        Me.colVolume = New System.Windows.Forms.ColumnHeader()
        Me.colAvgVolume = New System.Windows.Forms.ColumnHeader()
        Me.colDifference = New System.Windows.Forms.ColumnHeader()
        Me.colDifferencePct = New System.Windows.Forms.ColumnHeader()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Period"
        '
        'txtPeriod
        '
        Me.txtPeriod.Location = New System.Drawing.Point(60, 8)
        Me.txtPeriod.Name = "txtPeriod"
        Me.txtPeriod.Size = New System.Drawing.Size(50, 20)
        Me.txtPeriod.TabIndex = 1
        Me.txtPeriod.Text = "10"
        '
        'cmdExecute
        '
        Me.cmdExecute.Location = New System.Drawing.Point(118, 6)
        Me.cmdExecute.Name = "cmdExecute"
        Me.cmdExecute.Size = New System.Drawing.Size(75, 23)
        Me.cmdExecute.TabIndex = 2
        Me.cmdExecute.Text = "Execute"
        '
        'lvResult
        '
        Me.lvResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvResult.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStock, Me.colClose, Me.colVolume, Me.colAvgVolume, Me.colDifference, Me.colDifferencePct})
        Me.lvResult.FullRowSelect = True
        Me.lvResult.Location = New System.Drawing.Point(8, 36)
        Me.lvResult.Name = "lvResult"
        Me.lvResult.Size = New System.Drawing.Size(520, 250)
        Me.lvResult.TabIndex = 3
        Me.lvResult.View = System.Windows.Forms.View.Details
        '
        'colStock
        '
        Me.colStock.Text = "Stock"
        Me.colStock.Width = 100
        '
        'colClose
        '
        Me.colClose.Text = "Close"
        Me.colClose.Width = 70
        '
        'colVolume
        '
        Me.colVolume.Text = "Volume"
        Me.colVolume.Width = 80
        '
        'colAvgVolume
        '
        Me.colAvgVolume.Text = "Avg. Volume"
        Me.colAvgVolume.Width = 80
        '
        'colDifference
        '
        Me.colDifference.Text = "Difference"
        Me.colDifference.Width = 80
        '
        'colDifferencePct
        '
        Me.colDifferencePct.Text = "Difference %"
        Me.colDifferencePct.Width = 80
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(8, 292)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(520, 16)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'frmIntradayVolumeQuery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 314)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lvResult)
        Me.Controls.Add(Me.cmdExecute)
        Me.Controls.Add(Me.txtPeriod)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmIntradayVolumeQuery"
        Me.Text = "Intraday Volume Query"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPeriod As System.Windows.Forms.TextBox
    Friend WithEvents cmdExecute As System.Windows.Forms.Button
    Friend WithEvents lvResult As System.Windows.Forms.ListView
    Friend WithEvents colStock As System.Windows.Forms.ColumnHeader
    Friend WithEvents colClose As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVolume As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAvgVolume As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDifference As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDifferencePct As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
