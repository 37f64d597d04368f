<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlerts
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
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents Symbol As System.Windows.Forms.ColumnHeader
    Friend WithEvents Stock As System.Windows.Forms.ColumnHeader
    Friend WithEvents C1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents C2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lvAlerts As System.Windows.Forms.ListView
    Friend WithEvents Filepath As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents Remark1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Remark2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdLoad As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdModify As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlerts))
        Me.lvAlerts = New System.Windows.Forms.ListView
        Me.Symbol = New System.Windows.Forms.ColumnHeader
        Me.Stock = New System.Windows.Forms.ColumnHeader
        Me.C1 = New System.Windows.Forms.ColumnHeader
        Me.Remark1 = New System.Windows.Forms.ColumnHeader
        Me.C2 = New System.Windows.Forms.ColumnHeader
        Me.Remark2 = New System.Windows.Forms.ColumnHeader
        Me.Filepath = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.cmdModify = New System.Windows.Forms.Button
        Me.cmdExport = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.cmdLoad = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvAlerts
        '
        Me.lvAlerts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Symbol, Me.Stock, Me.C1, Me.Remark1, Me.C2, Me.Remark2, Me.Filepath})
        Me.lvAlerts.FullRowSelect = True
        Me.lvAlerts.GridLines = True
        Me.lvAlerts.HideSelection = False
        Me.lvAlerts.Location = New System.Drawing.Point(4, 4)
        Me.lvAlerts.MultiSelect = False
        Me.lvAlerts.Name = "lvAlerts"
        Me.lvAlerts.Size = New System.Drawing.Size(720, 236)
        Me.lvAlerts.SmallImageList = Me.ImageList1
        Me.lvAlerts.TabIndex = 0
        Me.lvAlerts.UseCompatibleStateImageBehavior = False
        Me.lvAlerts.View = System.Windows.Forms.View.Details
        '
        'Symbol
        '
        Me.Symbol.Text = "Symbol"
        Me.Symbol.Width = 110
        '
        'Stock
        '
        Me.Stock.Text = "Stock"
        Me.Stock.Width = 200
        '
        'C1
        '
        Me.C1.Text = "Condition 1"
        Me.C1.Width = 100
        '
        'Remark1
        '
        Me.Remark1.Text = "Remark"
        Me.Remark1.Width = 100
        '
        'C2
        '
        Me.C2.Text = "Condition 2"
        Me.C2.Width = 100
        '
        'Remark2
        '
        Me.Remark2.Text = "Remark"
        Me.Remark2.Width = 100
        '
        'Filepath
        '
        Me.Filepath.Text = "File path"
        Me.Filepath.Width = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(84, 267)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 3
        Me.cmdDelete.Tag = "Deletes the selected alert definition."
        Me.cmdDelete.Text = "&Delete"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(649, 267)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Tag = "Closes the dialog box."
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(569, 267)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpen.TabIndex = 4
        Me.cmdOpen.Tag = "Opens chart of the selected scrip."
        Me.cmdOpen.Text = "&Open Chart"
        '
        'cmdModify
        '
        Me.cmdModify.Location = New System.Drawing.Point(4, 267)
        Me.cmdModify.Name = "cmdModify"
        Me.cmdModify.Size = New System.Drawing.Size(75, 23)
        Me.cmdModify.TabIndex = 2
        Me.cmdModify.Tag = "Allows you to modify an already defined alert. Alerts can be defined using the ri" & _
            "ght click menu on the chart or by pressing Ctrl-A when a chart is open."
        Me.cmdModify.Text = "&Modify"
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(217, 267)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(107, 23)
        Me.cmdExport.TabIndex = 6
        Me.cmdExport.Tag = "Saves the alerts to a text file. Useful for taking backups or when reinstalling P" & _
            "ROFI$ION."
        Me.cmdExport.Text = "Save to text file"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Alert/Favourite Files (*.alt)|*.alt"
        Me.SaveFileDialog1.InitialDirectory = "C:\"
        Me.SaveFileDialog1.Title = "Save Alert"
        '
        'cmdLoad
        '
        Me.cmdLoad.Location = New System.Drawing.Point(330, 267)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(107, 23)
        Me.cmdLoad.TabIndex = 7
        Me.cmdLoad.Tag = "Loads alerts from a external file. Kindly note, all existing alerts will be delet" & _
            "ed."
        Me.cmdLoad.Text = "Load from text file"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Alert/Favourite Files (*.alt)|*.alt"
        Me.OpenFileDialog1.InitialDirectory = "C:\"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 243)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(151, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Indicates alert has been raised"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(My.Resources.Resources.ResourceManager.GetObject("MSGBOX04"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(4, 243)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 28
        Me.PictureBox1.TabStop = False
        '
        'frmAlerts
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(729, 292)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdLoad)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdModify)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lvAlerts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlerts"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alerts"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
