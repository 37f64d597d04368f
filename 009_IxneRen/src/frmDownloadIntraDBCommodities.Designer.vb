<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownloadIntraDBCommodities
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
        Me.components = New System.ComponentModel.Container()
        Me.lblLastDownloadDate = New System.Windows.Forms.Label()
        Me.txtLastDownloadDate = New BELRATO.DateControl()
        Me.txtLastDownloadTime = New BELRATO.TimeControl()
        Me.lblLastDownloadTime = New System.Windows.Forms.Label()
        Me.cmdStartDownload = New System.Windows.Forms.Button()
        Me.lstStatus = New System.Windows.Forms.ListBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblDownloadDateFrom = New System.Windows.Forms.Label()
        Me.txtDownloadDateFrom = New BELRATO.DateControl()
        Me.cmdDownload = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblStock = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTimeWarn = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.pbar = New System.Windows.Forms.ProgressBar()
        Me.txtDownloadDateTo = New BELRATO.DateControl()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblStockHist = New System.Windows.Forms.Label()
        Me.lstStatusHist = New System.Windows.Forms.ListBox()
        Me.cmdCallFileDownloaded = New System.Windows.Forms.Button()
        Me.cmdNextTick = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLastDownloadDate
        '
        Me.lblLastDownloadDate.AutoSize = True
        Me.lblLastDownloadDate.Location = New System.Drawing.Point(9, 25)
        Me.lblLastDownloadDate.Name = "lblLastDownloadDate"
        Me.lblLastDownloadDate.Size = New System.Drawing.Size(100, 13)
        Me.lblLastDownloadDate.TabIndex = 20
        Me.lblLastDownloadDate.Text = "Last download date"
        '
        'txtLastDownloadDate
        '
        Me.txtLastDownloadDate.Location = New System.Drawing.Point(115, 22)
        Me.txtLastDownloadDate.Name = "txtLastDownloadDate"
        Me.txtLastDownloadDate.seperater = "."
        Me.txtLastDownloadDate.Size = New System.Drawing.Size(89, 20)
        Me.txtLastDownloadDate.TabIndex = 30
        '
        'txtLastDownloadTime
        '
        Me.txtLastDownloadTime.Location = New System.Drawing.Point(115, 48)
        Me.txtLastDownloadTime.Name = "txtLastDownloadTime"
        Me.txtLastDownloadTime.Size = New System.Drawing.Size(39, 20)
        Me.txtLastDownloadTime.TabIndex = 50
        '
        'lblLastDownloadTime
        '
        Me.lblLastDownloadTime.AutoSize = True
        Me.lblLastDownloadTime.Location = New System.Drawing.Point(9, 51)
        Me.lblLastDownloadTime.Name = "lblLastDownloadTime"
        Me.lblLastDownloadTime.Size = New System.Drawing.Size(98, 13)
        Me.lblLastDownloadTime.TabIndex = 40
        Me.lblLastDownloadTime.Text = "Last download time"
        '
        'cmdStartDownload
        '
        Me.cmdStartDownload.Location = New System.Drawing.Point(300, 20)
        Me.cmdStartDownload.Name = "cmdStartDownload"
        Me.cmdStartDownload.Size = New System.Drawing.Size(75, 23)
        Me.cmdStartDownload.TabIndex = 60
        Me.cmdStartDownload.Text = "Start"
        Me.cmdStartDownload.UseVisualStyleBackColor = True
        '
        'lstStatus
        '
        Me.lstStatus.FormattingEnabled = True
        Me.lstStatus.Location = New System.Drawing.Point(12, 100)
        Me.lstStatus.Name = "lstStatus"
        Me.lstStatus.Size = New System.Drawing.Size(444, 43)
        Me.lstStatus.TabIndex = 21
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(406, 197)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 80
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdStop
        '
        Me.cmdStop.Enabled = False
        Me.cmdStop.Location = New System.Drawing.Point(381, 20)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(75, 23)
        Me.cmdStop.TabIndex = 70
        Me.cmdStop.Text = "Stop"
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(346, 7)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(75, 23)
        Me.cmdTest.TabIndex = 24
        Me.cmdTest.Text = "Test"
        Me.cmdTest.UseVisualStyleBackColor = True
        Me.cmdTest.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(11, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Status:"
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(219, 25)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(16, 13)
        Me.lblTime.TabIndex = 26
        Me.lblTime.Text = "..."
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'lblDownloadDateFrom
        '
        Me.lblDownloadDateFrom.AutoSize = True
        Me.lblDownloadDateFrom.Location = New System.Drawing.Point(4, 9)
        Me.lblDownloadDateFrom.Name = "lblDownloadDateFrom"
        Me.lblDownloadDateFrom.Size = New System.Drawing.Size(30, 13)
        Me.lblDownloadDateFrom.TabIndex = 90
        Me.lblDownloadDateFrom.Text = "From"
        '
        'txtDownloadDateFrom
        '
        Me.txtDownloadDateFrom.Location = New System.Drawing.Point(40, 7)
        Me.txtDownloadDateFrom.Name = "txtDownloadDateFrom"
        Me.txtDownloadDateFrom.seperater = "."
        Me.txtDownloadDateFrom.Size = New System.Drawing.Size(89, 20)
        Me.txtDownloadDateFrom.TabIndex = 100
        '
        'cmdDownload
        '
        Me.cmdDownload.Location = New System.Drawing.Point(135, 31)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.Size = New System.Drawing.Size(75, 23)
        Me.cmdDownload.TabIndex = 130
        Me.cmdDownload.Text = "Download"
        Me.cmdDownload.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(11, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Daily download"
        '
        'lblStock
        '
        Me.lblStock.ForeColor = System.Drawing.Color.Blue
        Me.lblStock.Location = New System.Drawing.Point(343, 84)
        Me.lblStock.Name = "lblStock"
        Me.lblStock.Size = New System.Drawing.Size(113, 13)
        Me.lblStock.TabIndex = 33
        Me.lblStock.Text = "..."
        Me.lblStock.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblTimeWarn)
        Me.Panel1.Controls.Add(Me.lstStatus)
        Me.Panel1.Controls.Add(Me.txtLastDownloadDate)
        Me.Panel1.Controls.Add(Me.lblStock)
        Me.Panel1.Controls.Add(Me.lblLastDownloadDate)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtLastDownloadTime)
        Me.Panel1.Controls.Add(Me.lblLastDownloadTime)
        Me.Panel1.Controls.Add(Me.cmdStartDownload)
        Me.Panel1.Controls.Add(Me.cmdStop)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblTime)
        Me.Panel1.Location = New System.Drawing.Point(3, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(465, 151)
        Me.Panel1.TabIndex = 35
        '
        'lblTimeWarn
        '
        Me.lblTimeWarn.ForeColor = System.Drawing.Color.Red
        Me.lblTimeWarn.Location = New System.Drawing.Point(161, 54)
        Me.lblTimeWarn.Name = "lblTimeWarn"
        Me.lblTimeWarn.Size = New System.Drawing.Size(241, 43)
        Me.lblTimeWarn.TabIndex = 71
        Me.lblTimeWarn.Text = "If the last data download date/time is up to date, change the date to today and t" &
    "ime as @@@@ then click on start."
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(478, 183)
        Me.TabControl1.TabIndex = 36
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(470, 157)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Daily Data Download"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.pbar)
        Me.TabPage2.Controls.Add(Me.txtDownloadDateTo)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.lblStockHist)
        Me.TabPage2.Controls.Add(Me.lstStatusHist)
        Me.TabPage2.Controls.Add(Me.cmdTest)
        Me.TabPage2.Controls.Add(Me.txtDownloadDateFrom)
        Me.TabPage2.Controls.Add(Me.cmdDownload)
        Me.TabPage2.Controls.Add(Me.lblDownloadDateFrom)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(470, 157)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Historical Data Download"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'pbar
        '
        Me.pbar.Location = New System.Drawing.Point(7, 136)
        Me.pbar.Name = "pbar"
        Me.pbar.Size = New System.Drawing.Size(457, 14)
        Me.pbar.TabIndex = 39
        '
        'txtDownloadDateTo
        '
        Me.txtDownloadDateTo.Location = New System.Drawing.Point(40, 33)
        Me.txtDownloadDateTo.Name = "txtDownloadDateTo"
        Me.txtDownloadDateTo.seperater = "."
        Me.txtDownloadDateTo.Size = New System.Drawing.Size(89, 20)
        Me.txtDownloadDateTo.TabIndex = 120
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 110
        Me.Label2.Text = "To"
        '
        'lblStockHist
        '
        Me.lblStockHist.ForeColor = System.Drawing.Color.Blue
        Me.lblStockHist.Location = New System.Drawing.Point(351, 41)
        Me.lblStockHist.Name = "lblStockHist"
        Me.lblStockHist.Size = New System.Drawing.Size(113, 13)
        Me.lblStockHist.TabIndex = 36
        Me.lblStockHist.Text = "..."
        Me.lblStockHist.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstStatusHist
        '
        Me.lstStatusHist.FormattingEnabled = True
        Me.lstStatusHist.Location = New System.Drawing.Point(7, 61)
        Me.lstStatusHist.Name = "lstStatusHist"
        Me.lstStatusHist.Size = New System.Drawing.Size(457, 69)
        Me.lstStatusHist.TabIndex = 35
        '
        'cmdCallFileDownloaded
        '
        Me.cmdCallFileDownloaded.Location = New System.Drawing.Point(3, 197)
        Me.cmdCallFileDownloaded.Name = "cmdCallFileDownloaded"
        Me.cmdCallFileDownloaded.Size = New System.Drawing.Size(142, 23)
        Me.cmdCallFileDownloaded.TabIndex = 81
        Me.cmdCallFileDownloaded.Text = "For Alex: Do not click"
        Me.cmdCallFileDownloaded.UseVisualStyleBackColor = True
        Me.cmdCallFileDownloaded.Visible = False
        '
        'cmdNextTick
        '
        Me.cmdNextTick.Location = New System.Drawing.Point(151, 197)
        Me.cmdNextTick.Name = "cmdNextTick"
        Me.cmdNextTick.Size = New System.Drawing.Size(142, 23)
        Me.cmdNextTick.TabIndex = 82
        Me.cmdNextTick.Text = "For Alex: Get Next Tick"
        Me.cmdNextTick.UseVisualStyleBackColor = True
        Me.cmdNextTick.Visible = False
        '
        'frmDownloadIntraDBCommodities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(486, 224)
        Me.Controls.Add(Me.cmdNextTick)
        Me.Controls.Add(Me.cmdCallFileDownloaded)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmDownloadIntraDBCommodities"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Download Intraday data (Commodities)"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblLastDownloadDate As Label
    Friend WithEvents txtLastDownloadDate As BELRATO.DateControl
    Friend WithEvents txtLastDownloadTime As BELRATO.TimeControl
    Friend WithEvents lblLastDownloadTime As Label
    Friend WithEvents cmdStartDownload As Button
    Friend WithEvents lstStatus As ListBox
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdStop As Button
    Friend WithEvents cmdTest As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblTime As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents lblDownloadDateFrom As Label
    Friend WithEvents txtDownloadDateFrom As BELRATO.DateControl
    Friend WithEvents cmdDownload As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Label4 As Label
    Friend WithEvents lblStock As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lstStatusHist As ListBox
    Friend WithEvents lblStockHist As Label
    Friend WithEvents txtDownloadDateTo As BELRATO.DateControl
    Friend WithEvents Label2 As Label
    Friend WithEvents pbar As ProgressBar
    Friend WithEvents cmdCallFileDownloaded As Button
    Friend WithEvents lblTimeWarn As Label
    Friend WithEvents cmdNextTick As Button
End Class
