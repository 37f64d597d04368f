' Shows a dashboard of the stocks in a chosen group, with close, trend columns, a strength rating
' and three EMAs. Load fills the group combo with the non-blank names from
' General.FillStockGroups. Choosing a group, or toggling a radio button once a group is chosen,
' runs Recalc, which queries CExplorer.DashboardQuery and rebuilds the list. Each row keeps its
' CDashboard record in Tag, and the open-chart button reads it back to open that chart in the
' timeframe matching the radio choice.
Imports BELRATO
Imports Easychart.Finance.DataProvider
Public Class frmFendadexDashboard
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Dispose()
    End Sub

    Private Sub frmFendadexDashboard_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Clears the shared form reference so it no longer points at this disposed form.
        gfrmFendadexDashboard = Nothing
    End Sub

    Private Sub frmFendadexDashboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim arrstr As Object
        General.FillStockGroups(arrstr)
        Dim str As String
        If Not arrstr Is Nothing Then
            For Each str In arrstr
                If str.Trim.Length > 0 Then cboGroups.Items.Add(str)
            Next
        End If
    End Sub

    Private Sub cboGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGroups.SelectedIndexChanged
        Recalc()
    End Sub

    Private Sub rbInvestor_CheckedChanged(sender As Object, e As EventArgs) Handles rbInvestor.CheckedChanged
        If cboGroups.SelectedIndex <> CInt(-1) Then Recalc()
    End Sub

    Private Sub rbPositional_CheckedChanged(sender As Object, e As EventArgs) Handles rbPositional.CheckedChanged
        If cboGroups.SelectedIndex <> CInt(-1) Then Recalc()
    End Sub
    Private Sub Recalc()
        Cursor.Current = Cursors.WaitCursor
        lvStocks.Items.Clear()
        Dim nav As CExplorer = New CExplorer
        Dim data As Collection = New Collection
        ' Mode 1 is sent when Positional is checked and 2 otherwise; the query fills the data
        ' collection.
        nav.DashboardQuery(cboGroups.Text, CType(IIf(rbPositional.Checked, 1, 2), Integer), data)
        Dim lvi As ListViewItem
        For Each chart As CExplorer.CDashboard In data
            lvi = lvStocks.Items.Add(chart.Symbol)
            ' Without this, the per-cell BackColor set on the rating cell below would not show.
            lvi.UseItemStyleForSubItems = False
            ' cmdOpenChart_Click reads this record back to get the chart's path and symbol.
            lvi.Tag = chart
            lvi.SubItems.Add(chart.Name)
            lvi.SubItems.Add(Format(chart.Close, "0.00"))
            lvi.SubItems.Add(chart.STTrend)
            lvi.SubItems.Add(chart.MTTrend)
            lvi.SubItems.Add(chart.LTTrend)
            Dim proximity As Double
            ' Proximity is the gap between close and EMA5 divided by the smaller of the two. For
            ' close 105 and EMA5 100 it is 0.05 (Strong); for close 100 and EMA5 110 it is 0.10
            ' (Medium).
            If chart.Close > chart.EMA5 Then
                proximity = chart.Close - chart.EMA5
                proximity /= chart.EMA5
            Else
                proximity = chart.EMA5 - chart.Close
                proximity /= chart.Close
            End If
            ' Up to 5% is Strong, above 5% and up to 10% is Medium, and anything else is Weak.
            If proximity * 100 >= 0 And proximity * 100 <= 5 Then
                Dim lvsi As ListViewItem.ListViewSubItem = lvi.SubItems.Add("Strong")
                lvsi.BackColor = Color.Green
            ElseIf proximity * 100 > 5 And proximity * 100 <= 10 Then
                Dim lvsi As ListViewItem.ListViewSubItem = lvi.SubItems.Add("Medium")
                lvsi.BackColor = Color.Yellow
            Else
                Dim lvsi As ListViewItem.ListViewSubItem = lvi.SubItems.Add("Weak")
                lvsi.BackColor = Color.Red
            End If
            lvi.SubItems.Add(Format(chart.EMA5, "0.00"))
            lvi.SubItems.Add(Format(chart.EMA13, "0.00"))
            lvi.SubItems.Add(Format(chart.EMA26, "0.00"))
        Next
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdOpenChart_Click(sender As Object, e As EventArgs) Handles cmdOpenChart.Click
        Dim lvi As ListViewItem = BELRATO.ListViewLibrary.GetListViewSelectedItem(lvStocks)
        If Not lvi Is Nothing Then
            Dim chrt As CExplorer.CDashboard = lvi.Tag
            ' Positional opens the daily timeframe and Investor the weekly one, passed as a byte.
            General.OpenChart(chrt.Path, chrt.Symbol, True, False, "", False, CByte(IIf(rbPositional.Checked, CType(MetaStockTimeFrame.Daily, MetaStockTimeFrame), CType(MetaStockTimeFrame.Weekly, MetaStockTimeFrame))), False)
        End If
    End Sub
End Class
