<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFendadexDashboard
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbPositional = New System.Windows.Forms.RadioButton()
        Me.rbInvestor = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboGroups = New System.Windows.Forms.ComboBox()
        Me.lvStocks = New System.Windows.Forms.ListView()
        Me.colSymbol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colClose = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSTTrend = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMTTrend = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLTTrend = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStrength = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdOpenChart = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select your profile"
        '
        'rbPositional
        '
        Me.rbPositional.AutoSize = True
        Me.rbPositional.Checked = True
        Me.rbPositional.Location = New System.Drawing.Point(15, 35)
        Me.rbPositional.Name = "rbPositional"
        Me.rbPositional.Size = New System.Drawing.Size(104, 17)
        Me.rbPositional.TabIndex = 1
        Me.rbPositional.TabStop = True
        Me.rbPositional.Text = "Positional Trader"
        Me.rbPositional.UseVisualStyleBackColor = True
        '
        'rbInvestor
        '
        Me.rbInvestor.AutoSize = True
        Me.rbInvestor.Location = New System.Drawing.Point(144, 35)
        Me.rbInvestor.Name = "rbInvestor"
        Me.rbInvestor.Size = New System.Drawing.Size(169, 17)
        Me.rbInvestor.TabIndex = 2
        Me.rbInvestor.Text = "Investor (6 months and above)"
        Me.rbInvestor.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(404, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Stock group"
        '
        'cboGroups
        '
        Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroups.FormattingEnabled = True
        Me.cboGroups.Location = New System.Drawing.Point(407, 34)
        Me.cboGroups.MaxDropDownItems = 15
        Me.cboGroups.Name = "cboGroups"
        Me.cboGroups.Size = New System.Drawing.Size(230, 21)
        Me.cboGroups.TabIndex = 4
        '
        'lvStocks
        '
        Me.lvStocks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSymbol, Me.colName, Me.colClose, Me.colSTTrend, Me.colMTTrend, Me.colLTTrend, Me.colStrength, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvStocks.FullRowSelect = True
        Me.lvStocks.GridLines = True
        Me.lvStocks.HideSelection = False
        Me.lvStocks.Location = New System.Drawing.Point(15, 72)
        Me.lvStocks.MultiSelect = False
        Me.lvStocks.Name = "lvStocks"
        Me.lvStocks.Size = New System.Drawing.Size(794, 515)
        Me.lvStocks.TabIndex = 5
        Me.lvStocks.UseCompatibleStateImageBehavior = False
        Me.lvStocks.View = System.Windows.Forms.View.Details
        '
        'colSymbol
        '
        Me.colSymbol.Text = "Symbol"
        Me.colSymbol.Width = 100
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 150
        '
        'colClose
        '
        Me.colClose.Text = "Close"
        Me.colClose.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colClose.Width = 80
        '
        'colSTTrend
        '
        Me.colSTTrend.Text = "Short term trend"
        Me.colSTTrend.Width = 130
        '
        'colMTTrend
        '
        Me.colMTTrend.Text = "Medium term trend"
        Me.colMTTrend.Width = 130
        '
        'colLTTrend
        '
        Me.colLTTrend.Text = "Long term trend"
        Me.colLTTrend.Width = 130
        '
        'colStrength
        '
        Me.colStrength.Text = "Strength"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ema5"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "ema13"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ema26"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(815, 9)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdOpenChart
        '
        Me.cmdOpenChart.Location = New System.Drawing.Point(815, 72)
        Me.cmdOpenChart.Name = "cmdOpenChart"
        Me.cmdOpenChart.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpenChart.TabIndex = 7
        Me.cmdOpenChart.Text = "Open Chart"
        Me.cmdOpenChart.UseVisualStyleBackColor = True
        '
        'frmFendadexDashboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 599)
        Me.Controls.Add(Me.cmdOpenChart)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lvStocks)
        Me.Controls.Add(Me.cboGroups)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rbInvestor)
        Me.Controls.Add(Me.rbPositional)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmFendadexDashboard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENDADEX Trend Dashboard"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents rbPositional As RadioButton
    Friend WithEvents rbInvestor As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents cboGroups As ComboBox
    Friend WithEvents lvStocks As ListView
    Friend WithEvents colSymbol As ColumnHeader
    Friend WithEvents colClose As ColumnHeader
    Friend WithEvents colSTTrend As ColumnHeader
    Friend WithEvents colMTTrend As ColumnHeader
    Friend WithEvents colLTTrend As ColumnHeader
    Friend WithEvents colStrength As ColumnHeader
    Friend WithEvents cmdClose As Button
    Friend WithEvents colName As ColumnHeader
    Friend WithEvents cmdOpenChart As Button
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
End Class
