<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewPortfolio
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvPM = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdDeletePortfolioDetail = New System.Windows.Forms.Button()
        Me.txtPortfolioID = New System.Windows.Forms.TextBox()
        Me.txtSymbol = New System.Windows.Forms.TextBox()
        Me.txtPortfolioName = New System.Windows.Forms.TextBox()
        Me.txtSelIndex = New System.Windows.Forms.TextBox()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.lblSecDisplayName = New System.Windows.Forms.Label()
        Me.cmdCopy2Clip = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvPM
        '
        Me.lvPM.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader10, Me.ColumnHeader1, Me.ColumnHeader5, Me.ColumnHeader13})
        Me.lvPM.FullRowSelect = True
        Me.lvPM.GridLines = True
        Me.lvPM.HideSelection = False
        Me.lvPM.Location = New System.Drawing.Point(12, 37)
        Me.lvPM.MultiSelect = False
        Me.lvPM.Name = "lvPM"
        Me.lvPM.Size = New System.Drawing.Size(917, 415)
        Me.lvPM.TabIndex = 0
        Me.lvPM.UseCompatibleStateImageBehavior = False
        Me.lvPM.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Action Date"
        Me.ColumnHeader11.Width = 80
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Action Type"
        Me.ColumnHeader12.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Quantity"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Rate"
        Me.ColumnHeader7.Width = 70
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Brokerage"
        Me.ColumnHeader8.Width = 70
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "STT"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Service tax"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Stamp charges"
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Trans charges"
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Other Taxes"
        Me.ColumnHeader10.Width = 70
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "SerID"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Stop Loss"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Target"
        Me.ColumnHeader13.Width = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(858, 457)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(71, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdDeletePortfolioDetail
        '
        Me.cmdDeletePortfolioDetail.Location = New System.Drawing.Point(732, 456)
        Me.cmdDeletePortfolioDetail.Name = "cmdDeletePortfolioDetail"
        Me.cmdDeletePortfolioDetail.Size = New System.Drawing.Size(120, 23)
        Me.cmdDeletePortfolioDetail.TabIndex = 2
        Me.cmdDeletePortfolioDetail.Text = "Delete Transaction"
        Me.cmdDeletePortfolioDetail.UseVisualStyleBackColor = True
        '
        'txtPortfolioID
        '
        Me.txtPortfolioID.Location = New System.Drawing.Point(12, 460)
        Me.txtPortfolioID.Name = "txtPortfolioID"
        Me.txtPortfolioID.Size = New System.Drawing.Size(100, 20)
        Me.txtPortfolioID.TabIndex = 13
        Me.txtPortfolioID.Visible = False
        '
        'txtSymbol
        '
        Me.txtSymbol.Location = New System.Drawing.Point(118, 460)
        Me.txtSymbol.Name = "txtSymbol"
        Me.txtSymbol.Size = New System.Drawing.Size(100, 20)
        Me.txtSymbol.TabIndex = 14
        Me.txtSymbol.Visible = False
        '
        'txtPortfolioName
        '
        Me.txtPortfolioName.Location = New System.Drawing.Point(224, 460)
        Me.txtPortfolioName.Name = "txtPortfolioName"
        Me.txtPortfolioName.Size = New System.Drawing.Size(100, 20)
        Me.txtPortfolioName.TabIndex = 15
        Me.txtPortfolioName.Visible = False
        '
        'txtSelIndex
        '
        Me.txtSelIndex.Location = New System.Drawing.Point(651, 459)
        Me.txtSelIndex.Name = "txtSelIndex"
        Me.txtSelIndex.Size = New System.Drawing.Size(100, 20)
        Me.txtSelIndex.TabIndex = 16
        Me.txtSelIndex.Visible = False
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(606, 456)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(120, 23)
        Me.cmdEdit.TabIndex = 1
        Me.cmdEdit.Text = "Edit Transaction"
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'lblSecDisplayName
        '
        Me.lblSecDisplayName.AutoSize = True
        Me.lblSecDisplayName.Location = New System.Drawing.Point(12, 9)
        Me.lblSecDisplayName.Name = "lblSecDisplayName"
        Me.lblSecDisplayName.Size = New System.Drawing.Size(16, 13)
        Me.lblSecDisplayName.TabIndex = 17
        Me.lblSecDisplayName.Text = "..."
        Me.lblSecDisplayName.UseMnemonic = False
        '
        'cmdCopy2Clip
        '
        Me.cmdCopy2Clip.Location = New System.Drawing.Point(406, 456)
        Me.cmdCopy2Clip.Name = "cmdCopy2Clip"
        Me.cmdCopy2Clip.Size = New System.Drawing.Size(194, 23)
        Me.cmdCopy2Clip.TabIndex = 32
        Me.cmdCopy2Clip.Tag = "Copy the portfolio information to clipboard for pasting in Excel"
        Me.cmdCopy2Clip.Text = "Copy to Clipboard"
        Me.cmdCopy2Clip.UseVisualStyleBackColor = True
        '
        'frmViewPortfolio
        '
        Me.AcceptButton = Me.cmdEdit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(932, 485)
        Me.Controls.Add(Me.cmdCopy2Clip)
        Me.Controls.Add(Me.lblSecDisplayName)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.txtPortfolioName)
        Me.Controls.Add(Me.txtSymbol)
        Me.Controls.Add(Me.txtPortfolioID)
        Me.Controls.Add(Me.cmdDeletePortfolioDetail)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lvPM)
        Me.Controls.Add(Me.txtSelIndex)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewPortfolio"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Portfolio Master"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvPM As System.Windows.Forms.ListView
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdDeletePortfolioDetail As System.Windows.Forms.Button
    Friend WithEvents txtPortfolioID As System.Windows.Forms.TextBox
    Friend WithEvents txtSymbol As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtPortfolioName As System.Windows.Forms.TextBox
    Friend WithEvents txtSelIndex As System.Windows.Forms.TextBox
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents lblSecDisplayName As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdCopy2Clip As System.Windows.Forms.Button
End Class
