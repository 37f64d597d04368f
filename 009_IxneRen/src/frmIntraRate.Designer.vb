<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmIntraRate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lvQuote = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdSaveList = New System.Windows.Forms.Button()
        Me.cmdLoadList = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDeleteStock = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lvQuote
        '
        Me.lvQuote.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lvQuote.FullRowSelect = True
        Me.lvQuote.GridLines = True
        Me.lvQuote.Location = New System.Drawing.Point(3, 4)
        Me.lvQuote.Name = "lvQuote"
        Me.lvQuote.Size = New System.Drawing.Size(463, 202)
        Me.lvQuote.TabIndex = 11
        Me.lvQuote.UseCompatibleStateImageBehavior = False
        Me.lvQuote.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Time"
        Me.ColumnHeader1.Width = 35
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Stock"
        Me.ColumnHeader2.Width = 107
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Close"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Prev Close"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 75
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Volume"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "StockCode"
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Yest."
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Yest. %"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdSaveList
        '
        Me.cmdSaveList.Location = New System.Drawing.Point(472, 61)
        Me.cmdSaveList.Name = "cmdSaveList"
        Me.cmdSaveList.Size = New System.Drawing.Size(91, 23)
        Me.cmdSaveList.TabIndex = 12
        Me.cmdSaveList.Text = "Save List"
        Me.cmdSaveList.UseVisualStyleBackColor = True
        '
        'cmdLoadList
        '
        Me.cmdLoadList.Location = New System.Drawing.Point(472, 90)
        Me.cmdLoadList.Name = "cmdLoadList"
        Me.cmdLoadList.Size = New System.Drawing.Size(91, 23)
        Me.cmdLoadList.TabIndex = 13
        Me.cmdLoadList.Text = "Load List"
        Me.cmdLoadList.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(472, 4)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(91, 23)
        Me.cmdAdd.TabIndex = 15
        Me.cmdAdd.Text = "Add Stock"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdDeleteStock
        '
        Me.cmdDeleteStock.Location = New System.Drawing.Point(472, 33)
        Me.cmdDeleteStock.Name = "cmdDeleteStock"
        Me.cmdDeleteStock.Size = New System.Drawing.Size(91, 22)
        Me.cmdDeleteStock.TabIndex = 16
        Me.cmdDeleteStock.Text = "Delete Stock"
        Me.cmdDeleteStock.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Watch List (*.wat)|*.wat"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Watch List (*.wat)|*.wat"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(472, 186)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 17
        '
        'frmIntraRate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(565, 208)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdDeleteStock)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdLoadList)
        Me.Controls.Add(Me.cmdSaveList)
        Me.Controls.Add(Me.lvQuote)
        Me.MaximizeBox = False
        Me.Name = "frmIntraRate"
        Me.ShowInTaskbar = False
        Me.Text = "Intra Quote"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lvQuote As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdSaveList As System.Windows.Forms.Button
    Friend WithEvents cmdLoadList As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteStock As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblStatus As Label
End Class
