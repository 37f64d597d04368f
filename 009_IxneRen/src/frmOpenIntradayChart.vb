' Lets the user pick one or more symbols from RTDATA for an intraday chart. The caller sets the
' public mode flags before the form loads, and those flags decide which symbols are queried. Load
' fills the full list on the first tab and the favourites on the second. Select joins the chosen
' names into msSelStock and closes the form with OK, and Remove clears the favourite flag in the
' database and reloads the favourites.
Imports BELRATO.OleDBLibrary
Imports BELRATO.DataLibrary

Public Class frmOpenIntradayChart
    ''' <summary>
    ''' Holds the result for the caller once the dialog returns OK: selected names joined by commas,
    ''' for example "AAA,BBB" when two items are selected.
    ''' </summary>
    Public msSelStock As String
    ''' <summary>
    ''' Load checks the flags in this order: mbForex, then mbAllIntraday, then mbStocks, then
    ''' mbOptions, and otherwise commodities. Because mbStocks defaults to True, a caller wanting
    ''' options must set it to False as well as setting mbOptions.
    ''' </summary>
    Public mbStocks As Boolean = True 'if stock.. options = false
    Public mbOptions As Boolean = False
    Public mbAllIntraday As Boolean = False
    Public mbForex As Boolean = False

    Private Sub frmOpenIntradayChart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form opens on tab 0, the full list, where removal does not apply; the tab-change
        ' handler re-enables it on the favourites tab.
        cmdRemove.Enabled = False

        Try
            Dim oReader As OleDbDataReader
            Dim sMySQL As String

            If mbForex Then
                sMySQL = "SELECT DISTINCT Stock FROM RTDATA "
                ' Forex mode lists only these four pairs, and the non-forex branches below exclude
                ' exactly the same four.
                sMySQL &= " WHERE Stock IN ('EURINR', 'GBPINR', 'JPYINR', 'USDINR')"
                sMySQL &= " ORDER BY Stock"
            Else
                If mbAllIntraday Then
                    sMySQL = "SELECT DISTINCT Stock FROM RTDATA "

                    ' A filter is added only when exactly one of the two settings is "1" and the
                    ' other "0". Both on, both off or missing values leave no WHERE clause, so
                    ' every symbol is listed.
                    If General.GetKeyValue("IntradayActive", "") = "1" And General.GetKeyValue("CommodityIntradayActive", "") = "0" Then
                        sMySQL &= " WHERE CommodityYN = 0"
                    ElseIf General.GetKeyValue("IntradayActive", "") = "0" And General.GetKeyValue("CommodityIntradayActive", "") = "1" Then
                        sMySQL &= " WHERE CommodityYN = 1"
                    End If

                    sMySQL &= " ORDER BY Stock"
                Else
                    If mbStocks Then 'if stock....no options
                        ' Rows with a NULL OptionYN are counted as plain stocks.
                        sMySQL = "SELECT DISTINCT Stock FROM RTDATA WHERE CommodityYN = 0 AND (OptionYN = 0 OR OptionYN IS NULL) "
                    ElseIf mbOptions Then 'for options
                        sMySQL = "SELECT DISTINCT Stock FROM RTDATA WHERE CommodityYN = 0 AND OptionYN = 1 "
                    Else
                        sMySQL = "SELECT DISTINCT Stock FROM RTDATA WHERE CommodityYN = 1 "
                    End If
                    sMySQL &= " AND Stock NOT IN ('EURINR', 'GBPINR', 'JPYINR', 'USDINR')"
                    sMySQL &= " ORDER BY Stock"
                End If
            End If
            oReader = GetDataReader(sMySQL, gsIDConStr, Nothing, 0)
            While oReader.Read
                Dim lvItem As ListViewItem = lvFiles.Items.Add(GetColumnValue(oReader, "Stock"))
            End While
            oReader.Close()

            ' Preselecting the first row lets Select or Enter work without the user clicking an
            ' item first.
            If lvFiles.Items.Count > 0 Then
                lvFiles.Items(0).Selected = True
                lvFiles.Select()
                lvFiles.Focus()
            End If
            FillFavourite()

            lvFiles.Focus()
        Catch ex As Exception
            MsgBox("Error getting stock list: " & ex.Message)
        End Try
    End Sub

    Private Sub FillFavourite()
        lvFav.Items.Clear()

        Try
            Dim oReader As OleDbDataReader
            Dim sMySQL As String

            If mbAllIntraday Then
                sMySQL = "SELECT DISTINCT Stock FROM RTDATA "

                If General.GetKeyValue("IntradayActive", "") = "1" And General.GetKeyValue("CommodityIntradayActive", "") = "0" Then
                    sMySQL &= " WHERE CommodityYN = 0"
                ElseIf General.GetKeyValue("IntradayActive", "") = "0" And General.GetKeyValue("CommodityIntradayActive", "") = "1" Then
                    sMySQL &= " WHERE CommodityYN = 1"
                End If

                ' The block above may or may not have added a WHERE clause, so the favourite
                ' filter either extends it with AND or starts one.
                If sMySQL.Contains("WHERE") Then
                    sMySQL &= " AND FavYN = 1"
                Else
                    sMySQL &= " WHERE FavYN = 1"
                End If

                sMySQL &= " ORDER BY Stock"
            Else
                ' Stock and option modes show their own favourites; any other mode shows
                ' commodity favourites.
                If mbStocks Then
                    sMySQL = "SELECT DISTINCT Stock FROM RTDATA WHERE CommodityYN = 0 AND FavYN = 1 ORDER BY Stock"
                ElseIf mbOptions Then
                    sMySQL = "SELECT DISTINCT Stock FROM RTDATA WHERE CommodityYN = 0 AND OptionYN = 1 AND FavYN = 1 ORDER BY Stock"
                Else
                    sMySQL = "SELECT DISTINCT Stock FROM RTDATA WHERE CommodityYN = 1 AND FavYN = 1 ORDER BY Stock"
                End If
            End If

            oReader = GetDataReader(sMySQL, gsIDConStr, Nothing, 0)
            While oReader.Read
                Dim lvItem As ListViewItem = lvFav.Items.Add(GetColumnValue(oReader, "Stock"))
            End While
            oReader.Close()

            If lvFav.Items.Count > 0 Then lvFav.Items(0).Selected = True
        Catch ex As Exception
            MsgBox("Error getting fav list: " & ex.Message)
        End Try
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        Dim oItem As ListViewItem
        Dim oActiveLV As ListView

        ' Tab index 0 is the full list; any other tab is treated as favourites.
        If TabControl1.SelectedIndex = 0 Then
            oActiveLV = lvFiles
        Else
            oActiveLV = lvFav
        End If

        If oActiveLV.SelectedItems.Count = 0 Then
            MsgBox("Select a stock!")
            Exit Sub
        End If

        ' Cleared first so a repeated Select does not append to the previous result.
        msSelStock = ""
        For Each oItem In oActiveLV.SelectedItems
            If msSelStock <> "" Then
                msSelStock &= ","
            End If
            msSelStock &= oItem.Text
        Next
        ' Setting DialogResult on a modal form closes it, and ShowDialog returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Double-clicking either list reuses the Select logic; the handler never reads sender or e, so
    ''' passing Nothing is harmless.
    ''' </summary>
    Private Sub lvFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFiles.DoubleClick, lvFav.DoubleClick
        cmdSelect_Click(Nothing, Nothing)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 0 Then
            cmdRemove.Enabled = False
        Else
            cmdRemove.Enabled = True
        End If
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim oItem As ListViewItem

        If TabControl1.SelectedIndex = 1 Then
            For Each oItem In lvFav.SelectedItems
                If oItem Is Nothing Then
                    MsgBox("Select a stock!")
                    Exit Sub
                End If

                ' Clears the flag on every RTDATA row with this stock name, not just one row.
                Dim sMySQL As String = "UPDATE RTData SET FavYN = 0 WHERE Stock = " & EncloseStrInQuotes(oItem.Text)
                FireSQL(sMySQL, Nothing, gsIDConStr, -1, -1L)
            Next

            ' Reloads from the database so the removed names disappear and the first remaining
            ' favourite is selected.
            FillFavourite()
        End If
    End Sub
End Class
