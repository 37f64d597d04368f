Partial Class frmAreaInfo
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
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

   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents lstFormula As System.Windows.Forms.ListBox
   Friend WithEvents cmdDelete As System.Windows.Forms.Button
   Friend WithEvents cboIndicators As System.Windows.Forms.ComboBox
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents cmdInsert As System.Windows.Forms.Button
   Friend WithEvents cmdCancel As System.Windows.Forms.Button
   Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
   Friend WithEvents cmdColor As System.Windows.Forms.Button
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents lstFormulaArea As System.Windows.Forms.ListBox
   Friend WithEvents cmdAreaDelete As System.Windows.Forms.Button
   Friend WithEvents cmdRestoreDefaults As System.Windows.Forms.Button
   Friend WithEvents chkNewArea As System.Windows.Forms.CheckBox
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents lblParam1 As System.Windows.Forms.Label
   Friend WithEvents txtParam1 As System.Windows.Forms.TextBox
   Friend WithEvents txtParam2 As System.Windows.Forms.TextBox
   Friend WithEvents lblParam2 As System.Windows.Forms.Label
   Friend WithEvents txtParam3 As System.Windows.Forms.TextBox
   Friend WithEvents lblParam3 As System.Windows.Forms.Label
   Friend WithEvents txtParam4 As System.Windows.Forms.TextBox
   Friend WithEvents lblParam4 As System.Windows.Forms.Label

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAreaInfo))
      Me.Label1 = New System.Windows.Forms.Label()
      Me.lstFormula = New System.Windows.Forms.ListBox()
      Me.cmdDelete = New System.Windows.Forms.Button()
      Me.cboIndicators = New System.Windows.Forms.ComboBox()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.cmdInsert = New System.Windows.Forms.Button()
      Me.cmdCancel = New System.Windows.Forms.Button()
      Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
      Me.cmdColor = New System.Windows.Forms.Button()
      Me.Label3 = New System.Windows.Forms.Label()
      Me.lstFormulaArea = New System.Windows.Forms.ListBox()
      Me.cmdAreaDelete = New System.Windows.Forms.Button()
      Me.cmdRestoreDefaults = New System.Windows.Forms.Button()
      Me.chkNewArea = New System.Windows.Forms.CheckBox()
      Me.Label4 = New System.Windows.Forms.Label()
      Me.lblParam1 = New System.Windows.Forms.Label()
      Me.txtParam1 = New System.Windows.Forms.TextBox()
      Me.txtParam2 = New System.Windows.Forms.TextBox()
      Me.lblParam2 = New System.Windows.Forms.Label()
      Me.txtParam3 = New System.Windows.Forms.TextBox()
      Me.lblParam3 = New System.Windows.Forms.Label()
      Me.txtParam4 = New System.Windows.Forms.TextBox()
      Me.lblParam4 = New System.Windows.Forms.Label()
      Me.SuspendLayout()
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(156, 4)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(53, 13)
      Me.Label1.TabIndex = 1
      Me.Label1.Text = "Indicators"
      '
      'lstFormula
      '
      Me.lstFormula.Location = New System.Drawing.Point(156, 24)
      Me.lstFormula.Name = "lstFormula"
      Me.lstFormula.Size = New System.Drawing.Size(120, 108)
      Me.lstFormula.TabIndex = 2
      '
      'cmdDelete
      '
      Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
      Me.cmdDelete.Location = New System.Drawing.Point(280, 24)
      Me.cmdDelete.Name = "cmdDelete"
      Me.cmdDelete.Size = New System.Drawing.Size(20, 20)
      Me.cmdDelete.TabIndex = 3
      '
      'cboIndicators
      '
      Me.cboIndicators.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cboIndicators.Items.AddRange(New Object() {"<Chart>", "<Volume>", "<Stochastic>", "<RSI>", "<MACD>", "<Moving Average>", "<Exponential MA>", "<Weighted MA>", "<Bollinger Bands>", "<Support/Resistance>", "<Williams A/D>"})
      Me.cboIndicators.Location = New System.Drawing.Point(4, 184)
      Me.cboIndicators.Name = "cboIndicators"
      Me.cboIndicators.Size = New System.Drawing.Size(296, 21)
      Me.cboIndicators.TabIndex = 4
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.Location = New System.Drawing.Point(4, 164)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(26, 13)
      Me.Label2.TabIndex = 5
      Me.Label2.Text = "Add"
      '
      'cmdInsert
      '
      Me.cmdInsert.Location = New System.Drawing.Point(144, 212)
      Me.cmdInsert.Name = "cmdInsert"
      Me.cmdInsert.Size = New System.Drawing.Size(75, 23)
      Me.cmdInsert.TabIndex = 6
      Me.cmdInsert.Text = "Insert"
      '
      'cmdCancel
      '
      Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.cmdCancel.Location = New System.Drawing.Point(224, 212)
      Me.cmdCancel.Name = "cmdCancel"
      Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
      Me.cmdCancel.TabIndex = 7
      Me.cmdCancel.Text = "&Close"
      '
      'cmdColor
      '
      Me.cmdColor.Location = New System.Drawing.Point(8, 212)
      Me.cmdColor.Name = "cmdColor"
      Me.cmdColor.Size = New System.Drawing.Size(28, 24)
      Me.cmdColor.TabIndex = 8
      Me.cmdColor.Visible = False
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.Location = New System.Drawing.Point(4, 4)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(29, 13)
      Me.Label3.TabIndex = 9
      Me.Label3.Text = "Area"
      '
      'lstFormulaArea
      '
      Me.lstFormulaArea.Location = New System.Drawing.Point(4, 24)
      Me.lstFormulaArea.Name = "lstFormulaArea"
      Me.lstFormulaArea.Size = New System.Drawing.Size(120, 108)
      Me.lstFormulaArea.TabIndex = 10
      '
      'cmdAreaDelete
      '
      Me.cmdAreaDelete.Image = CType(resources.GetObject("cmdAreaDelete.Image"), System.Drawing.Image)
      Me.cmdAreaDelete.Location = New System.Drawing.Point(128, 24)
      Me.cmdAreaDelete.Name = "cmdAreaDelete"
      Me.cmdAreaDelete.Size = New System.Drawing.Size(20, 20)
      Me.cmdAreaDelete.TabIndex = 11
      '
      'cmdRestoreDefaults
      '
      Me.cmdRestoreDefaults.Location = New System.Drawing.Point(4, 136)
      Me.cmdRestoreDefaults.Name = "cmdRestoreDefaults"
      Me.cmdRestoreDefaults.Size = New System.Drawing.Size(120, 23)
      Me.cmdRestoreDefaults.TabIndex = 12
      Me.cmdRestoreDefaults.Text = "Restore Defaults"
      '
      'chkNewArea
      '
      Me.chkNewArea.Location = New System.Drawing.Point(32, 164)
      Me.chkNewArea.Name = "chkNewArea"
      Me.chkNewArea.Size = New System.Drawing.Size(104, 16)
      Me.chkNewArea.TabIndex = 13
      Me.chkNewArea.Text = "New Area"
      '
      'Label4
      '
      Me.Label4.AutoSize = True
      Me.Label4.Location = New System.Drawing.Point(308, 4)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(60, 13)
      Me.Label4.TabIndex = 14
      Me.Label4.Text = "Parameters"
      '
      'lblParam1
      '
      Me.lblParam1.AutoSize = True
      Me.lblParam1.Location = New System.Drawing.Point(308, 24)
      Me.lblParam1.Name = "lblParam1"
      Me.lblParam1.Size = New System.Drawing.Size(64, 13)
      Me.lblParam1.TabIndex = 15
      Me.lblParam1.Text = "Parameter 1"
      '
      'txtParam1
      '
      Me.txtParam1.Location = New System.Drawing.Point(383, 22)
      Me.txtParam1.Name = "txtParam1"
      Me.txtParam1.Size = New System.Drawing.Size(55, 20)
      Me.txtParam1.TabIndex = 16
      '
      'txtParam2
      '
      Me.txtParam2.Location = New System.Drawing.Point(383, 48)
      Me.txtParam2.Name = "txtParam2"
      Me.txtParam2.Size = New System.Drawing.Size(55, 20)
      Me.txtParam2.TabIndex = 18
      '
      'lblParam2
      '
      Me.lblParam2.AutoSize = True
      Me.lblParam2.Location = New System.Drawing.Point(308, 50)
      Me.lblParam2.Name = "lblParam2"
      Me.lblParam2.Size = New System.Drawing.Size(64, 13)
      Me.lblParam2.TabIndex = 17
      Me.lblParam2.Text = "Parameter 2"
      '
      'txtParam3
      '
      Me.txtParam3.Location = New System.Drawing.Point(383, 74)
      Me.txtParam3.Name = "txtParam3"
      Me.txtParam3.Size = New System.Drawing.Size(55, 20)
      Me.txtParam3.TabIndex = 20
      '
      'lblParam3
      '
      Me.lblParam3.AutoSize = True
      Me.lblParam3.Location = New System.Drawing.Point(308, 76)
      Me.lblParam3.Name = "lblParam3"
      Me.lblParam3.Size = New System.Drawing.Size(64, 13)
      Me.lblParam3.TabIndex = 19
      Me.lblParam3.Text = "Parameter 3"
      '
      'txtParam4
      '
      Me.txtParam4.Location = New System.Drawing.Point(383, 100)
      Me.txtParam4.Name = "txtParam4"
      Me.txtParam4.Size = New System.Drawing.Size(55, 20)
      Me.txtParam4.TabIndex = 22
      '
      'lblParam4
      '
      Me.lblParam4.AutoSize = True
      Me.lblParam4.Location = New System.Drawing.Point(308, 102)
      Me.lblParam4.Name = "lblParam4"
      Me.lblParam4.Size = New System.Drawing.Size(64, 13)
      Me.lblParam4.TabIndex = 21
      Me.lblParam4.Text = "Parameter 4"
      '
      'frmAreaInfo
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.CancelButton = Me.cmdCancel
      Me.ClientSize = New System.Drawing.Size(496, 303)
      Me.Controls.Add(Me.txtParam4)
      Me.Controls.Add(Me.lblParam4)
      Me.Controls.Add(Me.txtParam3)
      Me.Controls.Add(Me.lblParam3)
      Me.Controls.Add(Me.txtParam2)
      Me.Controls.Add(Me.lblParam2)
      Me.Controls.Add(Me.txtParam1)
      Me.Controls.Add(Me.lblParam1)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.chkNewArea)
      Me.Controls.Add(Me.cmdRestoreDefaults)
      Me.Controls.Add(Me.cmdAreaDelete)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.lstFormulaArea)
      Me.Controls.Add(Me.cmdColor)
      Me.Controls.Add(Me.cmdCancel)
      Me.Controls.Add(Me.cmdInsert)
      Me.Controls.Add(Me.cboIndicators)
      Me.Controls.Add(Me.cmdDelete)
      Me.Controls.Add(Me.lstFormula)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "frmAreaInfo"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Indicators"
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
End Class
