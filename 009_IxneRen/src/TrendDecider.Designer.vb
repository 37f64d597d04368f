<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrendDecider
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
        Me.lvStocks = New System.Windows.Forms.ListView()
        Me.colStockCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStockName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colClose = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIndicator = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colView = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStopLost = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colT1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colT2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRemarks = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvStocks
        '
        Me.lvStocks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStockCode, Me.colStockName, Me.colDate, Me.colClose, Me.colIndicator, Me.colView, Me.colStopLost, Me.colT1, Me.colT2, Me.colRemarks})
        Me.lvStocks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvStocks.FullRowSelect = True
        Me.lvStocks.GridLines = True
        Me.lvStocks.HideSelection = False
        Me.lvStocks.Location = New System.Drawing.Point(0, 0)
        Me.lvStocks.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lvStocks.MultiSelect = False
        Me.lvStocks.Name = "lvStocks"
        Me.lvStocks.Size = New System.Drawing.Size(1220, 608)
        Me.lvStocks.TabIndex = 0
        Me.lvStocks.UseCompatibleStateImageBehavior = False
        Me.lvStocks.View = System.Windows.Forms.View.Details
        '
        'colStockCode
        '
        Me.colStockCode.Text = "Stock Code"
        Me.colStockCode.Width = 100
        '
        'colStockName
        '
        Me.colStockName.Text = "Stock Name"
        Me.colStockName.Width = 150
        '
        'colDate
        '
        Me.colDate.Text = "Date"
        Me.colDate.Width = 80
        '
        'colClose
        '
        Me.colClose.Text = "Close"
        Me.colClose.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colIndicator
        '
        Me.colIndicator.Text = "Indicator"
        Me.colIndicator.Width = 80
        '
        'colView
        '
        Me.colView.Text = "View"
        Me.colView.Width = 150
        '
        'colStopLost
        '
        Me.colStopLost.Text = "Stop Loss"
        Me.colStopLost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colT1
        '
        Me.colT1.Text = "Target 1"
        Me.colT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colT2
        '
        Me.colT2.Text = "Target 2"
        Me.colT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colRemarks
        '
        Me.colRemarks.Text = "Remarks"
        Me.colRemarks.Width = 100
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdClose.Location = New System.Drawing.Point(1120, 0)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 37)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvStocks)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1220, 608)
        Me.Panel1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.cmdClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 571)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1220, 37)
        Me.Panel2.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(164, 37)
        Me.Button1.TabIndex = 108
        Me.Button1.Text = "Copy to Clipboard"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TrendDecider
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(1220, 608)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MinimizeBox = False
        Me.Name = "TrendDecider"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trend Assist"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
   Friend WithEvents lvStocks As System.Windows.Forms.ListView
   Friend WithEvents colStockCode As System.Windows.Forms.ColumnHeader
   Friend WithEvents colStockName As System.Windows.Forms.ColumnHeader
   Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
   Friend WithEvents colClose As System.Windows.Forms.ColumnHeader
   Friend WithEvents colIndicator As System.Windows.Forms.ColumnHeader
   Friend WithEvents colView As System.Windows.Forms.ColumnHeader
   Friend WithEvents colStopLost As System.Windows.Forms.ColumnHeader
   Friend WithEvents colT1 As System.Windows.Forms.ColumnHeader
   Friend WithEvents colT2 As System.Windows.Forms.ColumnHeader
   Friend WithEvents colRemarks As System.Windows.Forms.ColumnHeader
   Friend WithEvents cmdClose As System.Windows.Forms.Button
   Friend WithEvents Panel1 As System.Windows.Forms.Panel
   Friend WithEvents Panel2 As System.Windows.Forms.Panel
   Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
