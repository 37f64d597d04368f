''' <summary>
''' Dialog that asks for a first and a last date as text. Initialise fills both boxes and keeps the
''' values for restoring. cmdOpen returns OK only when both boxes are non-empty and the last date is
''' not before the first. Cancel sets DialogResult to Cancel.
''' </summary>
Public Class frmDateRange
    Private msFirstDate As String
    Private msLastDate As String

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click

        'Validation
        If txtFirstDate.Text = "" Then
            MessageBox.Show("Enter a valid first date.")
            ' An emptied box is refilled with the value given to Initialise, so Initialise must
            ' run before the form is shown.
            txtFirstDate.Text = msFirstDate
            Exit Sub
        End If

        If txtLastDate.Text = "" Then
            MessageBox.Show("Enter a valid last date.")
            txtLastDate.Text = msLastDate
            Exit Sub
        End If

        ' Both texts are converted with ConvertDateInternalToVB before comparing, and equal dates
        ' pass this check.
        If BELRATO.DateLibrary.ConvertDateInternalToVB(txtLastDate.Text, "") < BELRATO.DateLibrary.ConvertDateInternalToVB(txtFirstDate.Text, "") Then
            MessageBox.Show("First date should be less than last date.")
            Exit Sub
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Public Sub Initialise(ByVal sFirstDate As String, ByVal sLastDate As String)

        txtFirstDate.Text = sFirstDate
        txtLastDate.Text = sLastDate
        msFirstDate = sFirstDate
        msLastDate = sLastDate

    End Sub

End Class
