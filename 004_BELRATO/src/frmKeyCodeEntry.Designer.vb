Imports System.Windows.Forms
Partial Class frmKeyCodeEntry
 Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSerialNr As System.Windows.Forms.Label
    Friend WithEvents lblKeyCode As System.Windows.Forms.Label
    Friend WithEvents txtKeyCode As System.Windows.Forms.TextBox
    Friend WithEvents cmdProceed As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSerialNrAct As System.Windows.Forms.TextBox
    Friend WithEvents txtLicensedTo As System.Windows.Forms.TextBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKeyCodeEntry))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSerialNr = New System.Windows.Forms.Label
        Me.lblKeyCode = New System.Windows.Forms.Label
        Me.txtKeyCode = New System.Windows.Forms.TextBox
        Me.cmdProceed = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.txtLicensedTo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtUsername = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblSerialNrAct = New System.Windows.Forms.TextBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 137)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'lblSerialNr
        '
        Me.lblSerialNr.AutoSize = True
        Me.lblSerialNr.Location = New System.Drawing.Point(24, 147)
        Me.lblSerialNr.Name = "lblSerialNr"
        Me.lblSerialNr.Size = New System.Drawing.Size(50, 13)
        Me.lblSerialNr.TabIndex = 2
        Me.lblSerialNr.Text = "Serial Nr."
        '
        'lblKeyCode
        '
        Me.lblKeyCode.AutoSize = True
        Me.lblKeyCode.Location = New System.Drawing.Point(24, 171)
        Me.lblKeyCode.Name = "lblKeyCode"
        Me.lblKeyCode.Size = New System.Drawing.Size(52, 13)
        Me.lblKeyCode.TabIndex = 4
        Me.lblKeyCode.Text = "Key code"
        '
        'txtKeyCode
        '
        Me.txtKeyCode.Location = New System.Drawing.Point(88, 167)
        Me.txtKeyCode.Name = "txtKeyCode"
        Me.txtKeyCode.Size = New System.Drawing.Size(128, 20)
        Me.txtKeyCode.TabIndex = 5
        '
        'cmdProceed
        '
        Me.cmdProceed.Location = New System.Drawing.Point(133, 271)
        Me.cmdProceed.Name = "cmdProceed"
        Me.cmdProceed.Size = New System.Drawing.Size(75, 23)
        Me.cmdProceed.TabIndex = 7
        Me.cmdProceed.Text = "&Proceed"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(213, 271)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(4, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'txtLicensedTo
        '
        Me.txtLicensedTo.Location = New System.Drawing.Point(88, 191)
        Me.txtLicensedTo.Name = "txtLicensedTo"
        Me.txtLicensedTo.Size = New System.Drawing.Size(200, 20)
        Me.txtLicensedTo.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 195)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Licensed to"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtUsername)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(27, 217)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(261, 48)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Data Download"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(75, 19)
        Me.txtUsername.MaxLength = 50
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(180, 20)
        Me.txtUsername.TabIndex = 11
        Me.txtUsername.Text = "FENDADEXDATA"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Username"
        '
        'lblSerialNrAct
        '
        Me.lblSerialNrAct.Location = New System.Drawing.Point(88, 144)
        Me.lblSerialNrAct.Name = "lblSerialNrAct"
        Me.lblSerialNrAct.Size = New System.Drawing.Size(200, 20)
        Me.lblSerialNrAct.TabIndex = 3
        '
        'frmKeyCodeEntry
        '
        Me.AcceptButton = Me.cmdProceed
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(294, 299)
        Me.Controls.Add(Me.lblSerialNrAct)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtLicensedTo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdProceed)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txtKeyCode)
        Me.Controls.Add(Me.lblKeyCode)
        Me.Controls.Add(Me.lblSerialNr)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKeyCodeEntry"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Software Registration"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
