Imports System.IO
Imports BELRATO

''' <summary>
''' Today's intraday stock picks, fetched from the service. The picks are a subscription of their
''' own: the window shows them only when that subscription is valid.
''' </summary>
Public Class frmIntraStockPicks

    Private Sub frmIntraStockPicks_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The WindowOpacity setting is a percentage, so a setting of 85 gives an opacity of 0.85.
        Me.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
        ' The picks have a licence of their own, checked against this machine's serial number and
        ' the PK and UN settings. On failure Refresh is disabled and FillList is never called, so
        ' the list stays empty.
        If Main.LicenceIsValidForIDSP(BELRATO.SecurityLibrary.GenerateSerialNumber(), GetKeyValue("PK", ""), GetKeyValue("UN", "").Trim()) = False Then
            MessageBox.Show("Your subscription for the intraday stock picks is not valid.", LicensedTo(), MessageBoxButtons.OK)
            cmdRefresh.Enabled = False
            Exit Sub
        End If
        FillList()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRefresh.Click
        FillList()
    End Sub

    ''' <summary>
    ''' Load and Refresh both call this. It clears the list first, then fetches the picks as
    ''' compressed bytes. It decompresses them and reads them as UTF-8 XML into a DataSet, and each
    ''' row of every table becomes one list item.
    ''' </summary>
    Public Sub FillList()
        Dim oSrv As New IxneRen.com.briverel.www.Service
        Dim baData() As Byte, sErr As String = "", bNoData As Boolean = True
        Dim ds As DataSet
        Dim li As ListViewItem

        ' The wait cursor is reset at the end on both paths, because the Catch swallows any error.
        Cursor.Current = Cursors.WaitCursor
        lvPicks.Items.Clear()
        Try
            baData = oSrv.GetIDSP(sErr, bNoData)
            If bNoData = False Then
                ds = New DataSet
                ds.ReadXml(New StringReader(System.Text.Encoding.UTF8.GetString(General.Decompress(baData))))
                For Each dt As DataTable In ds.Tables
                    For Each dr As DataRow In dt.Rows
                        ' Each item's text is RecoTime, and eight sub-items follow in fixed order.
                        ' The ListView's columns must be in this same order.
                        li = lvPicks.Items.Add(DataLibrary.GetColumnValue(dr, "RecoTime"))
                        For Each sCol As String In New String() {"StockName", "StockView", "PriceRange", "StopLoss", "PB50P", "PB25P", "SQ100P", "Remarks"}
                            li.SubItems.Add(DataLibrary.GetColumnValue(dr, sCol))
                        Next
                        ' SubItems(0) holds the item text and SubItems(1) the StockName, so index
                        ' 2 is StockView. A view containing "BUY" in any case is green and
                        ' anything else is red.
                        li.ForeColor = IIf(li.SubItems(2).Text.ToUpper.Contains("BUY"), Color.Green, Color.Red)
                    Next
                Next
                lblStatus.Text = "Last updated: " & Format(Now, "HH:mm")
            Else
                ' When the service reports no data, its error text is appended to the status.
                lblStatus.Text = "No stock picks yet. " & sErr
            End If
        Catch ex As Exception
            ' On an error only the message is shown, and items added before it stay in the list.
            lblStatus.Text = ex.Message
        End Try
        Cursor.Current = Cursors.Default
    End Sub
End Class
