<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewDeals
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
        Me.lvDeals = New System.Windows.Forms.ListView
        Me.colDate = New System.Windows.Forms.ColumnHeader
        Me.colCode = New System.Windows.Forms.ColumnHeader
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colClient = New System.Windows.Forms.ColumnHeader
        Me.colBuySell = New System.Windows.Forms.ColumnHeader
        Me.colNetQty = New System.Windows.Forms.ColumnHeader
        Me.colPrice = New System.Windows.Forms.ColumnHeader
        Me.colRemark = New System.Windows.Forms.ColumnHeader
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdCopy2Clip = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lvDeals
        '
        Me.lvDeals.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDate, Me.colCode, Me.colName, Me.colClient, Me.colBuySell, Me.colNetQty, Me.colPrice, Me.colRemark})
        Me.lvDeals.FullRowSelect = True
        Me.lvDeals.GridLines = True
        Me.lvDeals.HideSelection = False
        Me.lvDeals.Location = New System.Drawing.Point(3, 2)
        Me.lvDeals.Name = "lvDeals"
        Me.lvDeals.Size = New System.Drawing.Size(891, 363)
        Me.lvDeals.TabIndex = 0
        Me.lvDeals.UseCompatibleStateImageBehavior = False
        Me.lvDeals.View = System.Windows.Forms.View.Details
        '
        'colDate
        '
        Me.colDate.Text = "Date"
        '
        'colCode
        '
        Me.colCode.Text = "Stock Code"
        Me.colCode.Width = 80
        '
        'colName
        '
        Me.colName.Text = "Stock Name"
        Me.colName.Width = 150
        '
        'colClient
        '
        Me.colClient.Text = "Client Name"
        Me.colClient.Width = 225
        '
        'colBuySell
        '
        Me.colBuySell.Text = "Buy/Sell"
        '
        'colNetQty
        '
        Me.colNetQty.Text = "Net Qty."
        Me.colNetQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colNetQty.Width = 80
        '
        'colPrice
        '
        Me.colPrice.Text = "Price"
        Me.colPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colRemark
        '
        Me.colRemark.Text = "Remark"
        Me.colRemark.Width = 170
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(823, 371)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(71, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdCopy2Clip
        '
        Me.cmdCopy2Clip.Location = New System.Drawing.Point(623, 371)
        Me.cmdCopy2Clip.Name = "cmdCopy2Clip"
        Me.cmdCopy2Clip.Size = New System.Drawing.Size(194, 23)
        Me.cmdCopy2Clip.TabIndex = 32
        Me.cmdCopy2Clip.Tag = "Copy the portfolio information to clipboard for pasting in Excel"
        Me.cmdCopy2Clip.Text = "Copy to Clipboard"
        Me.cmdCopy2Clip.UseVisualStyleBackColor = True
        '
        'frmViewDeals
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(896, 398)
        Me.Controls.Add(Me.cmdCopy2Clip)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lvDeals)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewDeals"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "View Bulk Deals"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvDeals As System.Windows.Forms.ListView
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colClient As System.Windows.Forms.ColumnHeader
    Friend WithEvents colBuySell As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNetQty As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRemark As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdCopy2Clip As System.Windows.Forms.Button
End Class
