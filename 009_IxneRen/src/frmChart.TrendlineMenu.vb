' Two chart-menu handlers replace the text of the selected label with one line taken from a
' practical-sheet form. Each handler builds that form for the current security and time frame,
' then reads one of its text boxes. It then makes the label font bold, asks the chart to redraw
' and disposes the form. The form is never shown; its text is read straight after Init.
Imports System
Imports System.DateTime
Imports System.Data.OleDb
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Web
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance.Win
Imports Easychart.Finance.Objects
Imports Easychart.Finance.DataSource


Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

#Region "Menu Trendline"

    Private Sub mnuAL2Text_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAL2Text.Click
        If SelectedObject Is Nothing Then Exit Sub
        ' The check is for the exact type, so a subclass of LabelObject does not match and any
        ' other selected object is ignored.
        If SelectedObject.GetType Is (New LabelObject).GetType() Then
            Dim ofrmPraticalSheet As New frmPraticalSheet
            Dim meta As MetaStockTimeFrame
            ' Periodicity values 1 to 5 map to Daily through Yearly, and any other value falls
            ' back to Daily.
            Select Case PeriodicityDisplay(cboPeriodicity.SelectedIndex).Value
                Case 1
                    meta = MetaStockTimeFrame.Daily
                Case 2
                    meta = MetaStockTimeFrame.Weekly
                Case 3
                    meta = MetaStockTimeFrame.Monthly
                Case 4
                    meta = MetaStockTimeFrame.Quarterly
                Case 5
                    meta = MetaStockTimeFrame.Yearly
                Case Else
                    meta = MetaStockTimeFrame.Daily
            End Select
            ' Init receives the security, the chart, the time frame and msDateTo, and fills the
            ' text boxes read below.
            ofrmPraticalSheet.Init(SecuritySymbol, SecurityName, SecurityFilename, SecurityFilePath, chart, meta, msDateTo)
            Dim ALS As LabelObject = SelectedObject
            ' The Font(Font, FontStyle) constructor sets the style to exactly Bold, so an italic
            ' or underlined label loses that style.
            ALS.LabelFont.TextFont = New System.Drawing.Font(ALS.LabelFont.TextFont, Drawing.FontStyle.Bold)
            ALS.Text = ofrmPraticalSheet.txtLine2.Text
            ' Without this request the new text would not appear until the chart next repaints.
            chart.NeedRedraw()
            ofrmPraticalSheet.Dispose()
        End If
    End Sub


    Private Sub mnuAL3Text_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAL3Text.Click
        If SelectedObject Is Nothing Then Exit Sub
        ' This handler matches the one above but takes its text from txtLine3.
        If SelectedObject.GetType Is (New LabelObject).GetType() Then
            Dim ofrmPraticalSheet As New frmPraticalSheet
            Dim meta As MetaStockTimeFrame
            Select Case PeriodicityDisplay(cboPeriodicity.SelectedIndex).Value
                Case 1
                    meta = MetaStockTimeFrame.Daily
                Case 2
                    meta = MetaStockTimeFrame.Weekly
                Case 3
                    meta = MetaStockTimeFrame.Monthly
                Case 4
                    meta = MetaStockTimeFrame.Quarterly
                Case 5
                    meta = MetaStockTimeFrame.Yearly
                Case Else
                    meta = MetaStockTimeFrame.Daily
            End Select
            ofrmPraticalSheet.Init(SecuritySymbol, SecurityName, SecurityFilename, SecurityFilePath, chart, meta, msDateTo)
            Dim ALS As LabelObject = SelectedObject
            ALS.LabelFont.TextFont = New System.Drawing.Font(ALS.LabelFont.TextFont, Drawing.FontStyle.Bold)
            ALS.Text = ofrmPraticalSheet.txtLine3.Text
            chart.NeedRedraw()
            ofrmPraticalSheet.Dispose()
        End If
    End Sub


#End Region
End Class
