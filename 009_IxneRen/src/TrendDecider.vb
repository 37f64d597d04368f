''' <summary>
''' Downloads compressed trend data from the web service, decompresses it, parses it as XML into a
''' DataSet and adds one lvStocks row per matching stock. Initialise takes bFO to choose which group
''' of rows is shown. The list it fills is what Button1 copies to the clipboard, and cmdClose
''' dismisses the dialog.
''' </summary>
Public Class TrendDecider
    Sub Initialise(ByVal bFO As Boolean)
        Dim intfSvc As New com.briverel.www.Service
        Dim bCompressedBytes() As Byte, bUnCompressedBytes() As Byte
        Dim strData As String = ""
        Dim bRet As Boolean = True
        Try
            ' bRet starts True, and the list is filled only when it is False after this call.
            bCompressedBytes = intfSvc.GetTrendDecider(strData, bRet)
            If Not bRet Then
                Application.DoEvents()
                bUnCompressedBytes = General.Decompress(bCompressedBytes)
                Dim ds As New DataSet
                ' The decompressed bytes are read as UTF-8 XML text, and every table in the
                ' DataSet is scanned.
                ds.ReadXml(New IO.StringReader(System.Text.Encoding.UTF8.GetString(bUnCompressedBytes)))
                Dim dt As DataTable
                Dim dr As DataRow
                Dim lvItem As ListViewItem
                Dim bValidData As Boolean
                For Each dt In ds.Tables
                    For Each dr In dt.Rows
                        bValidData = False
                        ' With bFO True only rows whose GroupName starts with "F" are kept; with
                        ' bFO False only those starting with "C". Any other GroupName is skipped.
                        If (bFO And BELRATO.DataLibrary.GetColumnValue(dr, "GroupName").StartsWith("F")) Then bValidData = True Else If (Not bFO And BELRATO.DataLibrary.GetColumnValue(dr, "GroupName").StartsWith("C")) Then bValidData = True
                        If bValidData Then
                            lvItem = lvStocks.Items.Add(BELRATO.DataLibrary.GetColumnValue(dr, "StockCode"))
                            lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "StockName"))
                            lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "CMPDate"))
                            lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "ClosingPrice"))
                            ' Example: PivotPoint 105 and ClosingPrice 100 gives "Up", "Buy above
                            ' 105", then S1, R1, R2. A pivot equal to or below the close takes the
                            ' Down branch. Val turns non-numeric text into 0.
                            If Val(BELRATO.DataLibrary.GetColumnValue(dr, "PivotPoint")) > Val(BELRATO.DataLibrary.GetColumnValue(dr, "ClosingPrice")) Then
                                lvItem.SubItems.Add("Up")
                                lvItem.SubItems.Add("Buy above " & BELRATO.DataLibrary.GetColumnValue(dr, "PivotPoint"))
                                lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "S1"))
                                lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "R1"))
                                lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "R2"))
                            Else
                                lvItem.SubItems.Add("Down")
                                lvItem.SubItems.Add("Sell below " & BELRATO.DataLibrary.GetColumnValue(dr, "PivotPoint"))
                                lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "R1"))
                                lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "S1"))
                                lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "S2"))
                            End If
                            ' Both branches add the same number of columns before Remarks, so
                            ' columns stay aligned across rows.
                            lvItem.SubItems.Add(BELRATO.DataLibrary.GetColumnValue(dr, "Remarks"))
                        End If
                    Next
                Next
                Beep()
            End If
        Catch ex As Exception
            ' Rows added before a failure stay in the list.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

   Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
      General.CopyListToClipboard(lvStocks)
   End Sub
End Class
