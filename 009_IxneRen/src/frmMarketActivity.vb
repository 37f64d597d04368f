''' <summary>
''' Shows one day's report, loaded from a rich-text file whose folder and name depend on the prefix
''' and on the date picked. Initialise stores the prefix and sets the window title, and it must run
''' before View is clicked because the click handler reads that prefix.
''' </summary>
Public Class frmMarketActivity
    Dim msPrefix As String
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Setting a dialog result closes the form when it was opened with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Clearing first means a date with no file leaves the box empty instead of still showing
        ' the previous report.
        rtfDoc.Clear()
        ' The prefix is compared without regard to case, and a prefix other than FO or CA shows
        ' nothing.
        If msPrefix.ToUpper() = "FO" Then
            ' The report is in the program's folder; the name is the prefix then ddMMyyyy.
            If My.Computer.FileSystem.FileExists(gsINIPath + "MarketActivity\fo" + Format(DateTimePicker1.Value, "ddMMyyyy") + ".rtf") = True Then
                rtfDoc.Rtf = My.Computer.FileSystem.ReadAllText(gsINIPath + "MarketActivity\fo" + Format(DateTimePicker1.Value, "ddMMyyyy") + ".rtf")
            End If
        ElseIf msPrefix.ToUpper() = "CA" Then
            ' Same naming as FO, but from the CommodityAssist folder with a lower-case ca.
            If My.Computer.FileSystem.FileExists(gsINIPath + "CommodityAssist\ca" + Format(DateTimePicker1.Value, "ddMMyyyy") + ".rtf") = True Then
                rtfDoc.Rtf = My.Computer.FileSystem.ReadAllText(gsINIPath + "CommodityAssist\ca" + Format(DateTimePicker1.Value, "ddMMyyyy") + ".rtf")
            End If
        End If
    End Sub

    Public Sub Initialise(ByVal sPrefix As String, ByVal sFormHeader As String)
        msPrefix = sPrefix
        Me.Text = sFormHeader
    End Sub
End Class
