' Shows progress while securities are scanned and lets the user stop the scan. The caller sets the
' range and total count, advances the bar, and updates the status labels as work proceeds.
' Pressing Cancel or closing the window sets CancelPressed, which the scanning code has to read to
' stop.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class frmExplorerStatus
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Nothing in this class resets the flag to False once it is set.
    ''' </summary>
    Public CancelPressed As Boolean = False
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        CancelPressed = True
    End Sub

    Public Sub InitProgressBar(ByVal nMin As Integer, ByVal nMax As Integer)
        Me.ProgressBar1.Minimum = nMin
        Me.ProgressBar1.Maximum = nMax
        Me.ProgressBar1.Value = 0
    End Sub

    Public Sub UpdateProgressBar(ByVal nValue As Integer)

        ' Values above Maximum are ignored rather than clamped, so the bar stays at its last
        ' value.
        If nValue > Me.ProgressBar1.Maximum Then Exit Sub
        Me.ProgressBar1.Value = nValue

    End Sub

    Public Sub InitTotalCount(ByVal sCount As String)

        Me.lblTotal.Text = "Scanning " & sCount & " securities."

    End Sub

    Public Sub InitForGeneralStatus(ByVal sStr As String)

        Me.Label1.Text = "Action"
        Me.lblSecurityName.Text = sStr
    End Sub

    Public Sub UpdateMatches(ByVal nMatches As Integer)
        ' Uses the singular wording only for exactly one match.
        If nMatches = 1 Then
            Me.lblMatches.Text = "Found " & nMatches.ToString & " matching security."
        Else
            Me.lblMatches.Text = "Found " & nMatches.ToString & " matching securities."
        End If

        ' Repaints the label immediately instead of waiting for the next normal paint.
        Me.lblMatches.Refresh()
    End Sub

    ''' <summary>
    ''' Closing counts as a cancel, but e.Cancel is left unchanged, so the window still closes.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        CancelPressed = True
    End Sub

End Class
