' A dialog that searches the QuickSearch table for stocks whose code or name starts with the typed
' text, within the exchange picked in a combo, and returns the chosen row through public fields.
' On load the combo is filled with distinct exchanges and the saved DefaultExchange is
' preselected. A search runs from the Search button or Enter in the text box, saves the current
' exchange as the new default, and refills the list view. The Open button, Enter in the list and a
' double-click in the list all copy the selected row into the fields, and the dialog closes with
' OK only when the row has a file path.
Imports BELRATO.DataLibrary
Imports BELRATO.ListViewLibrary
Imports BELRATO.OleDbLibrary
Imports System.IO
Imports System.Data.OleDb

Public Class frmOpenSearch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These three fields are filled by GetStockFileName from the selected list row, so the caller
    ''' should read them only after the dialog returns OK.
    ''' </summary>
    Public msSelectedStockFilename As String = ""
    Public msSelectedStockSymbol As String = ""
    Public msSelectedStockName As String = ""
    ''' <summary>
    ''' Only the Load handler reads this flag, so the caller must set it before the form is shown.
    ''' </summary>
    Public mbOnlyCommodities As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    Private Sub ContextHelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles lvResult.HelpRequested, cboExchange.HelpRequested, cmdCancel.HelpRequested, txtSearch.HelpRequested, cmdOpen.HelpRequested, cmdSearch.HelpRequested
        ' Only controls whose Tag holds a non-blank help topic show help, but the event is marked
        ' handled in every case, so the default help never runs.
        If CType(sender.Tag, String).Trim <> "" Then
            ShowContextHelp(sender.Tag, "", "")
        End If
        hlpevent.Handled = True

    End Sub

    Private Sub frmOpenSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim objDS As Data.DataTable
        Dim oOleConn As OleDbConnection
        Dim sDefaultExchange As String

        ' The combo is filled only when OpenConnection returns 0, and the query itself is run by
        ' GetDataTable from the connection string.
        If OpenConnection(oOleConn, gsConStr) = 0 Then
            ' In commodity mode the list holds only MCX and NCDEX; otherwise it holds every
            ' exchange except NSEOPTIONS, compared in upper case.
            If mbOnlyCommodities Then
                objDS = GetDataTable("SELECT DISTINCT Exchange FROM QuickSearch WHERE Ucase(Exchange) = 'MCX' OR Ucase(Exchange) = 'NCDEX' ORDER BY Exchange", "QS", gsConStr, Nothing, 0)
            Else
                objDS = GetDataTable("SELECT DISTINCT Exchange FROM QuickSearch WHERE Ucase(Exchange) <> 'NSEOPTIONS' ORDER BY Exchange", "QS", gsConStr, Nothing, 0)
            End If
            cboExchange.DataSource = objDS
            cboExchange.DisplayMember = "Exchange"
            cboExchange.ValueMember = "Exchange"
            oOleConn.Close()
        End If
        oOleConn = Nothing

        sDefaultExchange = GetKeyValue("DefaultExchange", "")
        If sDefaultExchange <> "" Then
            ' FindStringExact returns -1 when the saved exchange is not in the list, and the combo
            ' then keeps its default data-bound selection.
            Dim iIndex As Integer = cboExchange.FindStringExact(sDefaultExchange)
            If iIndex <> -1 Then
                cboExchange.SelectedIndex = iIndex
            End If
        End If

        HideDataWindow()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub txtSearch_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyUp
        If e.KeyCode = Keys.Enter Then
            SearchMatching()
            e.Handled = True
        End If

    End Sub

    Private Sub SearchMatching()
        Dim sSQLStr As String
        Dim oOleConn As OleDbConnection
        Dim oOleRead As OleDbDataReader
        Dim oLVItem As ListViewItem
        Dim oDirInfo As DirectoryInfo

        ' Empty search text does nothing, so the previous results stay in the list.
        If txtSearch.Text <> "" Then
            Try
                ' The exchange is saved before the query runs, so the next Load preselects it even
                ' if the search fails.
                SetKeyValue("DefaultExchange", CStr(cboExchange.SelectedValue))
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                If OpenConnection(oOleConn, gsConStr) = 0 Then
                    ' Quotes in the search text are doubled and the text is used as a prefix on
                    ' both code and name, so "REL" becomes LIKE 'REL%'. Only NSEFUTURES results
                    ' are sorted, by code and then by FilePath in descending order.
                    If cboExchange.SelectedValue.toupper = "NSEFUTURES" Then
                        sSQLStr = "SELECT DISTINCT StockCode, StockName, FilePath FROM QuickSearch WHERE (StockCode LIKE '" & Replace(txtSearch.Text, "'", "''") & "%' OR StockName LIKE '" & Replace(txtSearch.Text, "'", "''") & "%') AND Exchange = " & EncloseStrInQuotes(cboExchange.Text) & " ORDER BY StockCode, FilePath desc"
                    Else
                        sSQLStr = "SELECT DISTINCT StockCode, StockName, FilePath FROM QuickSearch WHERE (StockCode LIKE '" & Replace(txtSearch.Text, "'", "''") & "%' OR StockName LIKE '" & Replace(txtSearch.Text, "'", "''") & "%') AND Exchange = " & EncloseStrInQuotes(cboExchange.Text)
                    End If
                    oOleRead = GetDataReader(sSQLStr, gsConStr, Nothing, 0)
                    With lvResult
                        .Items.Clear()
                        Do While oOleRead.Read
                            ' Each row has four columns: code, name, the last folder name of
                            ' FilePath, and the full FilePath. GetStockFileName reads the columns
                            ' at indexes 1 and 3.
                            oLVItem = .Items.Add(GetColumnValue(oOleRead, "StockCode"))
                            oLVItem.SubItems.Add(GetColumnValue(oOleRead, "StockName"))
                            oDirInfo = My.Computer.FileSystem.GetDirectoryInfo(GetColumnValue(oOleRead, "FilePath"))
                            If Not oDirInfo Is Nothing Then
                                oLVItem.SubItems.Add(oDirInfo.Name)
                            Else
                                oLVItem.SubItems.Add("")
                            End If
                            oLVItem.SubItems.Add(GetColumnValue(oOleRead, "FilePath"))
                        Loop
                        .Focus()
                    End With
                    SelectFirstItemInListView(lvResult)
                End If
            Catch ex As Exception
                ' The message shows the error text, the failing method and any inner error
                ' message. The Finally block then closes the reader and the connection whether or
                ' not the search failed.
                Dim st As String
                st = "1>>>" & ex.Message & "/" & ex.TargetSite.ToString
                If Not ex.InnerException Is Nothing Then st = st & "/" & ex.InnerException.Message
                MsgBox(st)
            Finally
                If oOleRead IsNot Nothing Then oOleRead.Close()
                If oOleConn IsNot Nothing Then oOleConn.Close()
                oOleConn = Nothing
            End Try
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If

    End Sub

    Private Sub GetStockFileName()
        Dim oLVItem As ListViewItem
        Dim oDT As Data.DataTable
        Dim oOLECon As OleDbConnection
        oLVItem = GetListViewSelectedItem(lvResult)

        If oLVItem IsNot Nothing Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            msSelectedStockSymbol = oLVItem.Text
            ' Column 3 holds the full FilePath, and cmdOpen_Click uses it to decide whether a
            ' stock was chosen.
            msSelectedStockFilename = oLVItem.SubItems(3).Text
            msSelectedStockName = oLVItem.SubItems(1).Text

            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        GetStockFileName()
        ' An empty filename means no row was selected or the row had no path, so the dialog stays
        ' open.
        If msSelectedStockFilename <> "" Then
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show("Please select a stock.")
        End If
    End Sub

    Private Sub frmOpenSearch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' The search box gets focus only when an exchange is selected.
        If cboExchange.SelectedIndex <> -1 Then
            txtSearch.Focus()
        End If
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        SearchMatching()
    End Sub

    Private Sub lvResult_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvResult.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter in the list and a double-click both go through the Open button logic, so they
            ' follow the same selection check.
            cmdOpen_Click(Nothing, Nothing)
            e.Handled = True
        End If

    End Sub

    Private Sub lvResult_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvResult.MouseDoubleClick
        cmdOpen_Click(Nothing, Nothing)
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged

    End Sub

End Class
