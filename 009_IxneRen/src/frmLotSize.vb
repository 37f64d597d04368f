''' <summary>
''' Dialog that reads a comma-separated lot-size file and lists each data row's first three fields
''' in lvStocks; closing returns OK.
''' </summary>
Public Class frmLotSize

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmLotSize_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strHTML As String = ""
        Dim lvItem As ListViewItem
        Dim strURL As String = "DataUpdateTemp/fo_mktlots.csv"
        Dim strRecords As String
        Dim arrRecords() As Object
        Dim strRecord As String
        Dim strFields() As String
        Dim strData As String = ""

        strData = General.GetFileContents(strURL, strHTML)
        ' Splitting on line feed alone leaves any carriage return at the end of each record's last
        ' field.
        arrRecords = strData.Split(vbLf)

        For Each strRecord In arrRecords
            strFields = strRecord.Split(",")
            ' Skips rows with fewer than three fields, such as a blank trailing line.
            If strFields.Length < 3 Then
                Continue For
            End If
            ' Any row containing "SYMBOL" in any case is treated as a header.
            If strRecord.ToUpper.Contains("SYMBOL") Then
                Continue For
            End If
            ' Only the first field is trimmed.
            lvItem = lvStocks.Items.Add(Trim(strFields(0)))
            lvItem.SubItems.Add(strFields(1))
            lvItem.SubItems.Add(strFields(2))
        Next
    End Sub
End Class
