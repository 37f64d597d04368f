<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InstallationAssist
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InstallationAssist))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.rbInternet = New System.Windows.Forms.RadioButton
        Me.rbCD = New System.Windows.Forms.RadioButton
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.pnlPage1 = New System.Windows.Forms.Panel
        Me.cmdPrevious = New System.Windows.Forms.Button
        Me.pnlPage2 = New System.Windows.Forms.Panel
        Me.cmdInstall = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnlPage21 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnlPage3 = New System.Windows.Forms.Panel
        Me.Button4 = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPage1.SuspendLayout()
        Me.pnlPage2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPage21.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPage3.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(203, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(299, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Thank you for installing FENDADEX"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(242, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(238, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "You will now be guided for the installation of data."
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(192, 192)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(205, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(253, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Select the source from which you wish to install data"
        '
        'rbInternet
        '
        Me.rbInternet.AutoSize = True
        Me.rbInternet.Checked = True
        Me.rbInternet.Location = New System.Drawing.Point(208, 104)
        Me.rbInternet.Name = "rbInternet"
        Me.rbInternet.Size = New System.Drawing.Size(61, 17)
        Me.rbInternet.TabIndex = 4
        Me.rbInternet.TabStop = True
        Me.rbInternet.Text = "Internet"
        Me.rbInternet.UseVisualStyleBackColor = True
        '
        'rbCD
        '
        Me.rbCD.AutoSize = True
        Me.rbCD.Location = New System.Drawing.Point(208, 127)
        Me.rbCD.Name = "rbCD"
        Me.rbCD.Size = New System.Drawing.Size(40, 17)
        Me.rbCD.TabIndex = 5
        Me.rbCD.Text = "CD"
        Me.rbCD.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(378, 208)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(75, 23)
        Me.cmdNext.TabIndex = 6
        Me.cmdNext.Text = "Next"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(459, 208)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'pnlPage1
        '
        Me.pnlPage1.Controls.Add(Me.PictureBox1)
        Me.pnlPage1.Controls.Add(Me.Label1)
        Me.pnlPage1.Controls.Add(Me.Label2)
        Me.pnlPage1.Controls.Add(Me.rbCD)
        Me.pnlPage1.Controls.Add(Me.Label3)
        Me.pnlPage1.Controls.Add(Me.rbInternet)
        Me.pnlPage1.Location = New System.Drawing.Point(2, 2)
        Me.pnlPage1.Name = "pnlPage1"
        Me.pnlPage1.Size = New System.Drawing.Size(532, 200)
        Me.pnlPage1.TabIndex = 8
        Me.pnlPage1.Visible = False
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Location = New System.Drawing.Point(297, 208)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(75, 23)
        Me.cmdPrevious.TabIndex = 9
        Me.cmdPrevious.Text = "Previous"
        Me.cmdPrevious.UseVisualStyleBackColor = True
        '
        'pnlPage2
        '
        Me.pnlPage2.Controls.Add(Me.cmdInstall)
        Me.pnlPage2.Controls.Add(Me.PictureBox2)
        Me.pnlPage2.Controls.Add(Me.Label4)
        Me.pnlPage2.Controls.Add(Me.Label5)
        Me.pnlPage2.Location = New System.Drawing.Point(5, 237)
        Me.pnlPage2.Name = "pnlPage2"
        Me.pnlPage2.Size = New System.Drawing.Size(529, 200)
        Me.pnlPage2.TabIndex = 10
        Me.pnlPage2.Visible = False
        '
        'cmdInstall
        '
        Me.cmdInstall.Location = New System.Drawing.Point(317, 103)
        Me.cmdInstall.Name = "cmdInstall"
        Me.cmdInstall.Size = New System.Drawing.Size(75, 46)
        Me.cmdInstall.TabIndex = 10
        Me.cmdInstall.Text = "Install"
        Me.cmdInstall.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(192, 192)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(203, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(326, 26)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Profit from Stocks. The Zenwise way..."
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(205, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(314, 45)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "You have decided to install fendadex data from the CD. Click on Install to copy " & _
            "data from CD to your local drive."
        '
        'pnlPage21
        '
        Me.pnlPage21.Controls.Add(Me.Label8)
        Me.pnlPage21.Controls.Add(Me.Button3)
        Me.pnlPage21.Controls.Add(Me.Button2)
        Me.pnlPage21.Controls.Add(Me.Button1)
        Me.pnlPage21.Controls.Add(Me.PictureBox3)
        Me.pnlPage21.Controls.Add(Me.Label6)
        Me.pnlPage21.Controls.Add(Me.Label7)
        Me.pnlPage21.Location = New System.Drawing.Point(540, 5)
        Me.pnlPage21.Name = "pnlPage21"
        Me.pnlPage21.Size = New System.Drawing.Size(529, 200)
        Me.pnlPage21.TabIndex = 11
        Me.pnlPage21.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(211, 172)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(296, 17)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "After performing steps 1-3, unzip the data to your local drive."
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(208, 144)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(311, 24)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Step 3: Fendadex data zip"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(209, 114)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(311, 24)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Step 2: Download 'Download Accelerator - DAP'"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(208, 84)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(311, 24)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Step 1: Download 7-Zip"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(192, 192)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 2
        Me.PictureBox3.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(203, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(326, 26)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Profit from Stocks. The Zenwise way..."
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(205, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(314, 39)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "You have decided to install fendadex data from the Internet. Perform the steps gi" & _
            "ven below in the correct order."
        '
        'pnlPage3
        '
        Me.pnlPage3.Controls.Add(Me.Button4)
        Me.pnlPage3.Controls.Add(Me.PictureBox4)
        Me.pnlPage3.Controls.Add(Me.Label9)
        Me.pnlPage3.Controls.Add(Me.Label10)
        Me.pnlPage3.Location = New System.Drawing.Point(543, 240)
        Me.pnlPage3.Name = "pnlPage3"
        Me.pnlPage3.Size = New System.Drawing.Size(529, 200)
        Me.pnlPage3.TabIndex = 12
        Me.pnlPage3.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(317, 103)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 46)
        Me.Button4.TabIndex = 10
        Me.Button4.Text = "Start"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(192, 192)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 2
        Me.PictureBox4.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial Narrow", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(203, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(118, 26)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Finalisation..."
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(205, 41)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(306, 46)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Fendadex will now prepare the quick search database. Click on 'Start' to start t" & _
            "he quick search database creation process."
        '
        'InstallationAssist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 233)
        Me.Controls.Add(Me.pnlPage3)
        Me.Controls.Add(Me.pnlPage21)
        Me.Controls.Add(Me.pnlPage2)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.pnlPage1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InstallationAssist"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Installation Assist"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPage1.ResumeLayout(False)
        Me.pnlPage1.PerformLayout()
        Me.pnlPage2.ResumeLayout(False)
        Me.pnlPage2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPage21.ResumeLayout(False)
        Me.pnlPage21.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPage3.ResumeLayout(False)
        Me.pnlPage3.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbInternet As System.Windows.Forms.RadioButton
    Friend WithEvents rbCD As System.Windows.Forms.RadioButton
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents pnlPage1 As System.Windows.Forms.Panel
    Friend WithEvents cmdPrevious As System.Windows.Forms.Button
    Friend WithEvents pnlPage2 As System.Windows.Forms.Panel
    Friend WithEvents cmdInstall As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlPage21 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlPage3 As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
