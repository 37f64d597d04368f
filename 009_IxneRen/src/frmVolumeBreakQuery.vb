''' <summary>
''' Asks the volume break scanner for its periodicity and the number of bars to average.
''' </summary>
Public Class frmVolumeBreakQuery

    Private Sub frmVolumeBreakQuery_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cboPeriod.SelectedIndex = 0
    End Sub
End Class
