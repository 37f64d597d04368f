''' <summary>
''' Greets the user with a stored value when the form loads, recomputes a trading-readiness message
''' whenever any of six radio buttons changes, and opens a performance document on request.
''' </summary>
Public Class frmFendadexProWelcome

    Private Sub frmFendadexProWelcome_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblHello.Text = "Hello " & GetKeyValue("LT", "") & ","

    End Sub

    Private Sub CalcFendadexView()

        Dim Score As Integer = 0
        ' Leaves the message unchanged until a mood is picked; the view and security buttons also
        ' trigger this but never affect the score.
        If (Not rbGood.Checked) And (Not rbBad.Checked) Then Exit Sub

        If rbGood.Checked = True Then
            Score = Score + 10
        End If

        If rbBad.Checked = True Then
            Score = Score - 10
        End If

        ' Score is only ever +10 (good) or -10 (bad), so good gives the green message and bad the
        ' red one.
        If Score < 10 Then
            lblView.Text = "With a bad mood you may end up entering wrong trades. Please try to change your mood to good or avoid trading."
            lblView.ForeColor = Color.Red
        Else
            lblView.Text = "Can trade today!"
            lblView.ForeColor = Color.Green
        End If

    End Sub

    Private Sub CheckedChanged(sender As Object, e As EventArgs) Handles rbNoView.CheckedChanged, rbYesView.CheckedChanged, rbGood.CheckedChanged, rbBad.CheckedChanged, rbNoSec.CheckedChanged, rbYesSec.CheckedChanged

        CalcFendadexView()

    End Sub

    Private Sub cmdPerformance_Click(sender As Object, e As EventArgs) Handles cmdPerformance.Click

        LaunchURL("http://www.vendor-site.example/marketdata/ProPerformance.pdf")

    End Sub
End Class
