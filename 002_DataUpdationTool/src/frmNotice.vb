''' <summary>
''' Shows DataUpdateTemp\notice.rtf with a beep when the form loads; Close dismisses it by returning
''' Cancel.
''' </summary>
Public Class frmNotice

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub frmNotice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.rtfMain.LoadFile(gsAppPath & "DataUpdateTemp\notice.rtf")
        Beep()

    End Sub

End Class
