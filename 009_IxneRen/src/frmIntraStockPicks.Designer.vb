<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntraStockPicks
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
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.lvPicks = New System.Windows.Forms.ListView()
        Me.colTime = New System.Windows.Forms.ColumnHeader()
        Me.colStock = New System.Windows.Forms.ColumnHeader()
        Me.colView = New System.Windows.Forms.ColumnHeader()
        Me.colPriceRange = New System.Windows.Forms.ColumnHeader()
        Me.colStopLoss = New System.Windows.Forms.ColumnHeader()
        Me.colPB50Pct = New System.Windows.Forms.ColumnHeader()
        Me.colPB25Pct = New System.Windows.Forms.ColumnHeader()
        Me.colSQ100Pct = New System.Windows.Forms.ColumnHeader()
        Me.colRemarks = New System.Windows.Forms.ColumnHeader()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Location = New System.Drawing.Point(8, 8)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(75, 23)
        Me.cmdRefresh.TabIndex = 0
        Me.cmdRefresh.Text = "Refresh"
        '
        'lvPicks
        '
        Me.lvPicks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvPicks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTime, Me.colStock, Me.colView, Me.colPriceRange, Me.colStopLoss, Me.colPB50Pct, Me.colPB25Pct, Me.colSQ100Pct, Me.colRemarks})
        Me.lvPicks.FullRowSelect = True
        Me.lvPicks.Location = New System.Drawing.Point(8, 36)
        Me.lvPicks.Name = "lvPicks"
        Me.lvPicks.Size = New System.Drawing.Size(784, 330)
        Me.lvPicks.TabIndex = 1
        Me.lvPicks.View = System.Windows.Forms.View.Details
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
        'colView
        '
        Me.colView.Text = "View"
        Me.colView.Width = 60
        '
        'colPriceRange
        '
        Me.colPriceRange.Text = "Price Range"
        Me.colPriceRange.Width = 90
        '
        'colStopLoss
        '
        Me.colStopLoss.Text = "Stop Loss"
        Me.colStopLoss.Width = 70
        '
        'colPB50Pct
        '
        Me.colPB50Pct.Text = "PB 50%"
        Me.colPB50Pct.Width = 60
        '
        'colPB25Pct
        '
        Me.colPB25Pct.Text = "PB 25%"
        Me.colPB25Pct.Width = 60
        '
        'colSQ100Pct
        '
        Me.colSQ100Pct.Text = "SQ 100%"
        Me.colSQ100Pct.Width = 60
        '
        'colRemarks
        '
        Me.colRemarks.Text = "Remarks"
        Me.colRemarks.Width = 200
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(8, 372)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(784, 16)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'frmIntraStockPicks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 394)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lvPicks)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Name = "frmIntraStockPicks"
        Me.Text = "Intraday Stock Picks"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents lvPicks As System.Windows.Forms.ListView
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStock As System.Windows.Forms.ColumnHeader
    Friend WithEvents colView As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPriceRange As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStopLoss As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPB50Pct As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPB25Pct As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSQ100Pct As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRemarks As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
