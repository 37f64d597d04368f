<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PivotPointPerformance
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
        Me.lvGroupItems = New System.Windows.Forms.ListView()
        Me.Symbol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StockName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ClosingPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colView = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cboGroups = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.txtFirstDate = New BELRATO.DateControl()
        Me.cmdLoad = New System.Windows.Forms.Button()
        Me.cmdCalcPerformance = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdCopy2Clip = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lvGroupItems
        '
        Me.lvGroupItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Symbol, Me.StockName, Me.ClosingPrice, Me.colView, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lvGroupItems.FullRowSelect = True
        Me.lvGroupItems.GridLines = True
        Me.lvGroupItems.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvGroupItems.HideSelection = False
        Me.lvGroupItems.Location = New System.Drawing.Point(-1, 28)
        Me.lvGroupItems.Name = "lvGroupItems"
        Me.lvGroupItems.Size = New System.Drawing.Size(1003, 452)
        Me.lvGroupItems.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvGroupItems.TabIndex = 14
        Me.lvGroupItems.UseCompatibleStateImageBehavior = False
        Me.lvGroupItems.View = System.Windows.Forms.View.Details
        '
        'Symbol
        '
        Me.Symbol.Text = "Symbol"
        Me.Symbol.Width = 70
        '
        'StockName
        '
        Me.StockName.Text = "Name"
        Me.StockName.Width = 120
        '
        'ClosingPrice
        '
        Me.ClosingPrice.Text = "Close"
        '
        'colView
        '
        Me.colView.Text = "View"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "View Price"
        Me.ColumnHeader1.Width = 70
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Stop Loss"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Target 1"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Target 2"
        '
        'cboGroups
        '
        Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroups.FormattingEnabled = True
        Me.cboGroups.Location = New System.Drawing.Point(110, 1)
        Me.cboGroups.Name = "cboGroups"
        Me.cboGroups.Size = New System.Drawing.Size(173, 21)
        Me.cboGroups.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Stock Groups"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(289, 8)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(30, 13)
        Me.lblDate.TabIndex = 19
        Me.lblDate.Text = "Date"
        '
        'txtFirstDate
        '
        Me.txtFirstDate.Location = New System.Drawing.Point(345, 3)
        Me.txtFirstDate.Name = "txtFirstDate"
        Me.txtFirstDate.seperater = "."
        Me.txtFirstDate.Size = New System.Drawing.Size(89, 20)
        Me.txtFirstDate.TabIndex = 20
        '
        'cmdLoad
        '
        Me.cmdLoad.Location = New System.Drawing.Point(449, 3)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(75, 23)
        Me.cmdLoad.TabIndex = 21
        Me.cmdLoad.Text = "Load Data"
        Me.cmdLoad.UseVisualStyleBackColor = True
        '
        'cmdCalcPerformance
        '
        Me.cmdCalcPerformance.Location = New System.Drawing.Point(530, 3)
        Me.cmdCalcPerformance.Name = "cmdCalcPerformance"
        Me.cmdCalcPerformance.Size = New System.Drawing.Size(133, 23)
        Me.cmdCalcPerformance.TabIndex = 22
        Me.cmdCalcPerformance.Text = "Calculate Performance"
        Me.cmdCalcPerformance.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(927, 486)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 23
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Executed Y/N"
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Exec Price"
        Me.ColumnHeader6.Width = 70
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Exec Time"
        Me.ColumnHeader7.Width = 70
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "T/SL"
        Me.ColumnHeader8.Width = 40
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "T/SL Price"
        Me.ColumnHeader9.Width = 80
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "T/SL Time"
        Me.ColumnHeader10.Width = 70
        '
        'cmdCopy2Clip
        '
        Me.cmdCopy2Clip.Location = New System.Drawing.Point(-1, 486)
        Me.cmdCopy2Clip.Name = "cmdCopy2Clip"
        Me.cmdCopy2Clip.Size = New System.Drawing.Size(194, 23)
        Me.cmdCopy2Clip.TabIndex = 32
        Me.cmdCopy2Clip.Tag = "Copy the portfolio information to clipboard for pasting in Excel"
        Me.cmdCopy2Clip.Text = "Copy to Clipboard"
        Me.cmdCopy2Clip.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(670, 9)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(16, 13)
        Me.lblStatus.TabIndex = 33
        Me.lblStatus.Text = "..."
        '
        'PivotPointPerformance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 511)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdCopy2Clip)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdCalcPerformance)
        Me.Controls.Add(Me.cmdLoad)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.txtFirstDate)
        Me.Controls.Add(Me.cboGroups)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lvGroupItems)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PivotPointPerformance"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pivot Point Performance"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvGroupItems As System.Windows.Forms.ListView
    Friend WithEvents Symbol As System.Windows.Forms.ColumnHeader
    Friend WithEvents StockName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ClosingPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboGroups As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents colView As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents txtFirstDate As BELRATO.DateControl
    Friend WithEvents cmdLoad As System.Windows.Forms.Button
    Friend WithEvents cmdCalcPerformance As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdCopy2Clip As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
