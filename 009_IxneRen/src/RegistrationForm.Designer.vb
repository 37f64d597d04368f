<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegistrationForm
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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegistrationForm))
      Me.lblSerialNrAct = New System.Windows.Forms.TextBox()
      Me.txtUsername = New System.Windows.Forms.TextBox()
      Me.Label4 = New System.Windows.Forms.Label()
      Me.txtLicensedTo = New System.Windows.Forms.TextBox()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.cmdCancel = New System.Windows.Forms.Button()
      Me.cmdProceed = New System.Windows.Forms.Button()
      Me.txtKeyCode = New System.Windows.Forms.TextBox()
      Me.lblKeyCode = New System.Windows.Forms.Label()
      Me.lblSerialNr = New System.Windows.Forms.Label()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.PictureBox1 = New System.Windows.Forms.PictureBox()
      Me.chkEnableFendadexEOD = New System.Windows.Forms.CheckBox()
      Me.chkEnableFendadexPRO = New System.Windows.Forms.CheckBox()
      Me.Label3 = New System.Windows.Forms.Label()
      Me.Label5 = New System.Windows.Forms.Label()
      Me.chkEnableFendadexPROComm = New System.Windows.Forms.CheckBox()
      Me.chkEnableFendadexPROForex = New System.Windows.Forms.CheckBox()
      CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'lblSerialNrAct
      '
      Me.lblSerialNrAct.Location = New System.Drawing.Point(87, 110)
      Me.lblSerialNrAct.Name = "lblSerialNrAct"
      Me.lblSerialNrAct.Size = New System.Drawing.Size(200, 20)
      Me.lblSerialNrAct.TabIndex = 2
      '
      'txtUsername
      '
      Me.txtUsername.Location = New System.Drawing.Point(87, 159)
      Me.txtUsername.MaxLength = 50
      Me.txtUsername.Name = "txtUsername"
      Me.txtUsername.Size = New System.Drawing.Size(200, 20)
      Me.txtUsername.TabIndex = 6
      '
      'Label4
      '
      Me.Label4.AutoSize = True
      Me.Label4.Location = New System.Drawing.Point(23, 163)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(55, 13)
      Me.Label4.TabIndex = 5
      Me.Label4.Text = "Username"
      '
      'txtLicensedTo
      '
      Me.txtLicensedTo.Location = New System.Drawing.Point(87, 185)
      Me.txtLicensedTo.Name = "txtLicensedTo"
      Me.txtLicensedTo.Size = New System.Drawing.Size(200, 20)
      Me.txtLicensedTo.TabIndex = 8
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.Location = New System.Drawing.Point(23, 189)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(62, 13)
      Me.Label2.TabIndex = 7
      Me.Label2.Text = "Licensed to"
      '
      'cmdCancel
      '
      Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.cmdCancel.Location = New System.Drawing.Point(346, 344)
      Me.cmdCancel.Name = "cmdCancel"
      Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
      Me.cmdCancel.TabIndex = 14
      Me.cmdCancel.Text = "Cancel"
      '
      'cmdProceed
      '
      Me.cmdProceed.Location = New System.Drawing.Point(266, 344)
      Me.cmdProceed.Name = "cmdProceed"
      Me.cmdProceed.Size = New System.Drawing.Size(75, 23)
      Me.cmdProceed.TabIndex = 13
      Me.cmdProceed.Text = "&Proceed"
      '
      'txtKeyCode
      '
      Me.txtKeyCode.Location = New System.Drawing.Point(87, 133)
      Me.txtKeyCode.Name = "txtKeyCode"
      Me.txtKeyCode.Size = New System.Drawing.Size(200, 20)
      Me.txtKeyCode.TabIndex = 4
      '
      'lblKeyCode
      '
      Me.lblKeyCode.AutoSize = True
      Me.lblKeyCode.Location = New System.Drawing.Point(23, 137)
      Me.lblKeyCode.Name = "lblKeyCode"
      Me.lblKeyCode.Size = New System.Drawing.Size(52, 13)
      Me.lblKeyCode.TabIndex = 3
      Me.lblKeyCode.Text = "Key code"
      '
      'lblSerialNr
      '
      Me.lblSerialNr.AutoSize = True
      Me.lblSerialNr.Location = New System.Drawing.Point(23, 113)
      Me.lblSerialNr.Name = "lblSerialNr"
      Me.lblSerialNr.Size = New System.Drawing.Size(50, 13)
      Me.lblSerialNr.TabIndex = 1
      Me.lblSerialNr.Text = "Serial Nr."
      '
      'Label1
      '
      Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Label1.Location = New System.Drawing.Point(22, 9)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(399, 98)
      Me.Label1.TabIndex = 0
      Me.Label1.Text = resources.GetString("Label1.Text")
      '
      'PictureBox1
      '
      Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
      Me.PictureBox1.Location = New System.Drawing.Point(2, 9)
      Me.PictureBox1.Name = "PictureBox1"
      Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
      Me.PictureBox1.TabIndex = 15
      Me.PictureBox1.TabStop = False
      '
      'chkEnableFendadexEOD
      '
      Me.chkEnableFendadexEOD.AutoSize = True
      Me.chkEnableFendadexEOD.Location = New System.Drawing.Point(26, 233)
      Me.chkEnableFendadexEOD.Name = "chkEnableFendadexEOD"
      Me.chkEnableFendadexEOD.Size = New System.Drawing.Size(173, 17)
      Me.chkEnableFendadexEOD.TabIndex = 10
      Me.chkEnableFendadexEOD.Text = "Enable FENDADEX end of day"
      Me.chkEnableFendadexEOD.UseVisualStyleBackColor = True
      '
      'chkEnableFendadexPRO
      '
      Me.chkEnableFendadexPRO.AutoSize = True
      Me.chkEnableFendadexPRO.Location = New System.Drawing.Point(26, 256)
      Me.chkEnableFendadexPRO.Name = "chkEnableFendadexPRO"
      Me.chkEnableFendadexPRO.Size = New System.Drawing.Size(183, 17)
      Me.chkEnableFendadexPRO.TabIndex = 11
      Me.chkEnableFendadexPRO.Text = "Enable FENDADEX Pro (Futures)"
      Me.chkEnableFendadexPRO.UseVisualStyleBackColor = True
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.Location = New System.Drawing.Point(23, 212)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(105, 13)
      Me.Label3.TabIndex = 9
      Me.Label3.Text = "Products Subscribed"
      '
      'Label5
      '
      Me.Label5.AutoSize = True
      Me.Label5.ForeColor = System.Drawing.Color.Red
      Me.Label5.Location = New System.Drawing.Point(23, 325)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(255, 13)
      Me.Label5.TabIndex = 12
      Me.Label5.Text = "FENDADEX will verify the validity of the subscription."
      '
      'chkEnableFendadexPROComm
      '
      Me.chkEnableFendadexPROComm.AutoSize = True
      Me.chkEnableFendadexPROComm.Location = New System.Drawing.Point(25, 279)
      Me.chkEnableFendadexPROComm.Name = "chkEnableFendadexPROComm"
      Me.chkEnableFendadexPROComm.Size = New System.Drawing.Size(207, 17)
      Me.chkEnableFendadexPROComm.TabIndex = 16
      Me.chkEnableFendadexPROComm.Text = "Enable FENDADEX Pro (Commodities)"
      Me.chkEnableFendadexPROComm.UseVisualStyleBackColor = True
      '
      'chkEnableFendadexPROForex
      '
      Me.chkEnableFendadexPROForex.AutoSize = True
      Me.chkEnableFendadexPROForex.Location = New System.Drawing.Point(26, 302)
      Me.chkEnableFendadexPROForex.Name = "chkEnableFendadexPROForex"
      Me.chkEnableFendadexPROForex.Size = New System.Drawing.Size(174, 17)
      Me.chkEnableFendadexPROForex.TabIndex = 17
      Me.chkEnableFendadexPROForex.Text = "Enable FENDADEX Pro (Forex)"
      Me.chkEnableFendadexPROForex.UseVisualStyleBackColor = True
      '
      'RegistrationForm
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(426, 370)
      Me.Controls.Add(Me.chkEnableFendadexPROForex)
      Me.Controls.Add(Me.chkEnableFendadexPROComm)
      Me.Controls.Add(Me.Label5)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.chkEnableFendadexPRO)
      Me.Controls.Add(Me.chkEnableFendadexEOD)
      Me.Controls.Add(Me.txtUsername)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.lblSerialNrAct)
      Me.Controls.Add(Me.txtLicensedTo)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.cmdCancel)
      Me.Controls.Add(Me.cmdProceed)
      Me.Controls.Add(Me.PictureBox1)
      Me.Controls.Add(Me.txtKeyCode)
      Me.Controls.Add(Me.lblKeyCode)
      Me.Controls.Add(Me.lblSerialNr)
      Me.Controls.Add(Me.Label1)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "RegistrationForm"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "FENDADEX Registration Form"
      CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents lblSerialNrAct As TextBox
   Friend WithEvents txtUsername As TextBox
   Friend WithEvents Label4 As Label
   Friend WithEvents txtLicensedTo As TextBox
   Friend WithEvents Label2 As Label
   Friend WithEvents cmdCancel As Button
   Friend WithEvents cmdProceed As Button
   Friend WithEvents PictureBox1 As PictureBox
   Friend WithEvents txtKeyCode As TextBox
   Friend WithEvents lblKeyCode As Label
   Friend WithEvents lblSerialNr As Label
   Friend WithEvents Label1 As Label
   Friend WithEvents chkEnableFendadexEOD As CheckBox
   Friend WithEvents chkEnableFendadexPRO As CheckBox
   Friend WithEvents Label3 As Label
   Friend WithEvents Label5 As Label
   Friend WithEvents chkEnableFendadexPROComm As CheckBox
   Friend WithEvents chkEnableFendadexPROForex As CheckBox
End Class
