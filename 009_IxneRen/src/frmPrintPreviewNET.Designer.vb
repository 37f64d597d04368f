<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPreviewNET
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
    Friend WithEvents panelNav As System.Windows.Forms.Panel
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents cmdNextPage As System.Windows.Forms.Button
    Friend WithEvents cmdPrevPage As System.Windows.Forms.Button
    Friend WithEvents panelButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ctrlPreviewPro As BELRATO.PrintPreviewNET
    Friend WithEvents cboZoom As System.Windows.Forms.ComboBox
    Friend WithEvents lblZoom As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panelNav = New System.Windows.Forms.Panel()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.lblPage = New System.Windows.Forms.Label()
        Me.cmdNextPage = New System.Windows.Forms.Button()
        Me.cmdPrevPage = New System.Windows.Forms.Button()
        Me.cboZoom = New System.Windows.Forms.ComboBox()
        Me.panelButtons = New System.Windows.Forms.Panel()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.ctrlPreviewPro = New BELRATO.PrintPreviewNET()
        Me.panelNav.SuspendLayout()
        Me.panelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelNav
        '
        Me.panelNav.Controls.Add(Me.lblZoom)
        Me.panelNav.Controls.Add(Me.lblPage)
        Me.panelNav.Controls.Add(Me.cmdNextPage)
        Me.panelNav.Controls.Add(Me.cmdPrevPage)
        Me.panelNav.Controls.Add(Me.cboZoom)
        Me.panelNav.Location = New System.Drawing.Point(4, 364)
        Me.panelNav.Name = "panelNav"
        Me.panelNav.Size = New System.Drawing.Size(352, 32)
        Me.panelNav.TabIndex = 12
        '
        'lblZoom
        '
        Me.lblZoom.AutoSize = True
        Me.lblZoom.Location = New System.Drawing.Point(136, 6)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(34, 13)
        Me.lblZoom.TabIndex = 16
        Me.lblZoom.Text = "Zoom"
        '
        'lblPage
        '
        Me.lblPage.Location = New System.Drawing.Point(40, 5)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(56, 23)
        Me.lblPage.TabIndex = 12
        Me.lblPage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdNextPage
        '
        Me.cmdNextPage.Location = New System.Drawing.Point(96, 5)
        Me.cmdNextPage.Name = "cmdNextPage"
        Me.cmdNextPage.Size = New System.Drawing.Size(32, 23)
        Me.cmdNextPage.TabIndex = 11
        Me.cmdNextPage.Text = ">"
        '
        'cmdPrevPage
        '
        Me.cmdPrevPage.Location = New System.Drawing.Point(4, 5)
        Me.cmdPrevPage.Name = "cmdPrevPage"
        Me.cmdPrevPage.Size = New System.Drawing.Size(32, 23)
        Me.cmdPrevPage.TabIndex = 10
        Me.cmdPrevPage.Text = "<"
        '
        'cboZoom
        '
        Me.cboZoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZoom.Items.AddRange(New Object() {"100%", "150%", "200%", "300%", "400%", "500%"})
        Me.cboZoom.Location = New System.Drawing.Point(184, 6)
        Me.cboZoom.Name = "cboZoom"
        Me.cboZoom.Size = New System.Drawing.Size(86, 21)
        Me.cboZoom.TabIndex = 15
        '
        'panelButtons
        '
        Me.panelButtons.Controls.Add(Me.cmdPrint)
        Me.panelButtons.Controls.Add(Me.cmdClose)
        Me.panelButtons.Location = New System.Drawing.Point(528, 368)
        Me.panelButtons.Name = "panelButtons"
        Me.panelButtons.Size = New System.Drawing.Size(164, 32)
        Me.panelButtons.TabIndex = 13
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(4, 4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 23)
        Me.cmdPrint.TabIndex = 8
        Me.cmdPrint.Text = "&Print"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(84, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "&Cancel"
        '
        'ctrlPreviewPro
        '
        Me.ctrlPreviewPro.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctrlPreviewPro.Location = New System.Drawing.Point(0, 0)
        Me.ctrlPreviewPro.Name = "ctrlPreviewPro"
        Me.ctrlPreviewPro.ObjectAlign = BELRATO.PageItem.enmTextAlignment.Top
        Me.ctrlPreviewPro.Orientation = BELRATO.PrintPreviewNET.enmPageOrientation.Landscape
        Me.ctrlPreviewPro.PageSet = 0
        Me.ctrlPreviewPro.PaperSize = BELRATO.PrintPreviewNET.enmPaperSize.A2
        Me.ctrlPreviewPro.PrinterName = "\\printserver.example\hp LaserJet"
        Me.ctrlPreviewPro.Size = New System.Drawing.Size(696, 360)
        Me.ctrlPreviewPro.TabIndex = 14
        '
        'frmPrintPreviewNET
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(696, 401)
        Me.Controls.Add(Me.ctrlPreviewPro)
        Me.Controls.Add(Me.panelButtons)
        Me.Controls.Add(Me.panelNav)
        Me.KeyPreview = True
        Me.Name = "frmPrintPreviewNET"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PrintPreviewNET"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.panelNav.ResumeLayout(False)
        Me.panelNav.PerformLayout()
        Me.panelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
