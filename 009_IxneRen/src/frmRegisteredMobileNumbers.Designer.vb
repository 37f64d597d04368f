Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegisteredMobileNumbers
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
        Me.cmdRegister = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lvMobiles = New System.Windows.Forms.ListView
        Me.colMobile = New System.Windows.Forms.ColumnHeader
        Me.colUsername = New System.Windows.Forms.ColumnHeader
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdRegister
        '
        Me.cmdRegister.Location = New System.Drawing.Point(292, 4)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(94, 23)
        Me.cmdRegister.TabIndex = 15
        Me.cmdRegister.Text = "Add Number"
        Me.cmdRegister.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(292, 33)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(94, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Remove"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(292, 349)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(94, 23)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lvMobiles
        '
        Me.lvMobiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colMobile, Me.colUsername})
        Me.lvMobiles.FullRowSelect = True
        Me.lvMobiles.GridLines = True
        Me.lvMobiles.Location = New System.Drawing.Point(2, 4)
        Me.lvMobiles.MultiSelect = False
        Me.lvMobiles.Name = "lvMobiles"
        Me.lvMobiles.Size = New System.Drawing.Size(284, 368)
        Me.lvMobiles.TabIndex = 18
        Me.lvMobiles.UseCompatibleStateImageBehavior = False
        Me.lvMobiles.View = System.Windows.Forms.View.Details
        '
        'colMobile
        '
        Me.colMobile.Text = "Mobile Number"
        Me.colMobile.Width = 120
        '
        'colUsername
        '
        Me.colUsername.Text = "Username"
        Me.colUsername.Width = 150
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(292, 146)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(94, 40)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "Copy to Clipboard"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmRegisteredMobileNumbers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(393, 378)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lvMobiles)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdRegister)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegisteredMobileNumbers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registered Mobile Numbers"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdRegister As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lvMobiles As System.Windows.Forms.ListView
    Friend WithEvents colMobile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colUsername As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
