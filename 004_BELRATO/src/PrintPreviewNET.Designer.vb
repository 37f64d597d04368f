Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Class PrintPreviewNET
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents ppMain As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ppMain = New System.Windows.Forms.PrintPreviewControl()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'ppMain
        '
        Me.ppMain.AutoZoom = False
        Me.ppMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppMain.Location = New System.Drawing.Point(0, 0)
        Me.ppMain.Name = "ppMain"
        Me.ppMain.Size = New System.Drawing.Size(340, 236)
        Me.ppMain.TabIndex = 0
        Me.ppMain.Zoom = 1.1
        '
        'PrintPreviewNET
        '
        Me.Controls.Add(Me.ppMain)
        Me.Name = "PrintPreviewNET"
        Me.Size = New System.Drawing.Size(340, 236)
        Me.ResumeLayout(False)

    End Sub

End Class
