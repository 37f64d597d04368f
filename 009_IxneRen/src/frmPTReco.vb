' Shows a list of daily recommendations read from one of two tables, chosen by the mbStocks flag.
' Each row is displayed with its reformatted date, security code, looked-up name, price and
' comment. The open buttons and a double-click pass the row's Tag path and security code to
' OpenChart on a daily timeframe.
Imports System.Data.OleDb
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance
Imports BELRATO
Imports BELRATO.OleDBLibrary

Public Class frmPTReco
  ''' <summary>
  ''' This must be set before the form loads, because Load reads it only once to pick the table.
  ''' </summary>
  Public mbStocks As Boolean = False

  Private Sub frmPTReco_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    Dim sQuery As String

    If mbStocks Then
      sQuery = "SELECT * FROM PTDailyReco ORDER BY RecoDate DESC"
    Else
      sQuery = "SELECT * FROM PTDailyRecoComm ORDER BY RecoDate DESC"
    End If

    Dim sSQL As String = sQuery
    Dim drReport As OleDbDataReader
    Dim cnReport As OleDbConnection = Nothing, nTime As Integer = 0
    Dim sValue As String, cItem As ListViewItem
    Dim sDLLPath As String, sName As String

    drReport = GetDataReader(sSQL, gsConStr, cnReport, nTime)

    While drReport.Read
      sValue = DataLibrary.GetColumnValue(drReport, "RecoDate")
      ' RecoDate is read as yyyyMMdd and shown as dd.MM.yyyy; Substring throws if the value is
      ' shorter than eight characters.
      cItem = ListView1.Items.Add(sValue.Substring(6, 2) & "." & sValue.Substring(4, 2) & "." & sValue.Substring(0, 4))
      sDLLPath = GetKeyValue("DDLPath", "")
      ' Adds a trailing backslash so SecurityPath is appended as a subfolder rather than joined
      ' onto the last folder name.
      If Not sDLLPath.EndsWith("\") Then sDLLPath &= "\"
      cItem.Tag = sDLLPath & DataLibrary.GetColumnValue(drReport, "SecurityPath")

      ' Cleared on every row so one row's name is not carried into the next row.
      sName = ""

      GetSecurityMasterInformation(cItem.Tag, sName, DataLibrary.GetColumnValue(drReport, "SecurityCode"), "", "", 0, 0, 0, 0, "")

      cItem.SubItems.Add(DataLibrary.GetColumnValue(drReport, "SecurityCode"))
      cItem.SubItems.Add(sName)
      ' Val gives 0 for non-numeric text, so a bad price is shown as 0.00.
      cItem.SubItems.Add(Format(Val(DataLibrary.GetColumnValue(drReport, "RecoCmp")), "0.00"))
      cItem.SubItems.Add(DataLibrary.GetColumnValue(drReport, "Comment"))
    End While

    drReport.Close()
  End Sub

  Private Sub cmdOpen_Click(sender As System.Object, e As System.EventArgs) Handles cmdOpen.Click
    Dim cItem As ListViewItem

    For Each cItem In ListView1.SelectedItems
      ' SubItems(1) is the security code column, because SubItems(0) holds the date text.
      OpenChart(cItem.Tag, cItem.SubItems(1).Text, True, True, "", False, MetaStockTimeFrame.Daily, False)
    Next
  End Sub

  Private Sub ListView1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListView1.DoubleClick
    ' Reuses the Open handler, so every selected row is opened.
    cmdOpen_Click(Nothing, Nothing)
  End Sub

  Private Sub cmdOpenAll_Click(sender As System.Object, e As System.EventArgs) Handles cmdOpenAll.Click
    Dim cItem As ListViewItem

    For Each cItem In ListView1.Items
      OpenChart(cItem.Tag, cItem.SubItems(1).Text, True, True, "", False, MetaStockTimeFrame.Daily, False)
    Next
  End Sub

  Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
    CopyListToClipboard(ListView1)
  End Sub
End Class
