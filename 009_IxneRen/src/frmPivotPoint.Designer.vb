<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPivotPoint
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
        Me.cboGroups = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lvGroupItems = New System.Windows.Forms.ListView()
        Me.Symbol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StockName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Path = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ClosingPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TrendDecider = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.R1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.R2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CMPDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRemarks = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdUpload = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.txtFirstDate = New BELRATO.DateControl()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdAddRemark = New System.Windows.Forms.Button()
        Me.cmdClearRemark = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cboGroups
        '
        Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroups.FormattingEnabled = True
        Me.cboGroups.Location = New System.Drawing.Point(110, 3)
        Me.cboGroups.Name = "cboGroups"
        Me.cboGroups.Size = New System.Drawing.Size(173, 21)
        Me.cboGroups.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Stock Groups"
        '
        'lvGroupItems
        '
        Me.lvGroupItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Symbol, Me.StockName, Me.Path, Me.ClosingPrice, Me.S2, Me.S1, Me.TrendDecider, Me.R1, Me.R2, Me.CMPDate, Me.colRemarks})
        Me.lvGroupItems.FullRowSelect = True
        Me.lvGroupItems.GridLines = True
        Me.lvGroupItems.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvGroupItems.HideSelection = False
        Me.lvGroupItems.Location = New System.Drawing.Point(5, 30)
        Me.lvGroupItems.Name = "lvGroupItems"
        Me.lvGroupItems.Size = New System.Drawing.Size(917, 452)
        Me.lvGroupItems.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvGroupItems.TabIndex = 13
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
        Me.StockName.Width = 250
        '
        'Path
        '
        Me.Path.Text = "Path"
        Me.Path.Width = 0
        '
        'ClosingPrice
        '
        Me.ClosingPrice.Text = "Close"
        '
        'S2
        '
        Me.S2.Text = "Support 2"
        '
        'S1
        '
        Me.S1.Text = "Support 1"
        '
        'TrendDecider
        '
        Me.TrendDecider.Text = "Trend Decider"
        Me.TrendDecider.Width = 80
        '
        'R1
        '
        Me.R1.Text = "Resistance 1"
        Me.R1.Width = 80
        '
        'R2
        '
        Me.R2.Text = "Resistance 2"
        Me.R2.Width = 80
        '
        'CMPDate
        '
        Me.CMPDate.Text = "Date"
        '
        'colRemarks
        '
        Me.colRemarks.Text = "Remarks"
        Me.colRemarks.Width = 150
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(925, 488)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdUpload
        '
        Me.cmdUpload.Location = New System.Drawing.Point(848, 488)
        Me.cmdUpload.Name = "cmdUpload"
        Me.cmdUpload.Size = New System.Drawing.Size(75, 23)
        Me.cmdUpload.TabIndex = 15
        Me.cmdUpload.Text = "Upload"
        Me.cmdUpload.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(2, 493)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(16, 13)
        Me.lblStatus.TabIndex = 16
        Me.lblStatus.Text = "..."
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(697, 493)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(30, 13)
        Me.lblDate.TabIndex = 17
        Me.lblDate.Text = "Date"
        '
        'txtFirstDate
        '
        Me.txtFirstDate.Location = New System.Drawing.Point(753, 488)
        Me.txtFirstDate.Name = "txtFirstDate"
        Me.txtFirstDate.seperater = "."
        Me.txtFirstDate.Size = New System.Drawing.Size(89, 20)
        Me.txtFirstDate.TabIndex = 18
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(541, 488)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(150, 23)
        Me.cmdSave.TabIndex = 19
        Me.cmdSave.Text = "Save to historical database"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdAddRemark
        '
        Me.cmdAddRemark.Location = New System.Drawing.Point(925, 30)
        Me.cmdAddRemark.Name = "cmdAddRemark"
        Me.cmdAddRemark.Size = New System.Drawing.Size(75, 23)
        Me.cmdAddRemark.TabIndex = 20
        Me.cmdAddRemark.Text = "Add Remark"
        Me.cmdAddRemark.UseVisualStyleBackColor = True
        '
        'cmdClearRemark
        '
        Me.cmdClearRemark.Location = New System.Drawing.Point(925, 59)
        Me.cmdClearRemark.Name = "cmdClearRemark"
        Me.cmdClearRemark.Size = New System.Drawing.Size(75, 37)
        Me.cmdClearRemark.TabIndex = 21
        Me.cmdClearRemark.Text = "Clear Remark"
        Me.cmdClearRemark.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Green
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(928, 159)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "open 3% up"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Red
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(928, 182)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "open 3% down"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(925, 102)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "Open"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Pink
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(928, 216)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "3% diff O/C"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(6, 516)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(643, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Select a stock and click on 'Open' to open a maximized view of the chart. Click " &
    "the X on the chart window to come back to this screen."
        '
        'frmPivotPoint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 537)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdClearRemark)
        Me.Controls.Add(Me.cmdAddRemark)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.txtFirstDate)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdUpload)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lvGroupItems)
        Me.Controls.Add(Me.cboGroups)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPivotPoint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pivot Point"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cboGroups As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lvGroupItems As ListView
    Friend WithEvents Symbol As ColumnHeader
    Friend WithEvents StockName As ColumnHeader
    Friend WithEvents Path As ColumnHeader
    Friend WithEvents S2 As ColumnHeader
    Friend WithEvents S1 As ColumnHeader
    Friend WithEvents TrendDecider As ColumnHeader
    Friend WithEvents R1 As ColumnHeader
    Friend WithEvents R2 As ColumnHeader
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdUpload As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents ClosingPrice As ColumnHeader
    Friend WithEvents CMPDate As ColumnHeader
    Friend WithEvents lblDate As Label
    Friend WithEvents txtFirstDate As BELRATO.DateControl
    Friend WithEvents cmdSave As Button
    Friend WithEvents colRemarks As ColumnHeader
    Friend WithEvents cmdAddRemark As Button
    Friend WithEvents cmdClearRemark As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
End Class
