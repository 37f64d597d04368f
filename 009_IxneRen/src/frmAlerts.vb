' Shows the price alerts stored in the Alerts table, one row per record ordered by stock code,
' with up to two condition-and-price pairs and their remarks. Initialise rebuilds the whole list
' from the table, and the modify and load handlers call it again so the view matches what is
' stored. When a condition holds against the security's last price, the row gets an icon and that
' condition's remark is drawn bold dark blue. Each row's Tag holds the file path, and an empty
' path means the security is looked up by symbol.
Imports Easychart.Finance
Imports Easychart.Finance.Win
Imports Easychart.Finance.Support
Imports System.Convert
Imports Easychart.Finance.Objects
Imports System.Data.OleDb
Imports BELRATO

Public Class frmAlerts

    ''' <summary>
    ''' Double-click reuses the modify handler, which ignores its arguments, so passing Nothing is
    ''' enough.
    ''' </summary>
    Private Sub lvAlerts_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvAlerts.DoubleClick
        Button1_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The list view has fixed help text, while each button supplies its own text through its Tag
    ''' string; setting Handled stops the default help processing.
    ''' </summary>
    Private Sub ContextHelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles lvAlerts.HelpRequested, cmdLoad.HelpRequested, cmdExport.HelpRequested, cmdDelete.HelpRequested, cmdCancel.HelpRequested, cmdModify.HelpRequested, cmdOpen.HelpRequested
        If sender Is lvAlerts Then
            ShowContextHelp("Displays scrips for which alerts have been defined.")
        Else
            If CType(sender.Tag, String).Trim <> "" Then ShowContextHelp(CType(sender.Tag, String))
        End If
        hlpevent.Handled = True
    End Sub

    ''' <summary>
    ''' Clears and refills the list, so it is safe to call repeatedly. Subitem order is name (1),
    ''' condition 1 (2), remark 1 (3), condition 2 (4), remark 2 (5) and file path (6), and the
    ''' other handlers rely on these indexes.
    ''' </summary>
    Public Sub Initialise()
        lvAlerts.Items.Clear()

        Dim strSQL As String = "SELECT * FROM Alerts ORDER BY StockCode"
        Dim line As OleDbDataReader
        line = GetDataReader(strSQL, gsConStr, Nothing, 0)

        Dim dLastPrice As Double = 0
        Dim lRetCode As Integer = 0
        Dim item As ListViewItem
        Dim dAttentionValue As Double
        While line.Read
            item = lvAlerts.Items.Add(GetColumnValue(line, "StockCode"))
            ' Without this the item's own style would override the per-subitem colour and font set
            ' below.
            item.UseItemStyleForSubItems = False
            item.Tag = GetColumnValue(line, "FilePath")
            item.SubItems.Add(GetColumnValue(line, "StockName"))
            ' The condition text and price are joined for display, so "<=" and "95" show as
            ' "<=95"; a blank condition leaves the column empty.
            If GetColumnValue(line, "Condition1") <> "" Then
                item.SubItems.Add(GetColumnValue(line, "Condition1") & GetColumnValue(line, "Price1"))
            Else
                item.SubItems.Add("")
            End If
            item.SubItems.Add(GetColumnValue(line, "Rem1"))   ' remarks
            If GetColumnValue(line, "Condition1") <> "" Then
                ' Val reads the leading number of the stored price, so "150" gives 150 and text
                ' that does not start with a number gives 0.
                dAttentionValue = Val(GetColumnValue(line, "Price1"))
                If GetColumnValue(line, "FilePath") = "" Then
                    ' Security by symbol
                    lRetCode = GetSecurityMasterInformation_ID("", GetColumnValue(line, "StockCode"), "", "", Nothing, Nothing, dLastPrice, , , 5)
                Else
                    ' Security by file path
                    lRetCode = GetSecurityMasterInformation(GetColumnValue(line, "FilePath"), "", GetColumnValue(line, "StockCode"), "", "", Nothing, Nothing, dLastPrice)
                End If
                ' A zero return code means the lookup filled dLastPrice; any other code leaves the
                ' row without highlighting for this condition.
                If lRetCode = 0 Then
                    ' With condition ">" and price 150, a last price of 152.5 passes because 152.5
                    ' > 150, so the row gets image 0 and remark 1 turns bold dark blue. The "="
                    ' case compares the two doubles exactly.
                    Select Case GetColumnValue(line, "Condition1")
                        Case "="
                            If dLastPrice = dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(3).ForeColor = Color.DarkBlue
                                item.SubItems(3).Font = New Font(item.SubItems(3).Font, FontStyle.Bold)
                            End If
                        Case "<"
                            If dLastPrice < dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(3).ForeColor = Color.DarkBlue
                                item.SubItems(3).Font = New Font(item.SubItems(3).Font, FontStyle.Bold)
                            End If
                        Case "<="
                            If dLastPrice <= dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(3).ForeColor = Color.DarkBlue
                                item.SubItems(3).Font = New Font(item.SubItems(3).Font, FontStyle.Bold)
                            End If
                        Case ">"
                            If dLastPrice > dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(3).ForeColor = Color.DarkBlue
                                item.SubItems(3).Font = New Font(item.SubItems(3).Font, FontStyle.Bold)
                            End If
                        Case ">="
                            If dLastPrice >= dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(3).ForeColor = Color.DarkBlue
                                item.SubItems(3).Font = New Font(item.SubItems(3).Font, FontStyle.Bold)
                            End If
                    End Select
                End If
            End If

            ' The second condition repeats the same test, but it highlights the remark at subitem
            ' 5. Image 0 is set if either condition holds, and the second test never clears it.
            If GetColumnValue(line, "Condition2") <> "" Then
                item.SubItems.Add(GetColumnValue(line, "Condition2") & GetColumnValue(line, "Price2"))
            Else
                item.SubItems.Add("")
            End If
            item.SubItems.Add(GetColumnValue(line, "Rem2"))
            If GetColumnValue(line, "Condition2") <> "" Then
                dAttentionValue = Val(GetColumnValue(line, "Price2"))
                If GetColumnValue(line, "FilePath") = "" Then
                    ' Security by symbol
                    lRetCode = GetSecurityMasterInformation_ID("", GetColumnValue(line, "StockCode"), "", "", Nothing, Nothing, dLastPrice, , , 5)
                Else
                    ' Security by file path
                    lRetCode = GetSecurityMasterInformation(GetColumnValue(line, "FilePath"), "", GetColumnValue(line, "StockCode"), "", "", Nothing, Nothing, dLastPrice)
                End If
                If lRetCode = 0 Then
                    Select Case GetColumnValue(line, "Condition2")
                        Case "="
                            If dLastPrice = dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(5).ForeColor = Color.DarkBlue
                                item.SubItems(5).Font = New Font(item.SubItems(5).Font, FontStyle.Bold)
                            End If
                        Case "<"
                            If dLastPrice < dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(5).ForeColor = Color.DarkBlue
                                item.SubItems(5).Font = New Font(item.SubItems(5).Font, FontStyle.Bold)
                            End If
                        Case "<="
                            If dLastPrice <= dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(5).ForeColor = Color.DarkBlue
                                item.SubItems(5).Font = New Font(item.SubItems(5).Font, FontStyle.Bold)
                            End If
                        Case ">"
                            If dLastPrice > dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(5).ForeColor = Color.DarkBlue
                                item.SubItems(5).Font = New Font(item.SubItems(5).Font, FontStyle.Bold)
                            End If
                        Case ">="
                            If dLastPrice >= dAttentionValue Then
                                item.ImageIndex = 0
                                item.SubItems(5).ForeColor = Color.DarkBlue
                                item.SubItems(5).Font = New Font(item.SubItems(5).Font, FontStyle.Bold)
                            End If
                    End Select
                End If
            End If
            ' The path is added last so it sits at subitem 6, where the modify handler reads it.
            item.SubItems.Add(GetColumnValue(line, "FilePath"))
        End While
        ' The reader is closed only after every row has been read, so the connection stays in use
        ' for the whole loop.
        line.Close()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim item As ListViewItem
        item = GetListViewSelectedItem(lvAlerts)
        If Not item Is Nothing Then
            ' Answering No leaves both the stored alert and the list untouched.
            If MsgBox("Delete selected alert?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            ' The stored alert is removed by stock code. The row is then taken out of the list
            ' directly instead of reloading the whole table.
            RemoveFromAlert(item.Text)
            lvAlerts.Items.Remove(item)
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes the form when it has been shown modally.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim item As ListViewItem
        ' Every selected row is opened. A row with an empty path is opened by its code with True
        ' as the last argument, and any other row is opened by its path.
        For Each item In lvAlerts.SelectedItems
            If item.Tag = "" Then
                OpenChart(item.Tag, item.Text, , , , , , True)
            Else
                OpenChart(item.Tag, item.Text)
            End If
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModify.Click
        Dim item As ListViewItem
        item = GetListViewSelectedItem(lvAlerts)
        If Not item Is Nothing Then
            ' A new edit dialog is made for each edit and disposed once it closes. The list is
            ' then rebuilt whatever the user did, so changes to conditions and highlighting show
            ' at once.
            Dim frmARI As New frmAlertData
            frmARI.Initialise(item.Text, item.SubItems(1).Text, item.SubItems(6).Text)
            frmARI.ShowDialog()
            frmARI.Dispose()
            Initialise()
        End If
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        ' The save dialog is handed over so the export routine can ask for the target file.
        SaveAlertsToTextFile(SaveFileDialog1)
    End Sub

    Private Sub cmdLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoad.Click
        ' The alerts are loaded into storage first, and the list is rebuilt afterwards so the
        ' imported rows appear.
        LoadAlertsFromTextFile(OpenFileDialog1)
        Initialise()
    End Sub
End Class
