' Shows a help message, passed to Initialise, in a label; the cancel button hides the form.
Option Strict Off
Option Explicit On

Public Class frmTBHelp

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Hiding instead of closing keeps the instance, so it can be shown again.
        Me.Hide()
    End Sub

    Public Sub Initialise(ByVal s As String)
        lblHelp.Text = s
    End Sub

End Class
