''' <summary>
''' Opens exchange and finance web pages for one company code, which Initialise stores before the
''' form is used. IsNumeric classifies the code: numeric codes are padded to six digits and use
''' mBSELinks, and other codes use mNSELinks. cmdShow_Click takes the table entry at the checked
''' radio button's Tag and appends the code. The Google and Yahoo buttons build their own URLs from
''' the same stored code, and every link opens through General.LaunchURL.
''' </summary>
Public Class frmFundamentalInfo
    ''' <summary>
    ''' Every click handler reads this value, so it is empty until Initialise runs. Whether it is
    ''' numeric decides which table and suffix are used.
    ''' </summary>
    Private msCode As String
    ''' <summary>
    ''' Base URLs indexed by radio button Tag; the code is appended right after the trailing
    ''' parameter name.
    ''' </summary>
    Private mNSELinks() As String = {"http://www.nseindia.com/marketinfo/companyinfo/eod/address.jsp?symbol=", _
                                     "http://www.nseindia.com/marketinfo/companyinfo/eod/action.jsp?symbol=", _
                                     "http://www.nseindia.com/marketinfo/companyinfo/eod/announcements.jsp?symbol=", _
                                     "http://www.nseindia.com/marketinfo/companyinfo/eod/boardmeeting.jsp?symbol=", _
                                     "http://www.nseindia.com/marketinfo/companyinfo/eod/corp_res.jsp?symbol=", _
                                     "http://www.nseindia.com/marketinfo/companyinfo/eod/shareholding/shareholdingList.jsp?symbol=", _
                                     "http://www.nseindia.com/marketinfo/companyinfo/eod/resHistory.jsp?symbol=", _
                                     "http://www.nseindia.com/companytracker/cmtracker.jsp?symbol="}

    ''' <summary>
    ''' Same index order as mNSELinks; an empty entry makes cmdShow_Click open nothing for that
    ''' option.
    ''' </summary>
    Private mBSELinks() As String = {"http://www.bseindia.com/qresann/comp_info.asp?scrip_cd=", _
                                     "", _
                                     "http://www.bseindia.com/qresann/announcecom.asp?scrip_cd=", _
                                     "", _
                                     "http://www.bseindia.com/qresann/result.asp?scrip_cd=", _
                                     "http://www.bseindia.com/shareholding/searchresult.asp?scripcd=", _
                                     ""}
    


    ''' <summary>
    ''' Radio buttons get fixed texts, and any other sender supplies its own text through its Tag,
    ''' read late-bound. Handled is set even when no text is found.
    ''' </summary>
    Private Sub ContextHelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles cmdCancel.HelpRequested, rbCorporateAnnouncement.HelpRequested, rbShareholdingPattern.HelpRequested, rbResultCompare.HelpRequested, rbFinancialResults.HelpRequested, rbCorporateAction.HelpRequested, rbCompanyInfo.HelpRequested, rbBoardMeetingInfo.HelpRequested, cmdShow.HelpRequested, cmdGoogleFinance.HelpRequested, cmdYahooFinance.HelpRequested, rbNSEMarketTracker.HelpRequested
        Dim sHelpText As String = ""
        If sender Is rbCompanyInfo Then
            sHelpText = "Displays the 'Company Address' page on the exchange website."
        ElseIf sender Is rbCorporateAction Then
            sHelpText = "Displays the 'Corporate Action' page on the exchange website."
        ElseIf sender Is rbCorporateAnnouncement Then
            sHelpText = "Displays the 'Corporate Announcements' page on the exchange website."
        ElseIf sender Is rbBoardMeetingInfo Then
            sHelpText = "Displays the 'Board Meetings' page on the exchange website."
        ElseIf sender Is rbFinancialResults Then
            sHelpText = "Displays the 'Financial Results' page on the exchange website."
        ElseIf sender Is rbShareholdingPattern Then
            sHelpText = "Displays the 'Shareholding Pattern' page on the exchange website."
        ElseIf sender Is rbResultCompare Then
            sHelpText = "Displays the 'Latest Financial Results' page on the exchange website."
        ElseIf sender Is rbNSEMarketTracker Then
            sHelpText = "Displays the 'Market Tracker' page on the NSE website."
        Else
            sHelpText = sender.tag
        End If
        If sHelpText <> "" Then
            General.ShowContextHelp(sHelpText, "", "")
        End If
        hlpevent.Handled = True
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        Dim rb As RadioButton
        Dim sLink As String
        ' Only controls placed directly on the form are scanned.
        For Each ctrl As Control In Me.Controls
            If TypeOf (ctrl) Is RadioButton Then
                rb = CType(ctrl, RadioButton)
                If rb.Checked Then
                    ' This is the same test Initialise used, so a padded code such as 500532 reads
                    ' from mBSELinks.
                    If Not IsNumeric(msCode) Then
                        ' Val turns the Tag into an index, so a Tag of "3" picks the fourth entry
                        ' and a non-numeric Tag gives 0.
                        sLink = mNSELinks(CInt(Val(rb.Tag)))
                    Else
                        sLink = mBSELinks(CInt(Val(rb.Tag)))

                    End If
                    ' Skips empty table entries and an empty code, so a bare base URL is never
                    ' launched.
                    If sLink <> "" And msCode <> "" Then
                        sLink = sLink & msCode
                        General.LaunchURL(sLink)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Numeric codes disable four options and show the Google button; other codes disable that
    ''' button. An empty string is not numeric, so it takes the second branch.
    ''' </summary>
    Public Sub Initialise(ByVal sCode As String)
        Dim sPrefix As String = "500"
        msCode = sCode
        If IsNumeric(msCode) Then
            cmdGoogleFinance.Visible = True
            rbCorporateAction.Enabled = False
            rbBoardMeetingInfo.Enabled = False
            rbResultCompare.Enabled = False
            rbNSEMarketTracker.Enabled = False

            ' Pads to six digits from the front of "500000". For example, "1234" becomes "501234",
            ' "532" becomes "500532" and "12" becomes "500012".
            If msCode.Length < 6 Then
                msCode = sPrefix.PadRight(6, "0"c).Substring(0, 6 - msCode.Length) & msCode
            End If
        Else
            cmdGoogleFinance.Enabled = False
        End If
    End Sub

    Private Sub cmdGoogleFinance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoogleFinance.Click
        ' %3A is the URL-encoded colon, giving "BOM:" followed by the code.
        Dim sLink As String = "http://finance.google.com/finance?q=BOM%3A" & msCode
        General.LaunchURL(sLink)
    End Sub

    Private Sub cmdYahooFinance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYahooFinance.Click
        Dim sLink As String

        ' The exchange suffix follows the same numeric test: .BO for numeric codes, .NS for
        ' symbols.
        If IsNumeric(msCode) Then
            sLink = "http://in.finance.yahoo.com/q/bc?s=" & msCode & ".BO&t=1d&l=on&z=m&q=l&c="
        Else
            sLink = "http://in.finance.yahoo.com/q/bc?s=" & msCode & ".NS&t=1d&l=on&z=m&q=l&c="
        End If
        General.LaunchURL(sLink)
    End Sub

    Private Sub frmFundamentalInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDisclaimer.Text = "@@CO@@ will display appropriate web page from the above mentioned Finance websites. The information displayed is the property of the respective websites/exchanges. We do not claim ownership of the data. @@CO@@ merely assists you by jumping to the appropriate web page for the chosen company."
        ' Every placeholder is replaced, so the licensee name appears in both sentences.
        lblDisclaimer.Text = lblDisclaimer.Text.Replace("@@CO@@", General.LicensedTo())
    End Sub
End Class
