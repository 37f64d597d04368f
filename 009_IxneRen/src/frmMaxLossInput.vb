' Modal dialog that asks for the maximum loss accepted per stock per trade and leaves it in the
' public dMaxLoss for the caller. Key presses are filtered so only real-number characters reach
' the box, OK stores the parsed value, and Cancel resets it to zero.
Imports BELRATO.GeneralLibrary

Public Class frmMaxLossInput
    Public dMaxLoss As Double = 0
    Private Sub txtMaxLoss_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMaxLoss.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = CShort(Asc(e.KeyChar))
        ' A rejected key becomes character 0 and is marked handled, so the text box drops it.
        If ValidateCharEntry(iKeyAscii, enmEntryType.NumericReal, txtMaxLoss, "") = False Then iKeyAscii = 0
        e.KeyChar = Chr(iKeyAscii)
        If iKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Resetting here means a cancelled dialog leaves dMaxLoss at 0, even after an earlier OK
        ' on the same form.
        dMaxLoss = 0
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtMaxLoss.Text = "" Then
            MsgBox("Enter a value for maximum loss that you are ready to accept per stock per trade")
        Else
            ' Val reads only the leading number, so "12.5x" gives 12.5.
            dMaxLoss = Val(txtMaxLoss.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
