' Lists user-defined scanners in a list view, one row per Scanner record with name, formula name
' and long/short value, sorted by name and then LongShort descending. Select copies the chosen row
' into the public li field and returns OK, so callers should read li only after an OK result.
Imports BELRATO

Public Class SelectTS

	Public li As ListViewItem
    
	Private Sub SelectTS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim lsSQL As String
		Dim loDR As OleDbDataReader
		Dim lsScannerName As String, lsScannerFormulaName As String, lsLongShort As String
		lsSQL = "SELECT * FROM Scanner WHERE UserDefined = 1 ORDER BY ScannerName, LongShort DESC"

		loDR = OleDBLibrary.GetDataReader(lsSQL, gsConStr, Nothing, 0)

		Do While loDR.Read()
			lsScannerName = DataLibrary.GetColumnValue(loDR, "ScannerName")
			lsScannerFormulaName = DataLibrary.GetColumnValue(loDR, "ScannerFormulaName")
			lsLongShort = DataLibrary.GetColumnValue(loDR, "LongShort")
			li = ListView1.Items.Add(lsScannerName)
			li.SubItems.Add(lsScannerFormulaName)
			li.SubItems.Add(lsLongShort)
		Loop
		loDR.Close()
		' Reset so that li stays empty until Select succeeds.
		li = Nothing
	End Sub

	Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
		li = ListViewLibrary.GetListViewSelectedItem(ListView1)
		If li Is Nothing Then
			MsgBox("Select a trading system")
			Exit Sub
		End If
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

End Class
