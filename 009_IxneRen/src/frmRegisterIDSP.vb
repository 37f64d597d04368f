' Lets a user register or deregister a mobile number for SMS through a web service call, and keeps
' the user's own number in the stored "Mobile" key. Load picks the mode from mbAdmin and that key
' and records it in cmdRegister.Tag ("1" register, "0" deregister). The click handler reads the
' Tag, asks for confirmation, then calls UpdateMobile. Callers must set mbAdmin before showing the
' form, because Load reads it. In admin mode the key is never read or written, and the dialog
' returns OK even when the service call fails.
Imports BELRATO.GeneralLibrary
Imports System.Windows.Forms
Imports BELRATO.DataLibrary
Imports BELRATO.Wincontrols
Public Class frmRegisterIDSP
    ''' <summary>
    ''' When True, the stored "Mobile" key is ignored and left unchanged; must be set before the
    ''' form loads.
    ''' </summary>
    Public mbAdmin As Boolean = False
    Private Sub frmRegisterIDSP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mbAdmin = False Then
            '  registering on own behalf
            If GetKeyValue("Mobile", "") = "" Then
                cmdRegister.Text = "Register"
                ' Tag "1" sends the click handler down the register branch.
                cmdRegister.Tag = "1"
            Else
                ' A number is already stored, so the box is locked to it; deregistering sends
                ' exactly this stored value.
                txtMobile.ReadOnly = True
                cmdRegister.Text = "Deregister"
                cmdRegister.Tag = "0"
                txtMobile.Text = GetKeyValue("Mobile", "")
            End If
        Else
            ' registering a mobile number for a particular username
            ' this can only be done using the admin functions
            cmdRegister.Text = "Register"
            cmdRegister.Tag = "1"
        End If
    End Sub

    Private Sub cmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
        If cmdRegister.Tag = "1" Then
            ' Only the length is checked here; typed characters are limited by the KeyPress
            ' filter. For example, a 9-digit entry is rejected and the dialog stays open.
            If txtMobile.Text = "" Or txtMobile.Text.Length <> 10 Then
                MsgBox("Enter a 10 digit Mobile Number")
                Exit Sub
            End If
            If MsgBox("Are you sure you wish to register the mobile number " & txtMobile.Text & " for receiving SMS's?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            ' UpdateMobile shows its own message on exceptions and returns False. For own
            ' registration, False leaves the dialog open and the key unchanged.
            Dim bUpdated As Boolean = UpdateMobile(txtMobile.Text, "1")
            If mbAdmin = False Then
                If bUpdated = False Then Exit Sub
                ' Saved only after success, so the next Load opens in deregister mode.
                SetKeyValue("Mobile", txtMobile.Text)
            End If
            ' Setting DialogResult closes the modal dialog and returns OK to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        Else
            If MsgBox("Are you sure you wish to deregister your mobile number from receiving SMS's?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            ' The key is cleared only after the service accepts the call; txtMobile holds the
            ' number to send.
            If UpdateMobile(txtMobile.Text, "0") = False Then Exit Sub

            ' The dialog returns OK only when the service accepted the call.
            SetKeyValue("Mobile", "")
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Exit Sub
    End Sub

    Private Sub txtMobile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMobile.KeyPress
        ' Setting Handled swallows keystrokes the validator rejects, so they never reach the box.
        If ValidateCharEntry(Asc(e.KeyChar), enmEntryType.Numeric, txtMobile, "") = False Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Sends the number, the operation code ("1" add, "0" remove) and the stored "UN" value as
    ''' query parameters in a GET request. Returns True only when the body is exactly "OK"; any
    ''' other body, even "OK" plus a newline, gives False with no message.
    ''' </summary>
    Private Function UpdateMobile(ByVal sMobile As String, ByVal sOp As String) As Boolean
        Try

            Dim DataReponseURI As New System.Uri("http://www.smsregistry.example/AddMobileNumber.asp?mn=" & sMobile & "&op=" & sOp & "&un=" & GetKeyValue("UN", "").Trim())


            Dim DataRequest As System.Net.WebRequest = System.Net.WebRequest.Create(DataReponseURI)

            DataRequest.Proxy = System.Net.WebProxy.GetDefaultProxy 'use default settings

            ' Proxy credentials come from stored keys when this flag is "1"; otherwise the current
            ' Windows user's default credentials are used.
            If GetKeyValue("EnableProxyAuthentication", "") = "1" Then
                DataRequest.Proxy.Credentials = New System.Net.NetworkCredential(GetKeyValue("ProxyUsername", ""), GetKeyValue("ProxyPassword", ""))
            Else
                DataRequest.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            ' Network failures and HTTP error statuses throw here, and the Catch turns them into a
            ' message and False.
            Dim DataResponse As System.Net.WebResponse = DataRequest.GetResponse
            Dim DataStream As System.IO.StreamReader = New System.IO.StreamReader(DataResponse.GetResponseStream, System.Text.Encoding.ASCII)
            Dim sData As String = DataStream.ReadToEnd() ' you then recieve your returned data

            DataStream.Close() 'close all objects
            If sData <> "OK" Then Return False Else Return True
        Catch ex As Exception
            GenericErrorMessage(ex, "Unable to update mobile number at this time")
            Return False
        End Try
    End Function
End Class
