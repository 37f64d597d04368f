''' <summary>
''' Dialog that collects a reference date and time: Initialise pre-fills both boxes before display,
''' and OK is returned only once the date box is non-empty.
''' </summary>
Public Class frmPerformanceQueryParam
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        ' Leaving DialogResult unset on an empty date keeps the dialog open for correction.
        If txtFirstDate.Text = "" Then
            MessageBox.Show("Enter the reference date.")
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Public Sub Initialise(ByVal sFirstDate As String, ByVal sFirstTime As String)
        txtFirstDate.Text = sFirstDate
        txtFirstTime.Text = sFirstTime

        ' Outside admin mode the time box is hidden, but it still holds the pre-filled value.
        If Not gbAdminMode Then
            txtFirstTime.Visible = False
        End If

    End Sub

End Class
