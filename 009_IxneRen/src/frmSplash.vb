''' <summary>
''' Shows the build and licence text in one of two modes. Initialise must run before Load so that
''' the picture's visibility follows the chosen mode.
''' </summary>
Public Class frmSplash
    Dim AsSplashScreen As Boolean = True
    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Splash mode hides the picture, so there is no click target that closes the form.
        If Not AsSplashScreen Then
            Me.PictureBox1.Visible = True
        Else
            Me.PictureBox1.Visible = False
        End If
        Me.Label2.Text = General.GetKeyValue("LT", "")

        Me.lblBuild.Text = "Build: " & Application.ProductVersion

        If gnLicence = 1 Then
            Me.lblLic.Text = "All rights reserved www.vendor-site.example"
        End If

    End Sub
    Public Sub Initialise(ByVal mAsSplashScreen As Boolean)
        AsSplashScreen = mAsSplashScreen
        If gnLicence = 2 Then
            Try
                ' A missing or unreadable image is ignored, and the form keeps its designer
                ' background.
                Me.BackgroundImage = Image.FromFile(gsINIPath & "st.jpg")
            Catch ex As Exception

            End Try
        End If
    End Sub


    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Cancel closes the form when it was shown with ShowDialog.
        MyBase.DialogResult = DialogResult.Cancel
    End Sub
End Class
