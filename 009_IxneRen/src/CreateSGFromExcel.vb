' Builds a named stock group from a column of symbols in an Excel worksheet and stores it in
' GroupMaster and GroupDetail. On load the exchange list is filled from QuickSearch. The import
' handler first clears and recreates the group's master row, then reads column A through Excel
' automation, looks up each symbol's path and name in QuickSearch, and inserts one detail row per
' symbol. Every database statement opens and closes its own connection, and the Excel objects live
' in fields so the Finally block can release them.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports BELRATO.DataLibrary
Imports BELRATO.OleDBLibrary

Public Class CreateSGFromExcel

    Private objExcel As Object
    Private objExcelSheet As Object
    Private objExcelWorkbook As Object

    Private Sub CreateSGFromExcel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dtTmp As DataTable
        Dim sSQL As String
        Dim conBC As OleDbConnection

        ' The exchange list is filled only when OpenConnection returns 0, but the selection is
        ' cleared either way.
        If OpenConnection(conBC, gsConStr) = 0 Then
            sSQL = "SELECT DISTINCT Exchange FROM QuickSearch ORDER BY Exchange"
            dtTmp = GetDataTable(sSQL, "QS", gsConStr)

            cboExchange.DataSource = dtTmp
            cboExchange.DisplayMember = "Exchange"
            cboExchange.ValueMember = "Exchange"
            conBC.Close()
        End If

        conBC = Nothing

        cboExchange.SelectedIndex = -1

    End Sub

    Private Sub cmdSelExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelExcel.Click

        ' The chosen path is kept only in the label, and the import handler opens the workbook
        ' from that text.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblActPath.Text = OpenFileDialog1.FileName
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Cell, StockDesc, StockPath, PathName, InsertSQL, Fields, SQLStr, sPath As String
        Dim i As Integer

        InsertSQL = ""
        Fields = ""
        StockDesc = ""
        SQLStr = ""
        Cell = ""
        sPath = GetKeyValue("DDLPath", "")
        ' The trailing separator makes the stored paths relative with no leading "\"; e.g.
        ' "C:\Data\" and "C:\Data\NSE\ABC.dat" give "NSE\ABC.dat".
        If sPath.EndsWith(IO.Path.DirectorySeparatorChar) = False Then
            sPath = sPath & IO.Path.DirectorySeparatorChar
        End If

        If txtGroupName.Text = "" Then
            MsgBox("Enter Group Name")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Both tables are cleared before the master row is inserted, so importing again under the
        ' same name replaces the group instead of adding duplicate rows.
        ExecuteWithParameters("DELETE FROM GroupMaster WHERE GroupName = ?", txtGroupName.Text)
        ExecuteWithParameters("DELETE FROM GroupDetail WHERE GroupName = ?", Trim(txtGroupName.Text))

        SQLStr = "INSERT INTO GroupMaster (GroupName, GroupType) VALUES (?, ?)"
        ExecuteWithParameters(SQLStr, txtGroupName.Text, "0")

        Try

            objExcel = CreateObject("Excel.Application")
            objExcelWorkbook = objExcel.Workbooks.Open(lblActPath.Text)
            objExcelSheet = objExcelWorkbook.Worksheets(txtSheetName.Text)
            objExcelSheet.Activate()

            ' Rows are read from the entered start row downward, for example A5, A6 and so on,
            ' until the first blank cell or row 1000.
            For i = Val(txtStartRow.Text) To 1000
                StockPath = "A" & i.ToString
                ' Concatenating with an empty string turns a missing cell text into "", so the
                ' blank check can end the loop.
                Cell = objExcelSheet.Range(StockPath).Text & ""

                If Cell = "" Then
                    Exit For
                End If

                lblStatus.Text = Cell
                lblStatus.Refresh()

                ' When the symbol is not found, the name and path come back empty and the detail
                ' row is still inserted with them.
                PathName = GetPathFromDB(sPath, Cell, StockDesc)

                SQLStr = "INSERT INTO GroupDetail (GroupName, Symbol, Name, Path) VALUES (?, ?, ?, ?)"
                ExecuteWithParameters(SQLStr, Trim(txtGroupName.Text), RemoveUnPrintableChars(Cell), _
                                      RemoveUnPrintableChars(StockDesc), RemoveUnPrintableChars(PathName))
            Next

            objExcel.quit()

        Catch ex As Exception
            MsgBox(ex.Message)
            If objExcel IsNot Nothing Then objExcel.quit()
            Exit Sub
        Finally
            ' Each reference is released and then set to Nothing, so a later run starts with empty
            ' fields.
            If objExcelSheet IsNot Nothing Then Marshal.ReleaseComObject(objExcelSheet)
            If objExcelWorkbook IsNot Nothing Then Marshal.ReleaseComObject(objExcelWorkbook)
            If objExcel IsNot Nothing Then Marshal.ReleaseComObject(objExcel)
            objExcelSheet = Nothing
            objExcelWorkbook = Nothing
            objExcel = Nothing
        End Try

        lblStatus.Text = ""
        MsgBox("Done")
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns the first matching FilePath with every occurrence of the base path removed, and the
    ''' stock name through sStockName. Both are "" when no row matches or the connection does not
    ''' open.
    ''' </summary>
    Private Function GetPathFromDB(ByVal sPath As String, ByVal sStockCode As String, ByRef sStockName As String) As String

        Dim sPathName, sSQL As String
        Dim dr As OleDbDataReader
        Dim conBC As OleDbConnection = Nothing

        sPathName = ""
        sStockName = ""

        sSQL = "SELECT FilePath, StockName FROM QuickSearch WHERE StockCode = ?"

        If OpenConnection(conBC, gsConStr) = 0 Then
            Try
                Using cmd As New OleDbCommand(sSQL, conBC)
                    ' OLE DB placeholders are positional, so the "?" name is ignored and only the
                    ' order of the added parameters matters.
                    cmd.Parameters.AddWithValue("?", sStockCode)
                    dr = cmd.ExecuteReader()

                    If dr.Read Then
                        sPathName = GetColumnValue(dr, "FilePath")
                        sPathName = Replace(sPathName, sPath, "")
                        sStockName = GetColumnValue(dr, "StockName")
                    End If

                    dr.Close()
                End Using
            Finally
                conBC.Close()
            End Try
        End If

        Return sPathName

    End Function

    ''' <summary>
    ''' Binds each value, in order, to the next "?" placeholder. When OpenConnection does not return
    ''' 0, the statement is silently skipped.
    ''' </summary>
    Private Sub ExecuteWithParameters(ByVal sSQL As String, ByVal ParamArray values() As Object)

        Dim conBC As OleDbConnection = Nothing

        If OpenConnection(conBC, gsConStr) = 0 Then
            Try
                Using cmd As New OleDbCommand(sSQL, conBC)
                    For Each value As Object In values
                        cmd.Parameters.AddWithValue("?", value)
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Finally
                conBC.Close()
            End Try
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Setting DialogResult closes the form when it is shown as a dialog.
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
