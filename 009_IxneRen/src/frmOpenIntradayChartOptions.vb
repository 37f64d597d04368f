' Lets the user pick one or more option symbols for an intraday chart. On load it reads distinct
' non-commodity option stocks from RTDATA. Symbols ending in "CE" go to the calls list (lvFiles)
' and all others to lvPuts, and favourites (FavYN = 1) fill a second tab. Select joins the chosen
' symbols into msSelStock as a comma-separated string and returns OK, so callers should read
' msSelStock only after an OK result. Remove works on the favourites tab: it clears the flag in
' the database and reloads that list.
Option Explicit On 

Imports System.Windows.Forms
Imports BELRATO
Imports System.Data.OleDb
Imports Easychart
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance.DataProvider.Yahoo


Public Class frmOpenIntradayChartOptions
    Public msSelStock As String
    Public mbStocks As Boolean = True
    Public mbOptions As Boolean = False
    Public mbAllIntraday As Boolean = False


    Private Sub frmOpenIntradayChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim loLI As ListViewItem
        Dim loConnect As OleDbConnection
        Dim loDR As OleDbDataReader
        Dim lsSQL As String

        ' Remove starts disabled because the calls/puts tab is shown first;
        ' TabControl1_SelectedIndexChanged switches it on for the favourites tab.
        cmdRemove.Enabled = False

        Try
            lsSQL = "SELECT DISTINCT Stock FROM RTDATA WHERE CommodityYN = 0 AND OptionYN = 1 ORDER BY Stock"

            loDR = OleDBLibrary.GetDataReader(lsSQL, gsIDConStr, loConnect, 0)
            Do While loDR.Read
                ' Sorting is by suffix only, so "ABC100CE" lands in the calls list and any other
                ' symbol, whatever its ending, lands in the puts list.
                If DataLibrary.GetColumnValue(loDR, "Stock").EndsWith("CE") Then
                    loLI = lvFiles.Items.Add(DataLibrary.GetColumnValue(loDR, "Stock"))
                Else
                    loLI = lvPuts.Items.Add(DataLibrary.GetColumnValue(loDR, "Stock"))
                End If
            Loop
            loDR.Close()

            ' Favourites load after the main lists and report their own errors, so a failure there
            ' still leaves the calls and puts filled.
            FillFavourite()


            lvFiles.Focus()

        Catch ex As Exception
            MsgBox("Error getting stock list: " & ex.Message)

        End Try


    End Sub

    Private Sub FillFavourite()
        Dim loLI As ListViewItem
        Dim loConnect As OleDbConnection
        Dim loDR As OleDbDataReader
        Dim lsSQL As String

        ' Clearing first lets cmdRemove_Click call this again without duplicating entries.
        lvFav.Items.Clear()
        Try
            lsSQL = "SELECT DISTINCT Stock FROM RTDATA WHERE CommodityYN = 0 AND OptionYN = 1 AND FavYN = 1 ORDER BY Stock"

            loDR = OleDBLibrary.GetDataReader(lsSQL, gsIDConStr, loConnect, 0)
            Do While loDR.Read
                loLI = lvFav.Items.Add(DataLibrary.GetColumnValue(loDR, "Stock"))
            Loop
            loDR.Close()

            ' Preselecting the first favourite lets Select on this tab succeed without a click
            ' whenever the list is not empty.
            If lvFav.Items.Count > 0 Then
                lvFav.Items(0).Selected = True
            End If

        Catch ex As Exception
            MsgBox("Error getting fav list: " & ex.Message)

        End Try


    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        Dim loLI As ListViewItem
        If TabControl1.SelectedIndex = 0 Then
            ' Calls are appended before puts, so selecting call "X1CE" and put "X1PE" gives
            ' "X1CE,X1PE".
            msSelStock = ""

            If lvFiles.SelectedItems.Count = 0 And lvPuts.SelectedItems.Count = 0 Then
                MsgBox("Select a call or put!")
                Exit Sub
            End If

            If lvFiles.SelectedItems.Count > 0 Then
                With lvFiles
                    For Each loLI In .SelectedItems
                        ' A comma goes before every symbol except the first, so there is no
                        ' leading or trailing separator.
                        If msSelStock <> "" Then msSelStock &= ","
                        msSelStock &= loLI.Text
                    Next
                End With
            End If

            If lvPuts.SelectedItems.Count > 0 Then
                With lvPuts
                    For Each loLI In .SelectedItems
                        If msSelStock <> "" Then msSelStock &= ","
                        msSelStock &= loLI.Text
                    Next
                End With
            End If


        Else
            With lvFav
                If .SelectedItems.Count = 0 Then
                    MsgBox("Select a stock!")
                    Exit Sub
                End If
                ' On this tab the empty-selection check runs before the reset.
                msSelStock = ""
                For Each loLI In .SelectedItems
                    If msSelStock <> "" Then msSelStock &= ","
                    msSelStock &= loLI.Text
                Next
            End With
        End If

        ' Setting DialogResult closes the form when it is shown modally and hands OK to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub lvFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFiles.DoubleClick, lvFav.DoubleClick
        ' Double-clicking the calls or favourites list reuses Select, which applies the rules of
        ' whichever tab is active.
        cmdSelect_Click(Nothing, Nothing)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 0 Then
            cmdRemove.Enabled = False
        Else
            cmdRemove.Enabled = True
        End If
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        Dim loLI As ListViewItem
        Dim lsSQL As String

        ' Acts only on the favourites tab (index 1), the same tab on which the button is enabled.
        If TabControl1.SelectedIndex = 1 Then

            For Each loLI In lvFav.SelectedItems
                If loLI Is Nothing Then
                    MsgBox("Select a stock!")
                    Exit Sub
                End If

                lsSQL = "UPDATE RTData SET FavYN = 0 WHERE Stock = ?"
                ' Each selected symbol gets its own connection and a parameterized update. The
                ' update clears FavYN on every RTData row for that stock.
                Using loConnect As New OleDbConnection(gsIDConStr)
                    Using loCmd As New OleDbCommand(lsSQL, loConnect)
                        loCmd.Parameters.AddWithValue("?", loLI.Text)
                        loConnect.Open()
                        loCmd.ExecuteNonQuery()
                    End Using
                End Using

            Next

            ' The reload drops the removed symbols and preselects the first remaining favourite.
            FillFavourite()

        End If

    End Sub

    Private Sub lvFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvFiles.SelectedIndexChanged

    End Sub

    Private Sub lvPuts_DoubleClick(sender As Object, e As EventArgs) Handles lvPuts.DoubleClick
        ' Double-clicking the puts list also goes through Select.
        cmdSelect_Click(Nothing, Nothing)
    End Sub

    Private Sub lvPuts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvPuts.SelectedIndexChanged

    End Sub
End Class
