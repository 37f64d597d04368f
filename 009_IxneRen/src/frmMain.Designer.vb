<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntraday = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStockEventViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsPrepareQuickSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyDataCD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbMain = New System.Windows.Forms.ToolStrip()
        Me.tbbComment = New System.Windows.Forms.ToolStripButton()
        Me.stsMain = New System.Windows.Forms.StatusStrip()
        Me.lblIntradayMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tabIntraday = New System.Windows.Forms.TabControl()
        Me.tabMessages = New System.Windows.Forms.TabPage()
        Me.lstIntradayMsg = New System.Windows.Forms.ListBox()
        Me.tabRiskMgmt = New System.Windows.Forms.TabPage()
        Me.lstRiskMgmt = New System.Windows.Forms.ListBox()
        Me.tabRisk = New System.Windows.Forms.TabPage()
        Me.lstRisk = New System.Windows.Forms.ListBox()
        Me.mnuMain.SuspendLayout()
        Me.tbMain.SuspendLayout()
        Me.stsMain.SuspendLayout()
        Me.tabIntraday.SuspendLayout()
        Me.tabMessages.SuspendLayout()
        Me.tabRiskMgmt.SuspendLayout()
        Me.tabRisk.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChart, Me.mnuIntraday, Me.mnuTools})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1024, 24)
        Me.mnuMain.TabIndex = 0
        '
        'mnuChart
        '
        Me.mnuChart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComment})
        Me.mnuChart.Name = "mnuChart"
        Me.mnuChart.Text = "&Chart"
        '
        'mnuComment
        '
        Me.mnuComment.Name = "mnuComment"
        Me.mnuComment.Text = "Stock &Comment"
        '
        'mnuIntraday
        '
        Me.mnuIntraday.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStockEventViewer})
        Me.mnuIntraday.Name = "mnuIntraday"
        Me.mnuIntraday.Text = "&Intraday"
        '
        'mnuStockEventViewer
        '
        Me.mnuStockEventViewer.Name = "mnuStockEventViewer"
        Me.mnuStockEventViewer.Text = "Intraday &Action Viewer"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsPrepareQuickSearch, Me.mnuCopyDataCD})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Text = "&Tools"
        '
        'mnuToolsPrepareQuickSearch
        '
        Me.mnuToolsPrepareQuickSearch.Name = "mnuToolsPrepareQuickSearch"
        Me.mnuToolsPrepareQuickSearch.Text = "Prepare &QuickSearch Database"
        '
        'mnuCopyDataCD
        '
        Me.mnuCopyDataCD.Name = "mnuCopyDataCD"
        Me.mnuCopyDataCD.Text = "Copy Data from &CD"
        '
        'tbMain
        '
        Me.tbMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbbComment})
        Me.tbMain.Location = New System.Drawing.Point(0, 24)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.Size = New System.Drawing.Size(1024, 25)
        Me.tbMain.TabIndex = 1
        '
        'tbbComment
        '
        Me.tbbComment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbbComment.Name = "stockcomment"
        Me.tbbComment.Tag = "stockcomment"
        Me.tbbComment.Text = "Comment"
        Me.tbbComment.ToolTipText = "Displays comment for a stock"
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblIntradayMsg})
        Me.stsMain.Location = New System.Drawing.Point(0, 706)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Size = New System.Drawing.Size(1024, 22)
        Me.stsMain.TabIndex = 3
        '
        'lblIntradayMsg
        '
        Me.lblIntradayMsg.Name = "lblIntradayMsg"
        Me.lblIntradayMsg.Spring = True
        Me.lblIntradayMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabIntraday
        '
        Me.tabIntraday.Controls.Add(Me.tabMessages)
        Me.tabIntraday.Controls.Add(Me.tabRiskMgmt)
        Me.tabIntraday.Controls.Add(Me.tabRisk)
        Me.tabIntraday.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tabIntraday.Name = "tabIntraday"
        Me.tabIntraday.Size = New System.Drawing.Size(1024, 120)
        Me.tabIntraday.TabIndex = 2
        Me.tabIntraday.Visible = False
        '
        'tabMessages
        '
        Me.tabMessages.Controls.Add(Me.lstIntradayMsg)
        Me.tabMessages.Name = "tabMessages"
        Me.tabMessages.Text = "Messages"
        '
        'lstIntradayMsg
        '
        Me.lstIntradayMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstIntradayMsg.HorizontalScrollbar = True
        Me.lstIntradayMsg.Name = "lstIntradayMsg"
        '
        'tabRiskMgmt
        '
        Me.tabRiskMgmt.Controls.Add(Me.lstRiskMgmt)
        Me.tabRiskMgmt.Name = "tabRiskMgmt"
        Me.tabRiskMgmt.Text = "Risk Management"
        '
        'lstRiskMgmt
        '
        Me.lstRiskMgmt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRiskMgmt.HorizontalScrollbar = True
        Me.lstRiskMgmt.Name = "lstRiskMgmt"
        '
        'tabRisk
        '
        Me.tabRisk.Controls.Add(Me.lstRisk)
        Me.tabRisk.Name = "tabRisk"
        Me.tabRisk.Text = "Errors"
        '
        'lstRisk
        '
        Me.lstRisk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRisk.HorizontalScrollbar = True
        Me.lstRisk.Name = "lstRisk"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 728)
        Me.Controls.Add(Me.tabIntraday)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.tbMain)
        Me.Controls.Add(Me.mnuMain)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tbMain.ResumeLayout(False)
        Me.tbMain.PerformLayout()
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.tabIntraday.ResumeLayout(False)
        Me.tabMessages.ResumeLayout(False)
        Me.tabRiskMgmt.ResumeLayout(False)
        Me.tabRisk.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuChart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntraday As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStockEventViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsPrepareQuickSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyDataCD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tbbComment As System.Windows.Forms.ToolStripButton
    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents lblIntradayMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tabIntraday As System.Windows.Forms.TabControl
    Friend WithEvents tabMessages As System.Windows.Forms.TabPage
    Friend WithEvents lstIntradayMsg As System.Windows.Forms.ListBox
    Friend WithEvents tabRiskMgmt As System.Windows.Forms.TabPage
    Friend WithEvents lstRiskMgmt As System.Windows.Forms.ListBox
    Friend WithEvents tabRisk As System.Windows.Forms.TabPage
    Friend WithEvents lstRisk As System.Windows.Forms.ListBox
End Class
