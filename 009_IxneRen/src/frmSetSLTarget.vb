''' <summary>
''' Save and Cancel only set DialogResult to OK or Cancel. When the form was opened with ShowDialog,
''' that closes it and hands the result back to the caller.
''' </summary>
Public Class frmSetSLTarget
    Public msCode As String

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
