''' <summary>
''' Displays a strategy document chosen by the one-letter segment code in cmdPerformance.Tag and
''' opens a matching performance report for that code. The Tag must be set before the form loads,
''' because Load builds the file name from it.
''' </summary>
Public Class frmProTrader
    ''' <summary>
    ''' The strategy of the segment in cmdPerformance's Tag, from ptI.rtf, ptP.rtf or ptD.rtf in the program folder.
    ''' </summary>
    Private Sub frmProTrader_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing file leaves the box empty instead of raising an error. The name is joined
        ' directly onto gsINIPath, so that path must end with a separator.
        If My.Computer.FileSystem.FileExists(gsINIPath & "pt" & cmdPerformance.Tag & ".rtf") Then RichTextBox1.LoadFile(gsINIPath & "pt" & cmdPerformance.Tag & ".rtf")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Cancel closes the modal form, and ShowDialog returns Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub RichTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox1.KeyPress
        ' Marking every key press handled keeps typed characters out of the box while selection
        ' and scrolling still work.
        e.Handled = True
    End Sub

    Private Sub cmdPerformance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPerformance.Click
        ' Only I, P and D have a report; any other Tag does nothing.
        If cmdPerformance.Tag = "I" Then
            General.LaunchURL("http://vendor-site.example/marketdata/ProTraderPerfI.pdf")
        ElseIf cmdPerformance.Tag = "P" Then
            General.LaunchURL("http://vendor-site.example/marketdata/ProTraderPerfP.pdf")
        ElseIf cmdPerformance.Tag = "D" Then
            General.LaunchURL("http://vendor-site.example/marketdata/ProTraderPerfD.pdf")
        End If
    End Sub
End Class
