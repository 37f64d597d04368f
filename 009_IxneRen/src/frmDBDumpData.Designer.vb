<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBDumpData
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdProcess = New System.Windows.Forms.Button()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.txtSubFolders = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.txtSegment = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSubSegment = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkLast = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Path"
        '
        'cmdProcess
        '
        Me.cmdProcess.Location = New System.Drawing.Point(493, 58)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.Size = New System.Drawing.Size(75, 23)
        Me.cmdProcess.TabIndex = 1
        Me.cmdProcess.Text = "Process"
        Me.cmdProcess.UseVisualStyleBackColor = True
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(77, 6)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(491, 20)
        Me.txtPath.TabIndex = 2
        Me.txtPath.Text = "C:\fendadexdata\"
        '
        'txtSubFolders
        '
        Me.txtSubFolders.Location = New System.Drawing.Point(77, 32)
        Me.txtSubFolders.Name = "txtSubFolders"
        Me.txtSubFolders.Size = New System.Drawing.Size(491, 20)
        Me.txtSubFolders.TabIndex = 4
        Me.txtSubFolders.Text = "A,B,C,D,E"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Sub Folders"
        '
        'lblCounter
        '
        Me.lblCounter.AutoSize = True
        Me.lblCounter.Location = New System.Drawing.Point(12, 63)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(13, 13)
        Me.lblCounter.TabIndex = 5
        Me.lblCounter.Text = ".."
        '
        'txtSegment
        '
        Me.txtSegment.Location = New System.Drawing.Point(670, 6)
        Me.txtSegment.Name = "txtSegment"
        Me.txtSegment.Size = New System.Drawing.Size(132, 20)
        Me.txtSegment.TabIndex = 7
        Me.txtSegment.Text = "CASH"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(594, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Segment"
        '
        'txtSubSegment
        '
        Me.txtSubSegment.Location = New System.Drawing.Point(670, 32)
        Me.txtSubSegment.Name = "txtSubSegment"
        Me.txtSubSegment.Size = New System.Drawing.Size(132, 20)
        Me.txtSubSegment.TabIndex = 9
        Me.txtSubSegment.Text = "NSE"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(594, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Sub-Segment"
        '
        'chkLast
        '
        Me.chkLast.AutoSize = True
        Me.chkLast.Location = New System.Drawing.Point(596, 58)
        Me.chkLast.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkLast.Name = "chkLast"
        Me.chkLast.Size = New System.Drawing.Size(82, 17)
        Me.chkLast.TabIndex = 10
        Me.chkLast.Text = "Last Candle"
        Me.chkLast.UseVisualStyleBackColor = True
        '
        'frmDBDumpData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(902, 86)
        Me.Controls.Add(Me.chkLast)
        Me.Controls.Add(Me.txtSubSegment)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSegment)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.txtSubFolders)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.cmdProcess)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmDBDumpData"
        Me.Text = "frmDBDumpData"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents cmdProcess As Button
    Friend WithEvents txtPath As TextBox
    Friend WithEvents txtSubFolders As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblCounter As Label
    Friend WithEvents txtSegment As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSubSegment As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkLast As CheckBox
End Class
