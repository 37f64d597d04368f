' Shows the buy and sell transactions of one symbol in one portfolio, read from TPMSDetail and
' ordered by action date and SerID. ShowPortfolioDetails fills the list and keeps its inputs in
' text boxes and fields, so the delete and edit handlers can call it again with the same arguments
' after changing data. Any successful change sets a flag that makes closing return OK instead of
' Cancel. Column widths are loaded and saved under one shared key.
Imports BELRATO.OleDBLibrary
Imports BELRATO.ListViewLibrary
Imports BELRATO.DataLibrary
Imports System.Data.OleDb
Imports System.Math

Public Class frmViewPortfolio

    ''' <summary>
    ''' Set True after a successful delete or edit; cmdCancel_Click reads it to choose the dialog
    ''' result.
    ''' </summary>
    Dim mbRefreshParentForm As Boolean
    Public mbIntraday As Boolean
    ''' <summary>
    ''' The full caret-separated path as passed in, kept so reloads pass it on unchanged.
    ''' </summary>
    Dim msFilePath As String

    Public Sub ShowPortfolioDetails(ByVal sSymbol As String, ByVal sPortfolioID As String, ByVal sPortfolioName As String, ByVal nSelIndex As Integer, ByVal sSecDisplayName As String, ByVal bIntraday As Boolean, ByVal sFilePath As String)

        msFilePath = sFilePath
        ' Only element 0 of the split is used as a filter; for example "a^b" gives "a".
        Dim arrFilePath As String() = sFilePath.Split("^")

        mbIntraday = bIntraday
       
        txtPortfolioID.Text = sPortfolioID
        txtSymbol.Text = sSymbol
        txtPortfolioName.Text = sPortfolioName
        txtSelIndex.Text = nSelIndex
        lblSecDisplayName.Text = sSecDisplayName

        lvPM.Items.Clear()

        Dim bOptionsPortfolio As Boolean = False

        Dim obj As New CPMSMaster()
        obj.sPortfolioID = sPortfolioID
        obj.PopulateFromID()

        ' A master value of "1" marks an options portfolio, which changes both the query and the
        ' stop loss and target columns.
        bOptionsPortfolio = IIf(obj.sOptionsPortfolio = "1", True, False)

        obj=Nothing

        Dim sSQL As String = "SELECT * FROM TPMSDetail Where PortfolioID = " & Val(sPortfolioID)

        ' Options portfolios skip the file path filter, so their rows from every path are listed.
        If Not bOptionsPortfolio Then _
            sSQL += " And FilePath = " & EncloseStrInQuotes(arrFilePath(0))


        ' SerID breaks ties between rows with the same action date, so the order stays stable.
        sSQL += " And Symbol = " & EncloseStrInQuotes(sSymbol) & " ORDER BY ActionDate, SerID "


        Dim objDR As OleDbDataReader
        objDR = GetDataReader(sSQL, gsConStr, Nothing, 0)
        Dim bStoplossTriggered As Boolean , bTargetreached As Boolean 
        dim dLastClose as double 

        While objDR.Read()
            Dim objPMD As New CPMSDetail()
            objPMD.PopulateFromDataReader(objDR)
            Dim item As ListViewItem

            item = lvPM.Items.Add(objPMD.sActionDate)
            bStoplossTriggered = False
            bTargetreached = False

            If Not bOptionsPortfolio Then
                ' The previous close is looked up from each row's own file path; options rows get
                ' 0 instead.
                dLastClose = CDbl(Val(GetPrevClose(objPMD.sFilePath, sSymbol, "")))

                If objPMD.StopLossTriggered(dLastClose) Then
                    bStoplossTriggered = True
                End If

                If objPMD.TargetReached(dLastClose) Then
                    bTargetreached = True
                End If
            Else
                dLastClose = 0
            End If


            ' Action type "1" shows as a green Buy; any other value shows as a red Sell.
            If objPMD.sActionType = "1" Then
                item.ForeColor = Color.Green
                item.SubItems.Add("Buy")
            Else
                item.ForeColor = Color.Red
                item.SubItems.Add("Sell")
            End If

            item.SubItems.Add(objPMD.sQuantity)
            item.SubItems.Add(objPMD.sRate)
            item.SubItems.Add(objPMD.sBrokerage)
            item.SubItems.Add(objPMD.sSTT)
            item.SubItems.Add(objPMD.sServiceTax)
            item.SubItems.Add(objPMD.sStampCharges)
            item.SubItems.Add(objPMD.sTransCharges)
            item.SubItems.Add(objPMD.sOtherTaxes)
            ' SerID ends up at subitem index 10 (date 0, type 1, then eight amounts at 2 to 9),
            ' and the delete and edit handlers read it from there.
            item.SubItems.Add(objPMD.sSerID)

            ' Options rows show NA so that every row keeps the same column count.
            If bOptionsPortfolio Then
                item.SubItems.Add("NA")
                item.SubItems.Add("NA")
            Else
                item.SubItems.Add(objPMD.sStopLoss)
                item.SubItems.Add(objPMD.sTargetPrice)
            End If

        End While
        objDR.Close()

        lvPM.Focus()

        SelectFirstItemInListView(lvPM)

    End Sub

    Private Sub cmdDeletePortfolioDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeletePortfolioDetail.Click

        Dim item As ListViewItem

        item = GetListViewSelectedItem(lvPM)

        If item Is Nothing Then Exit Sub

        If MsgBox("Are you sure you wish to delete the selected transaction?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim sSQL As String = "DELETE FROM TPMSDetail WHERE PortfolioID = " & Val(txtPortfolioID.Text)

            sSQL = sSQL & " And Symbol = " & EncloseStrInQuotes(txtSymbol.Text)
            ' The row to delete is identified by portfolio, symbol and the SerID in column 10.
            sSQL = sSQL & " And SerID =  " & Val(item.SubItems(10).Text)

            ' A return of 0 from FireSQL counts as success, and only then is the list reloaded and
            ' the parent flagged.
            If FireSQL(sSQL, Nothing, gsConStr, -1, -1) = 0 Then
                ShowPortfolioDetails(txtSymbol.Text, txtPortfolioID.Text, txtPortfolioName.Text, CInt(txtSelIndex.Text), lblSecDisplayName.Text, mbIntraday, msFilePath)
                mbRefreshParentForm = True
            End If

        End If
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click

        Dim item As ListViewItem
        item = GetListViewSelectedItem(lvPM)

        If item Is Nothing Then Exit Sub

        Dim frmObj As New frmPortfolioDetail()

        frmObj.InitForm(False, mbIntraday, txtPortfolioID.Text, txtPortfolioName.Text, CInt(txtSelIndex.Text))

        ' The edit form loads the transaction by the SerID held in column 10.
        frmObj.PopulateForm(item.SubItems(10).Text)

        ' Only an OK result reloads the list and flags the parent, and the form is disposed on
        ' both paths.
        If Not frmObj.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frmObj.Dispose()
            Exit Sub
        Else
            ShowPortfolioDetails(txtSymbol.Text, txtPortfolioID.Text, txtPortfolioName.Text, CInt(txtSelIndex.Text), lblSecDisplayName.Text, mbIntraday, msFilePath)
            mbRefreshParentForm = True
        End If

        frmObj.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click


        ' Saved under the same key that the Load handler reads, so the widths carry over to the
        ' next opening.
        SaveColumnSizes(lvPM, "PDetailColumns")

        If mbRefreshParentForm Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Private Sub lvPM_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPM.DoubleClick
        ' A double-click does the same thing as the Edit button.
        cmdEdit_Click(sender, e)
    End Sub

    Private Sub cmdCopy2Clip_Click(sender As Object, e As EventArgs) Handles cmdCopy2Clip.Click

        CopyListToClipboard(lvPM)

    End Sub


    Private Sub frmViewPortfolio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadColumnSizes(Me.lvPM, "PDetailColumns")
    End Sub
End Class
