''' <summary>
''' Collects registration details in a dialog and closes it with OK only after the key code,
''' licensee and username boxes are non-empty and at least one product checkbox is ticked. Checks
''' run in that order, and the first failure shows a message and leaves the dialog open.
''' </summary>
Public Class RegistrationForm 
   Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
      ' Setting DialogResult on a form shown with ShowDialog closes it and returns Cancel to the
      ' caller.
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
   End Sub

   Private Sub cmdProceed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProceed.Click
      If Me.txtKeyCode.Text = "" Then
         MessageBox.Show("Please enter the key code.")
         Me.txtKeyCode.Focus()
      ElseIf Me.txtLicensedTo.Text = "" Then
         MessageBox.Show("Please the name of the person or the company to whom the product is licensed.")
         Me.txtLicensedTo.Focus()
      ElseIf Me.txtUsername.Text = "" Then
         MessageBox.Show("Please the name of the username.")
         Me.txtUsername.Focus()
      ElseIf (Not Me.chkEnableFendadexEOD.Checked) And (Not Me.chkEnableFendadexPRO.Checked) And (Not Me.chkEnableFendadexPROComm.Checked) And (Not Me.chkEnableFendadexPROForex.Checked) Then
         MessageBox.Show("Please select the appropriate product checkboxes.")
      Else
         ' The text boxes and checkboxes keep their values for the caller to read.
         Me.DialogResult = System.Windows.Forms.DialogResult.OK
      End If

   End Sub
End Class
