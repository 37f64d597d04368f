''' <summary>
''' Shows a help file in the embedded browser by prefixing gsINIPath to the given name, with a wait
''' cursor set around the navigate call. OK only hides the form, so it can be shown again.
''' </summary>
Public Class frmScannerHelp

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Hide()
    End Sub

    Public Sub Initialise(ByVal sFile As String)
        sFile = gsINIPath & sFile
        Cursor.Current = Cursors.WaitCursor
        wbMain.Navigate(sFile)
        Cursor.Current = Cursors.Default
    End Sub

End Class
