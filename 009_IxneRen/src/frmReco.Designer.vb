<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReco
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
        Me.lvReco = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.txtRecoDate = New BELRATO.DateControl()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRecoClose = New System.Windows.Forms.TextBox()
        Me.txtRecoPrice = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRecoStopLoss = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRecoTarget = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboView = New System.Windows.Forms.ComboBox()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.lblClose = New System.Windows.Forms.Label()
        Me.cboTimeFrame = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.rbSLD = New System.Windows.Forms.RadioButton()
        Me.rbSLW = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtModDate = New BELRATO.DateControl()
        Me.txtLotSize = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SuspendLayout
        '
        'lvReco
        '
        Me.lvReco.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader9, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lvReco.FullRowSelect = true
        Me.lvReco.GridLines = true
        Me.lvReco.Location = New System.Drawing.Point(3, 62)
        Me.lvReco.Name = "lvReco"
        Me.lvReco.Size = New System.Drawing.Size(722, 97)
        Me.lvReco.TabIndex = 0
        Me.lvReco.UseCompatibleStateImageBehavior = false
        Me.lvReco.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Date"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Close"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "View"
        Me.ColumnHeader3.Width = 120
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Reco Price"
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Stop Loss"
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Target"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "CMP"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Comment"
        Me.ColumnHeader7.Width = 150
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Time Frame"
        Me.ColumnHeader8.Width = 75
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(0, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Previous Recommendations"
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(3, 165)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(127, 23)
        Me.cmdNew.TabIndex = 2
        Me.cmdNew.Text = "New Recommendation"
        Me.cmdNew.UseVisualStyleBackColor = true
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(136, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(494, 30)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Click on 'New Recommendation' for making a new recommendation or double click on "& _ 
    "a previous recommendation to edit it."
        '
        'lblDate
        '
        Me.lblDate.AutoSize = true
        Me.lblDate.Location = New System.Drawing.Point(6, 197)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(60, 13)
        Me.lblDate.TabIndex = 4
        Me.lblDate.Text = "Reco. date"
        '
        'txtRecoDate
        '
        Me.txtRecoDate.Location = New System.Drawing.Point(78, 197)
        Me.txtRecoDate.Name = "txtRecoDate"
        Me.txtRecoDate.seperater = "."
        Me.txtRecoDate.Size = New System.Drawing.Size(89, 20)
        Me.txtRecoDate.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(173, 197)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Reco. close"
        '
        'txtRecoClose
        '
        Me.txtRecoClose.Location = New System.Drawing.Point(243, 197)
        Me.txtRecoClose.Name = "txtRecoClose"
        Me.txtRecoClose.Size = New System.Drawing.Size(71, 20)
        Me.txtRecoClose.TabIndex = 7
        '
        'txtRecoPrice
        '
        Me.txtRecoPrice.Location = New System.Drawing.Point(417, 197)
        Me.txtRecoPrice.Name = "txtRecoPrice"
        Me.txtRecoPrice.Size = New System.Drawing.Size(71, 20)
        Me.txtRecoPrice.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(347, 197)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Reco. price"
        '
        'txtRecoStopLoss
        '
        Me.txtRecoStopLoss.Location = New System.Drawing.Point(591, 197)
        Me.txtRecoStopLoss.Name = "txtRecoStopLoss"
        Me.txtRecoStopLoss.Size = New System.Drawing.Size(52, 20)
        Me.txtRecoStopLoss.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(505, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Reco. stop loss"
        '
        'txtRecoTarget
        '
        Me.txtRecoTarget.Location = New System.Drawing.Point(78, 223)
        Me.txtRecoTarget.Name = "txtRecoTarget"
        Me.txtRecoTarget.Size = New System.Drawing.Size(71, 20)
        Me.txtRecoTarget.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(8, 223)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Reco. target"
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(173, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "View"
        '
        'cboView
        '
        Me.cboView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboView.FormattingEnabled = true
        Me.cboView.Location = New System.Drawing.Point(243, 223)
        Me.cboView.Name = "cboView"
        Me.cboView.Size = New System.Drawing.Size(98, 21)
        Me.cboView.TabIndex = 15
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(417, 224)
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(308, 20)
        Me.txtComments.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(347, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Comments"
        '
        'lblSymbol
        '
        Me.lblSymbol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSymbol.Location = New System.Drawing.Point(6, 9)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(117, 18)
        Me.lblSymbol.TabIndex = 18
        '
        'lblName
        '
        Me.lblName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblName.Location = New System.Drawing.Point(129, 9)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(219, 18)
        Me.lblName.TabIndex = 19
        '
        'lblPath
        '
        Me.lblPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPath.Location = New System.Drawing.Point(354, 9)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(219, 18)
        Me.lblPath.TabIndex = 20
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(570, 249)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 20
        Me.cmdSave.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(650, 249)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 21
        Me.cmdCancel.Text = "Cancel"
        '
        'lblMode
        '
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.Red
        Me.lblMode.Location = New System.Drawing.Point(649, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(76, 18)
        Me.lblMode.TabIndex = 23
        '
        'lblClose
        '
        Me.lblClose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblClose.Location = New System.Drawing.Point(579, 9)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(64, 18)
        Me.lblClose.TabIndex = 24
        '
        'cboTimeFrame
        '
        Me.cboTimeFrame.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTimeFrame.FormattingEnabled = true
        Me.cboTimeFrame.Location = New System.Drawing.Point(78, 249)
        Me.cboTimeFrame.Name = "cboTimeFrame"
        Me.cboTimeFrame.Size = New System.Drawing.Size(89, 21)
        Me.cboTimeFrame.TabIndex = 19
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(8, 249)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Timeframe"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(650, 165)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 27
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = true
        '
        'rbSLD
        '
        Me.rbSLD.AutoSize = true
        Me.rbSLD.Checked = true
        Me.rbSLD.Location = New System.Drawing.Point(650, 197)
        Me.rbSLD.Name = "rbSLD"
        Me.rbSLD.Size = New System.Drawing.Size(33, 17)
        Me.rbSLD.TabIndex = 28
        Me.rbSLD.TabStop = true
        Me.rbSLD.Text = "D"
        Me.rbSLD.UseVisualStyleBackColor = true
        '
        'rbSLW
        '
        Me.rbSLW.AutoSize = true
        Me.rbSLW.Location = New System.Drawing.Point(689, 198)
        Me.rbSLW.Name = "rbSLW"
        Me.rbSLW.Size = New System.Drawing.Size(36, 17)
        Me.rbSLW.TabIndex = 29
        Me.rbSLW.TabStop = true
        Me.rbSLW.Text = "W"
        Me.rbSLW.UseVisualStyleBackColor = true
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(174, 251)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "Modified Dt."
        '
        'txtModDate
        '
        Me.txtModDate.Location = New System.Drawing.Point(244, 251)
        Me.txtModDate.Name = "txtModDate"
        Me.txtModDate.seperater = "."
        Me.txtModDate.Size = New System.Drawing.Size(89, 20)
        Me.txtModDate.TabIndex = 35
        '
        'txtLotSize
        '
        Me.txtLotSize.Location = New System.Drawing.Point(417, 252)
        Me.txtLotSize.Name = "txtLotSize"
        Me.txtLotSize.Size = New System.Drawing.Size(71, 20)
        Me.txtLotSize.TabIndex = 37
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Location = New System.Drawing.Point(347, 252)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Lot Size"
        '
        'frmReco
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(730, 278)
        Me.Controls.Add(Me.txtLotSize)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtModDate)
        Me.Controls.Add(Me.rbSLW)
        Me.Controls.Add(Me.rbSLD)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cboTimeFrame)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblClose)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblSymbol)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cboView)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtRecoTarget)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtRecoStopLoss)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtRecoPrice)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRecoClose)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.txtRecoDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lvReco)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmReco"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recommendation"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents lvReco As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents txtRecoDate As BELRATO.DateControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRecoClose As System.Windows.Forms.TextBox
    Friend WithEvents txtRecoPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRecoStopLoss As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRecoTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboView As System.Windows.Forms.ComboBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblClose As System.Windows.Forms.Label
    Friend WithEvents cboTimeFrame As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents rbSLD As System.Windows.Forms.RadioButton
    Friend WithEvents rbSLW As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtModDate As BELRATO.DateControl
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtLotSize As TextBox
    Friend WithEvents Label11 As Label
End Class
