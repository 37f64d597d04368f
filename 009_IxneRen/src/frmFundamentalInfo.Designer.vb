<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFundamentalInfo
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbCompanyInfo = New System.Windows.Forms.RadioButton()
        Me.rbCorporateAction = New System.Windows.Forms.RadioButton()
        Me.rbBoardMeetingInfo = New System.Windows.Forms.RadioButton()
        Me.rbCorporateAnnouncement = New System.Windows.Forms.RadioButton()
        Me.rbResultCompare = New System.Windows.Forms.RadioButton()
        Me.rbShareholdingPattern = New System.Windows.Forms.RadioButton()
        Me.rbFinancialResults = New System.Windows.Forms.RadioButton()
        Me.cmdShow = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDisclaimer = New System.Windows.Forms.Label()
        Me.cmdGoogleFinance = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdYahooFinance = New System.Windows.Forms.Button()
        Me.rbNSEMarketTracker = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(284, 56)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please note: The application will open a window in your browser for displaying fun" & _
    "damental information. It is therefore necessary that you should be connected to " & _
    "the internet."
        '
        'rbCompanyInfo
        '
        Me.rbCompanyInfo.Checked = True
        Me.rbCompanyInfo.Location = New System.Drawing.Point(8, 64)
        Me.rbCompanyInfo.Name = "rbCompanyInfo"
        Me.rbCompanyInfo.Size = New System.Drawing.Size(244, 16)
        Me.rbCompanyInfo.TabIndex = 1
        Me.rbCompanyInfo.TabStop = True
        Me.rbCompanyInfo.Tag = "0"
        Me.rbCompanyInfo.Text = "Comany Information (address etc.)"
        '
        'rbCorporateAction
        '
        Me.rbCorporateAction.Location = New System.Drawing.Point(8, 80)
        Me.rbCorporateAction.Name = "rbCorporateAction"
        Me.rbCorporateAction.Size = New System.Drawing.Size(244, 16)
        Me.rbCorporateAction.TabIndex = 2
        Me.rbCorporateAction.Tag = "1"
        Me.rbCorporateAction.Text = "Corporate Action"
        '
        'rbBoardMeetingInfo
        '
        Me.rbBoardMeetingInfo.Location = New System.Drawing.Point(8, 112)
        Me.rbBoardMeetingInfo.Name = "rbBoardMeetingInfo"
        Me.rbBoardMeetingInfo.Size = New System.Drawing.Size(244, 16)
        Me.rbBoardMeetingInfo.TabIndex = 4
        Me.rbBoardMeetingInfo.Tag = "3"
        Me.rbBoardMeetingInfo.Text = "Board Meetings"
        '
        'rbCorporateAnnouncement
        '
        Me.rbCorporateAnnouncement.Location = New System.Drawing.Point(8, 96)
        Me.rbCorporateAnnouncement.Name = "rbCorporateAnnouncement"
        Me.rbCorporateAnnouncement.Size = New System.Drawing.Size(244, 16)
        Me.rbCorporateAnnouncement.TabIndex = 3
        Me.rbCorporateAnnouncement.Tag = "2"
        Me.rbCorporateAnnouncement.Text = "Corporate Announcements"
        '
        'rbResultCompare
        '
        Me.rbResultCompare.Location = New System.Drawing.Point(8, 160)
        Me.rbResultCompare.Name = "rbResultCompare"
        Me.rbResultCompare.Size = New System.Drawing.Size(244, 16)
        Me.rbResultCompare.TabIndex = 8
        Me.rbResultCompare.Tag = "6"
        Me.rbResultCompare.Text = "Compare Results"
        '
        'rbShareholdingPattern
        '
        Me.rbShareholdingPattern.Location = New System.Drawing.Point(8, 144)
        Me.rbShareholdingPattern.Name = "rbShareholdingPattern"
        Me.rbShareholdingPattern.Size = New System.Drawing.Size(244, 16)
        Me.rbShareholdingPattern.TabIndex = 6
        Me.rbShareholdingPattern.Tag = "5"
        Me.rbShareholdingPattern.Text = "Shareholding Pattern"
        '
        'rbFinancialResults
        '
        Me.rbFinancialResults.Location = New System.Drawing.Point(8, 128)
        Me.rbFinancialResults.Name = "rbFinancialResults"
        Me.rbFinancialResults.Size = New System.Drawing.Size(244, 16)
        Me.rbFinancialResults.TabIndex = 5
        Me.rbFinancialResults.Tag = "4"
        Me.rbFinancialResults.Text = "Financial Results"
        '
        'cmdShow
        '
        Me.cmdShow.Location = New System.Drawing.Point(130, 205)
        Me.cmdShow.Name = "cmdShow"
        Me.cmdShow.Size = New System.Drawing.Size(83, 23)
        Me.cmdShow.TabIndex = 9
        Me.cmdShow.Tag = "Opens a browser window displaying the appropriate web page related to the chosen " & _
    "fundamental information parameter."
        Me.cmdShow.Text = "&Show"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(219, 205)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(62, 23)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Tag = "Closes the dialog box."
        Me.cmdCancel.Text = "Cancel"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(10, 309)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Disclaimer:"
        '
        'lblDisclaimer
        '
        Me.lblDisclaimer.Location = New System.Drawing.Point(10, 329)
        Me.lblDisclaimer.Name = "lblDisclaimer"
        Me.lblDisclaimer.Size = New System.Drawing.Size(278, 96)
        Me.lblDisclaimer.TabIndex = 12
        '
        'cmdGoogleFinance
        '
        Me.cmdGoogleFinance.Location = New System.Drawing.Point(10, 252)
        Me.cmdGoogleFinance.Name = "cmdGoogleFinance"
        Me.cmdGoogleFinance.Size = New System.Drawing.Size(162, 23)
        Me.cmdGoogleFinance.TabIndex = 11
        Me.cmdGoogleFinance.Tag = "Opens the google finance page for the selected scrip."
        Me.cmdGoogleFinance.Text = "Google Finance (BSE only)"
        Me.cmdGoogleFinance.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 235)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Other Websites"
        '
        'cmdYahooFinance
        '
        Me.cmdYahooFinance.Location = New System.Drawing.Point(10, 281)
        Me.cmdYahooFinance.Name = "cmdYahooFinance"
        Me.cmdYahooFinance.Size = New System.Drawing.Size(162, 23)
        Me.cmdYahooFinance.TabIndex = 12
        Me.cmdYahooFinance.Tag = "Opens the yahoo finance page for the selected scrip."
        Me.cmdYahooFinance.Text = "Yahoo Finance"
        Me.cmdYahooFinance.UseVisualStyleBackColor = True
        '
        'rbNSEMarketTracker
        '
        Me.rbNSEMarketTracker.Location = New System.Drawing.Point(8, 178)
        Me.rbNSEMarketTracker.Name = "rbNSEMarketTracker"
        Me.rbNSEMarketTracker.Size = New System.Drawing.Size(244, 16)
        Me.rbNSEMarketTracker.TabIndex = 15
        Me.rbNSEMarketTracker.Tag = "7"
        Me.rbNSEMarketTracker.Text = "NSE Market Tracker"
        '
        'frmFundamentalInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(292, 433)
        Me.Controls.Add(Me.rbNSEMarketTracker)
        Me.Controls.Add(Me.cmdYahooFinance)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdGoogleFinance)
        Me.Controls.Add(Me.lblDisclaimer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdShow)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.rbResultCompare)
        Me.Controls.Add(Me.rbShareholdingPattern)
        Me.Controls.Add(Me.rbFinancialResults)
        Me.Controls.Add(Me.rbBoardMeetingInfo)
        Me.Controls.Add(Me.rbCorporateAnnouncement)
        Me.Controls.Add(Me.rbCorporateAction)
        Me.Controls.Add(Me.rbCompanyInfo)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFundamentalInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fundamental Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbCompanyInfo As System.Windows.Forms.RadioButton
    Friend WithEvents rbCorporateAction As System.Windows.Forms.RadioButton
    Friend WithEvents rbBoardMeetingInfo As System.Windows.Forms.RadioButton
    Friend WithEvents rbCorporateAnnouncement As System.Windows.Forms.RadioButton
    Friend WithEvents rbResultCompare As System.Windows.Forms.RadioButton
    Friend WithEvents rbShareholdingPattern As System.Windows.Forms.RadioButton
    Friend WithEvents rbFinancialResults As System.Windows.Forms.RadioButton
    Friend WithEvents cmdShow As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDisclaimer As System.Windows.Forms.Label
    Friend WithEvents cmdGoogleFinance As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdYahooFinance As System.Windows.Forms.Button
    Friend WithEvents rbNSEMarketTracker As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
