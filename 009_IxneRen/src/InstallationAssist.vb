''' <summary>
''' A wizard form: Initialise shows one of four panels stacked at the same spot, sets which
''' navigation buttons appear, and records the current page in mnPage. Next and Previous read mnPage
''' and the rbCD radio button to choose between page 2 and page 21, so both branch paths lead on to
''' page 3 and back. Buttons on the pages either call handlers on gfrmMain or open download
''' locations through General.LaunchURL. Once the quick search step has run, bQSPrepared turns
''' Cancel/Finish into a notice that ends the whole application.
''' </summary>
Public Class InstallationAssist
    Private mnPage As Integer
    ''' <summary>
    ''' Only Button4_Click sets this; once it is True, cancelling no longer closes the dialog but
    ''' terminates the program.
    ''' </summary>
    Private bQSPrepared As Boolean = False
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        If bQSPrepared = False Then
            If MsgBox("Are you sure you wish to cancel Installation Assist?", MsgBoxStyle.YesNo, LicensedTo) = MsgBoxResult.Yes Then
                ' Setting DialogResult closes a form shown modally; answering No leaves the wizard
                ' open.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        Else
            MsgBox("Installation steps have been completed. You need to Restart fendadex for the changes to take effect. Click OK to end fendadex.", MsgBoxStyle.OkOnly, LicensedTo())
            End
        End If
    End Sub
    ''' <summary>
    ''' Expects 1, 2, 21 or 3; any other value is stored in mnPage but changes no panel, and then
    ''' neither Next nor Previous matches a branch.
    ''' </summary>
    Public Sub Initialise(ByVal nPage As Integer)
        mnPage = nPage
        If nPage = 1 Then
            pnlPage1.Visible = True
            pnlPage2.Visible = False
            pnlPage21.Visible = False
            pnlPage3.Visible = False
            cmdPrevious.Visible = False
            cmdNext.Visible = True
            cmdCancel.Visible = True
        ElseIf nPage = 2 Then
            pnlPage1.Visible = False
            pnlPage2.Visible = True
            pnlPage21.Visible = False
            pnlPage3.Visible = False
            cmdPrevious.Visible = True
            cmdNext.Visible = True
            cmdCancel.Visible = True
        ElseIf nPage = 21 Then
            pnlPage1.Visible = False
            pnlPage2.Visible = False
            pnlPage21.Visible = True
            pnlPage3.Visible = False
            cmdPrevious.Visible = True
            cmdNext.Visible = True
            cmdCancel.Visible = True
        ElseIf nPage = 3 Then
            pnlPage1.Visible = False
            pnlPage2.Visible = False
            pnlPage21.Visible = False
            pnlPage3.Visible = True
            cmdPrevious.Visible = False
            cmdNext.Visible = False
            cmdCancel.Visible = True
            ' Page 3 hides both navigation buttons, so this relabelled Cancel is the only way out.
            cmdCancel.Text = "Finish"
        End If
    End Sub
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ' Example: on page 1 with rbCD unchecked, Next goes to 21. Previous from page 3 checks
        ' rbCD again to pick the return page.
        If mnPage = 1 Then
            If rbCD.Checked = True Then
                Initialise(2)
            Else
                Initialise(21)
            End If
        ElseIf mnPage = 2 Or mnPage = 21 Then
            Initialise(3)
        End If
    End Sub
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        If mnPage = 2 Or mnPage = 21 Then
            Initialise(1)
        ElseIf mnPage = 3 Then
            If rbCD.Checked = True Then
                Initialise(2)
            Else
                Initialise(21)
            End If
        End If
    End Sub
    Private Sub InstallationAssist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Placing every panel at page 1's position lets Initialise switch pages by visibility
        ' alone.
        pnlPage2.Location = pnlPage1.Location
        pnlPage21.Location = pnlPage1.Location
        pnlPage3.Location = pnlPage1.Location
    End Sub
    Private Sub cmdInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInstall.Click
        ' Calls the main form's menu handler directly, with no sender or event arguments.
        gfrmMain.mnuCopyDataCD_Click(Nothing, Nothing)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        General.LaunchURL("http://www.downloads.example/marketdata/7z462.exe")
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        General.LaunchURL("http://www.downloads.example/marketdata/dap91.exe")
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        General.LaunchURL("http://www.marketfiles.example/marketdata/FENDADEX_DATA.7z")
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        gfrmMain.mnuToolsPrepareQuickSearch_Click(Nothing, Nothing)
        ' The flag is set only after the call returns, so if the call throws, it stays False.
        bQSPrepared = True
    End Sub
End Class
