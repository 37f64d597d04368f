' Dialog that collects a key code, a licensee name and a download username, and closes with OK
' only once all three boxes hold text.
Imports System.Windows.Forms
Public Class frmKeyCodeEntry

    '***** Implementation of inherited constructor and destructor *****

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes a modally shown form, so the caller receives Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceed.Click

        ' Fields are checked in order, and the first empty one gets a message and focus; leaving
        ' DialogResult unset keeps the form open.
        If txtKeyCode.Text = "" Then
            MessageBox.Show("Please enter the key code.")
            txtKeyCode.Focus()
            Exit Sub
        ElseIf txtLicensedTo.Text = "" Then
            MessageBox.Show("Please the name of the person or the company to whom the product is licensed.")
            txtLicensedTo.Focus()
            Exit Sub
        ElseIf txtUsername.Text = "" Then
            MessageBox.Show("Please the name of the username for data download.")
            txtUsername.Focus()
            Exit Sub
        End If
        ' Text is not trimmed, so a field holding only spaces passes.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
End Class
