''' <summary>
''' A multi-page wizard dialog that shows one of four panels, numbered 1, 2, 21 and 3, and moves the
''' user between them. Initialise is the one place that sets which panel and buttons are visible,
''' and it records the current page in mnPage. The Next and Previous handlers read mnPage to choose
''' the following page. The rbCD choice on page 1 decides whether the middle step is page 2 or page
''' 21. Other buttons open fixed addresses, copy data to disk or prepare quick search, and that last
''' step changes what Cancel does.
''' </summary>
Public Class InstallationAssistPro

    ''' <summary>
    ''' Current page number; only 1, 2, 21 and 3 mean anything to Initialise and the navigation
    ''' handlers.
    ''' </summary>
    Private mnPage As Integer
    ''' <summary>
    ''' Set once quick search has been prepared; from then on Cancel ends the whole program instead
    ''' of closing the dialog.
    ''' </summary>
    Private bQSPrepared As Boolean = False

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        If bQSPrepared = False Then
            ' The dialog closes only on a Yes answer; No leaves it open on its current page.
            If MsgBox("Are you sure you wish to cancel Installation Assist?", MsgBoxStyle.YesNo, General.LicensedTo) = MsgBoxResult.Yes Then DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            MsgBox("Installation steps have been completed. You need to Restart fendadex for the changes to take effect. Click OK to end fendadex.", MsgBoxStyle.OkOnly, General.LicensedTo)
            End
        End If
    End Sub

    ''' <summary>
    ''' Any other number still updates mnPage but changes no panel or button, so Next and Previous
    ''' then match no branch.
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

            cmdPrevious.Visible = False
            cmdNext.Visible = False
            cmdCancel.Visible = True
            ' Pages 2, 21 and 3 hide Next and Previous, so the user leaves these pages through
            ' Cancel, now labelled Finish.
            cmdCancel.Text = "Finish"
        ElseIf nPage = 21 Then
            pnlPage1.Visible = False
            pnlPage2.Visible = False
            pnlPage21.Visible = True
            pnlPage3.Visible = False

            cmdPrevious.Visible = False
            cmdNext.Visible = False
            cmdCancel.Visible = True
            cmdCancel.Text = "Finish"
        ElseIf nPage = 3 Then
            pnlPage1.Visible = False
            pnlPage2.Visible = False
            pnlPage21.Visible = False
            pnlPage3.Visible = True

            cmdPrevious.Visible = False
            cmdNext.Visible = False
            cmdCancel.Visible = True
            cmdCancel.Text = "Finish"
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        ' For example, on page 1 with rbCD unchecked, Next calls Initialise(21) and page 21 is
        ' shown.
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
            ' Page 3 goes back to whichever middle page rbCD selects, so the choice made on page 1
            ' is kept.
            If rbCD.Checked = True Then
                Initialise(2)
            Else
                Initialise(21)
            End If
        End If
    End Sub

    Private Sub InstallationAssist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Panels are stacked at page 1's position, so toggling visibility swaps pages in one spot.
        pnlPage2.Location = pnlPage1.Location
        pnlPage21.Location = pnlPage1.Location
        pnlPage3.Location = pnlPage1.Location
    End Sub

    Private Sub cmdInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInstall.Click
        ' The copy is handled by the main form, and this dialog keeps no record of whether it ran.
        Main.gfrmMain.CopyFendadexProDataToDisk()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        General.LaunchURL("http://downloads.example/marketdata/7z462.exe")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        General.LaunchURL("http://downloads.example/marketdata/dap91.exe")
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        General.LaunchURL("http://mirror.example/marketdata/FENDADEXPro_DATA.7z")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Passing Nothing for sender and event arguments runs the main form's menu handler
        ' directly. The flag is set only after it returns, so an exception leaves Cancel's normal
        ' behaviour.
        Main.gfrmMain.mnuToolsPrepareQuickSearch_Click(Nothing, Nothing)
        bQSPrepared = True
    End Sub

End Class
