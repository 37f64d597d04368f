''' <summary>
''' Shows a fixed list of seven numbered trading rules in a label, and returns OK to the caller only
''' when the user presses the agree button.
''' </summary>
Public Class frmProGuidelines
    Private Sub cmdIAgree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIAgree.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it and makes ShowDialog
        ' return OK.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmProGuidelines_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Cleared first so the rules replace any designer text instead of being appended to it;
        ' each following line adds one rule as its number, a tab and a CRLF break.
        lblGuidelines.Text = ""
        lblGuidelines.Text &= "1." & vbTab & "Deciding the quantity based on your loss comfort." & vbCrLf
        lblGuidelines.Text &= "2." & vbTab & "Following stop loss mentioned." & vbCrLf
        lblGuidelines.Text &= "3." & vbTab & "Deciding a max loss value for the day." & vbCrLf
        lblGuidelines.Text &= "4." & vbTab & "Entering only one or two or max three trades in a day." & vbCrLf
        lblGuidelines.Text &= "5." & vbTab & "On a profitable trade stop trading for the day." & vbCrLf
        lblGuidelines.Text &= "6." & vbTab & "First trade loss second trade profit and if net off is profit then stop trading for the day." & vbCrLf
        lblGuidelines.Text &= "7." & vbTab & "Follow this strategy for 6 months to arrive at a conclusion." & vbCrLf
    End Sub
End Class
