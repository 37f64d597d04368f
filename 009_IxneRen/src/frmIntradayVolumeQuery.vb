''' <summary>
''' Lists the intraday stocks whose volume differs from their average volume over the typed
''' period (the VolumeGainLoss formula).
''' </summary>
Public Class frmIntradayVolumeQuery

    Private Sub frmIntradayVolumeQuery_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
    End Sub

    Private Sub cmdExecute_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExecute.Click
        lvResult.Items.Clear()
        Dim objExplorer As New CExplorer
        objExplorer.ExecuteExplorerRealTime_VolumeCompare_ID(Me)
        lblStatus.Text = "Last run: " & Format(Now, "HH:mm")
    End Sub
End Class
