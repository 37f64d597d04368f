<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockDataView
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dgData As System.Windows.Forms.DataGridView
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOpen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHigh As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLow As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClose As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblStockAct As Label
    Friend WithEvents Label1 As Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgData = New System.Windows.Forms.DataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOpen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHigh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClose = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblStockAct = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(665, 445)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 441)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(525, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Using mouse or keyboard, select the data that you wish to copy and press Ctrl-C t" &
    "o copy the same to clipboard"
        '
        'dgData
        '
        Me.dgData.AllowUserToAddRows = False
        Me.dgData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colOpen, Me.colHigh, Me.colLow, Me.colClose, Me.colVol, Me.colOI})
        Me.dgData.Location = New System.Drawing.Point(2, 28)
        Me.dgData.Name = "dgData"
        Me.dgData.Size = New System.Drawing.Size(747, 410)
        Me.dgData.TabIndex = 5
        '
        'colDate
        '
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        '
        'colOpen
        '
        Me.colOpen.HeaderText = "Open"
        Me.colOpen.Name = "colOpen"
        '
        'colHigh
        '
        Me.colHigh.HeaderText = "High"
        Me.colHigh.Name = "colHigh"
        '
        'colLow
        '
        Me.colLow.HeaderText = "Low"
        Me.colLow.Name = "colLow"
        '
        'colClose
        '
        Me.colClose.HeaderText = "Close"
        Me.colClose.Name = "colClose"
        '
        'colVol
        '
        Me.colVol.HeaderText = "Volume"
        Me.colVol.Name = "colVol"
        '
        'colOI
        '
        Me.colOI.HeaderText = "Open Interest"
        Me.colOI.Name = "colOI"
        '
        'lblStockAct
        '
        Me.lblStockAct.AutoSize = True
        Me.lblStockAct.ForeColor = System.Drawing.Color.Blue
        Me.lblStockAct.Location = New System.Drawing.Point(46, 9)
        Me.lblStockAct.Name = "lblStockAct"
        Me.lblStockAct.Size = New System.Drawing.Size(0, 13)
        Me.lblStockAct.TabIndex = 9
        Me.lblStockAct.UseMnemonic = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Stock"
        '
        'frmStockDataView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(753, 471)
        Me.Controls.Add(Me.lblStockAct)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStockDataView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "View Data"
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
