<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlertData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblStock As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents lblActStock As System.Windows.Forms.Label
    Friend WithEvents lblActFile As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboCond1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPrice1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPrice2 As System.Windows.Forms.TextBox
    Friend WithEvents cboCond2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRem1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRem2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblStock = New System.Windows.Forms.Label()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.lblActStock = New System.Windows.Forms.Label()
        Me.lblActFile = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboCond1 = New System.Windows.Forms.ComboBox()
        Me.txtPrice1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPrice2 = New System.Windows.Forms.TextBox()
        Me.cboCond2 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRem1 = New System.Windows.Forms.TextBox()
        Me.txtRem2 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblStock
        '
        Me.lblStock.AutoSize = True
        Me.lblStock.Location = New System.Drawing.Point(4, 4)
        Me.lblStock.Name = "lblStock"
        Me.lblStock.Size = New System.Drawing.Size(35, 13)
        Me.lblStock.TabIndex = 0
        Me.lblStock.Text = "Stock"
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(4, 24)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(23, 13)
        Me.lblFile.TabIndex = 1
        Me.lblFile.Text = "File"
        '
        'lblActStock
        '
        Me.lblActStock.Location = New System.Drawing.Point(48, 4)
        Me.lblActStock.Name = "lblActStock"
        Me.lblActStock.Size = New System.Drawing.Size(320, 16)
        Me.lblActStock.TabIndex = 2
        '
        'lblActFile
        '
        Me.lblActFile.Location = New System.Drawing.Point(48, 24)
        Me.lblActFile.Name = "lblActFile"
        Me.lblActFile.Size = New System.Drawing.Size(320, 16)
        Me.lblActFile.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Condition 1"
        '
        'cboCond1
        '
        Me.cboCond1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCond1.Items.AddRange(New Object() {"", "=", "<", "<=", ">", ">="})
        Me.cboCond1.Location = New System.Drawing.Point(40, 64)
        Me.cboCond1.Name = "cboCond1"
        Me.cboCond1.Size = New System.Drawing.Size(68, 21)
        Me.cboCond1.TabIndex = 5
        '
        'txtPrice1
        '
        Me.txtPrice1.Location = New System.Drawing.Point(112, 64)
        Me.txtPrice1.Name = "txtPrice1"
        Me.txtPrice1.Size = New System.Drawing.Size(68, 20)
        Me.txtPrice1.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Price"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(188, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Price"
        '
        'txtPrice2
        '
        Me.txtPrice2.Location = New System.Drawing.Point(296, 64)
        Me.txtPrice2.Name = "txtPrice2"
        Me.txtPrice2.Size = New System.Drawing.Size(68, 20)
        Me.txtPrice2.TabIndex = 10
        '
        'cboCond2
        '
        Me.cboCond2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCond2.Items.AddRange(New Object() {"", "=", "<", "<=", ">", ">="})
        Me.cboCond2.Location = New System.Drawing.Point(224, 64)
        Me.cboCond2.Name = "cboCond2"
        Me.cboCond2.Size = New System.Drawing.Size(68, 21)
        Me.cboCond2.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(188, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Condition 2"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(209, 132)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 15
        Me.cmdSave.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(289, 132)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = "Cancel"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Remark"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(188, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Remark"
        '
        'txtRem1
        '
        Me.txtRem1.Location = New System.Drawing.Point(7, 104)
        Me.txtRem1.MaxLength = 30
        Me.txtRem1.Name = "txtRem1"
        Me.txtRem1.Size = New System.Drawing.Size(173, 20)
        Me.txtRem1.TabIndex = 12
        '
        'txtRem2
        '
        Me.txtRem2.Location = New System.Drawing.Point(191, 104)
        Me.txtRem2.MaxLength = 30
        Me.txtRem2.Name = "txtRem2"
        Me.txtRem2.Size = New System.Drawing.Size(173, 20)
        Me.txtRem2.TabIndex = 14
        '
        'frmAlertData
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(370, 167)
        Me.Controls.Add(Me.txtRem2)
        Me.Controls.Add(Me.txtRem1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPrice2)
        Me.Controls.Add(Me.cboCond2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPrice1)
        Me.Controls.Add(Me.cboCond1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblActFile)
        Me.Controls.Add(Me.lblActStock)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.lblStock)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlertData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alert Data"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
