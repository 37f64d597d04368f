' Lets a user list, add, edit and delete the recommendations stored for one security in an OLE DB
' database. Initialise must run first: it fills the header labels, loads the security's
' non-deleted recommendations into lvReco with each CReco kept in its item's Tag, and binds the
' view and time-frame combos. Loading a row by double-click or PointToSerID fills the edit fields
' from that CReco and sets edit mode, while cmdNew_Click clears them for a new entry.
' cmdSave_Click validates the fields, then inserts or updates through CReco depending on mbNew,
' and closes the form with OK.
Imports BELRATO

Imports System.Data.OleDb

Public Class frmReco
    ''' <summary>
    ''' True after cmdNew_Click and False once a row is loaded; cmdSave_Click uses it to choose
    ''' between InsertRecord and UpdateRecord.
    ''' </summary>
    Dim mbNew As Boolean = False
    ''' <summary>
    ''' CReco of the row last loaded by lvReco_DoubleClick; an edit-mode save copies it as the
    ''' starting point for the record to update.
    ''' </summary>
    Dim mobjSelReco As CReco

    ''' <summary>
    ''' Selects the first row whose CReco.SerID equals sSerID and loads it for editing through the
    ''' double-click handler; with no match nothing changes.
    ''' </summary>
    Public Sub PointToSerID(ByVal sSerID As String)
        Dim lvItem As ListViewItem
        Dim objReco As CReco

        For Each lvItem In lvReco.Items
            objReco = CType(lvItem.Tag, CReco)
            If objReco.SerID = sSerID Then
                lvItem.Selected = True
                lvReco_DoubleClick(Nothing, Nothing)
                Exit For
            End If
        Next
    End Sub

    Public Sub Initialise(ByVal SecuritySymbol As String, ByVal SecurityName As String, ByVal SecurityFilePath As String, ByVal dClose As Double, ByVal sCMPDate As String)
        Dim sSQL As String
        Dim rsReco As OleDbDataReader
        Dim lvItem As ListViewItem
        Dim i As Integer
        Dim objReco As CReco
        Dim rsTable As DataTable

        lblSymbol.Text = SecuritySymbol
        lblName.Text = SecurityName
        ' The CMP date rides in lblName.Tag; cmdSave_Click reads it back as CMPDateDate for new
        ' records.
        lblName.Tag = sCMPDate
        lblPath.Text = SecurityFilePath
        lblClose.Text = Format(dClose, "0.00")

        ' Joins Reco to the RecoView and TimeFrame lookup tables by code, so a recommendation
        ' whose view or time-frame code has no lookup row is not listed.
        sSQL = "SELECT Reco.*, RecoView.Description AS RecoViewDescription, TimeFrame.Description AS TimeFrameDescription FROM Reco, RecoView, TimeFrame WHERE StockCode = " & DataLibrary.EncloseStrInQuotes(SecuritySymbol) & " AND SecurityFilePath = " & DataLibrary.EncloseStrInQuotes(SecurityFilePath)
        ' Soft-deleted rows are excluded, and a NULL flag counts as not deleted.
        sSQL = sSQL & " AND (DeletedYN = 0 OR DeletedYN IS NULL) "
        sSQL = sSQL & " AND Reco.RecoView = RecoView.Code "
        sSQL = sSQL & " AND Reco.TimeFrame = TimeFrame.Code "
        sSQL = sSQL & " ORDER BY RecoDate DESC "
        rsReco = OleDBLibrary.GetDataReader(sSQL, Main.gsRecoConstr, Nothing, 0)
        Do While rsReco.Read
            objReco = New CReco
            objReco.PopulateFromDataReader(rsReco)

            lvItem = lvReco.Items.Add(objReco.RecoDateDate)
            lvItem.Tag = objReco
            ' Creates eight empty subitems so indices 1 to 8 exist before they are set: close,
            ' view, price, stop loss, target, CMP, comment, time frame.
            For i = 1 To 8
                lvItem.SubItems.Add("")
            Next
            lvItem.SubItems(1).Text = Format(objReco.RecoClose, "0.00")
            lvItem.SubItems(2).Text = DataLibrary.GetColumnValue(rsReco, "RecoViewDescription")
            lvItem.SubItems(3).Text = Format(objReco.RecoPrice, "0.00")
            lvItem.SubItems(4).Text = Format(objReco.RecoStopLoss, "0.00")
            lvItem.SubItems(5).Text = Format(objReco.RecoTarget, "0.00")
            lvItem.SubItems(6).Text = Format(objReco.CMP, "0.00")
            lvItem.SubItems(7).Text = objReco.Comment
            lvItem.SubItems(8).Text = DataLibrary.GetColumnValue(rsReco, "TimeFrameDescription")
        Loop
        rsReco.Close()

        ' Save stays disabled until New is clicked or a row is loaded.
        cmdSave.Enabled = False

        sSQL = "SELECT * FROM RecoView ORDER BY Code"
        rsTable = OleDBLibrary.GetDataTable(sSQL, "T", Main.gsRecoConstr, Nothing, 0)
        cboView.DataSource = rsTable
        cboView.DisplayMember = "Description"
        cboView.ValueMember = "Code"
        ' cmdSave_Click refuses to save while either combo's SelectedValue equals "".
        cboView.SelectedValue = ""


        sSQL = "SELECT * FROM TimeFrame ORDER BY Code"
        rsTable = OleDBLibrary.GetDataTable(sSQL, "T", Main.gsRecoConstr, Nothing, 0)
        cboTimeFrame.DataSource = rsTable
        cboTimeFrame.DisplayMember = "Description"
        cboTimeFrame.ValueMember = "Code"
        cboTimeFrame.SelectedValue = ""

        ' With no recommendations the form opens ready for a new one; otherwise the first row is
        ' selected but not loaded, so mode stays None and Save stays disabled.
        If lvReco.Items.Count = 0 Then
            cmdNew_Click(Nothing, Nothing)
            lblMode.Text = "New"
        Else
            lblMode.Text = "None"
            ListViewLibrary.SelectFirstItemInListView(lvReco)
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes the form when it is shown modally.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim objReco As New CReco
        Dim sSQL As String
        Dim rsTable As DataTable

        ' Required fields are checked only for being blank; non-numeric text passes and Val later
        ' turns it into a number, e.g. "12.5x" gives 12.5 and "abc" gives 0.
        If txtRecoDate.Text = "" Then
            MsgBox("Enter recommendation date")
            Exit Sub
        End If
        If txtRecoClose.Text = "" Then
            MsgBox("Enter closing price on recommendation date")
            Exit Sub
        End If
        If txtRecoPrice.Text = "" Then
            MsgBox("Enter recommendation price")
            Exit Sub
        End If
        If txtRecoStopLoss.Text = "" Then
            MsgBox("Enter recommendation stop loss")
            Exit Sub
        End If
        If txtRecoTarget.Text = "" Then
            MsgBox("Enter recommendation target")
            Exit Sub
        End If
        If cboView.SelectedValue = "" Then
            MsgBox("Enter the recommendation view")
            Exit Sub
        End If
        If cboTimeFrame.SelectedValue = "" Then
            MsgBox("Enter the time frame")
            Exit Sub
        End If
        ' The "DR" time frame also requires a lot size.
        If cboTimeFrame.SelectedValue = "DR" Then
            If txtLotSize.Text = "" Then
                MsgBox("Enter lot size as the recommendation entered is a derivative recommendation")
                Exit Sub
            End If
        End If

        If mbNew Then
            ' Allows one non-deleted recommendation per stock, date and time frame; the quotes
            ' around the converted date are swapped for # so it reads as a date literal.
            sSQL = "SELECT * FROM Reco WHERE StockCode = " & DataLibrary.EncloseStrInQuotes(lblSymbol.Text)
            sSQL = sSQL & " AND RecoDate = " & DateLibrary.ConvertDateInternalToSQL(txtRecoDate.Text, "").Replace("'", "#")
            sSQL = sSQL & " AND TimeFrame = " & DataLibrary.EncloseStrInQuotes(CStr(cboTimeFrame.SelectedValue))
            sSQL = sSQL & " AND (DeletedYN = 0 OR DeletedYN IS NULL)"
            rsTable = OleDBLibrary.GetDataTable(sSQL, "T", Main.gsRecoConstr, Nothing, 0)
            If rsTable.Rows.Count <> 0 Then
                MsgBox("There can only be one recommendation for the selected timeframe.")
                rsTable = Nothing
                Exit Sub
            End If
            rsTable = Nothing

            objReco.RecoDateDate = txtRecoDate.Text
            objReco.RecoDateTime = ""
            objReco.CMPDateDate = CStr(lblName.Tag)
            objReco.CMPDateTime = ""
            ' For a new record the typed close serves as both CMP and RecoClose.
            objReco.CMP = Val(txtRecoClose.Text)
            objReco.RecoClose = objReco.CMP
            objReco.Comment = txtComments.Text
            objReco.RecoPrice = Val(txtRecoPrice.Text)
            objReco.RecoStopLoss = Val(txtRecoStopLoss.Text)
            objReco.RecoTarget = Val(txtRecoTarget.Text)
            objReco.RecoView = CStr(cboView.SelectedValue)
            ' A blank modified date falls back to the recommendation date here but to today in the
            ' edit branch.
            If txtModDate.Text = "" Then
                objReco.LastModifiedDate = objReco.RecoDateDate
            Else
                objReco.LastModifiedDate = txtModDate.Text
            End If
            objReco.LastModifiedTime = Format(Now, "HH:mm")
            objReco.SecurityFilePath = lblPath.Text
            objReco.StockCode = lblSymbol.Text
            objReco.StockName = lblName.Text
            objReco.TimeFrame = CStr(cboTimeFrame.SelectedValue)
            objReco.LotSize = txtLotSize.Text

            ' Only a checked rbSLD gives "D"; any other state stores "W".
            If rbSLD.Checked Then
                objReco.StopLossTimeFrame = "D"
            Else
                objReco.StopLossTimeFrame = "W"
            End If

            objReco.InsertRecord()
        Else
            ' Fields not reassigned below, such as the recommendation date and CMP, keep whatever
            ' CopyInto puts in objReco from mobjSelReco.
            Call mobjSelReco.CopyInto(objReco)
            objReco.RecoClose = Val(txtRecoClose.Text)
            objReco.Comment = txtComments.Text
            objReco.RecoPrice = Val(txtRecoPrice.Text)
            objReco.RecoStopLoss = Val(txtRecoStopLoss.Text)
            objReco.RecoTarget = Val(txtRecoTarget.Text)
            objReco.RecoView = CStr(cboView.SelectedValue)
            If txtModDate.Text = "" Then
                objReco.LastModifiedDate = Format(Now, "dd.MM.yyyy")
            Else
                objReco.LastModifiedDate = txtModDate.Text
            End If
            objReco.LastModifiedTime = Format(Now, "HH:mm")
            objReco.SecurityFilePath = lblPath.Text
            objReco.StockCode = lblSymbol.Text
            objReco.StockName = lblName.Text
            objReco.TimeFrame = CStr(cboTimeFrame.SelectedValue)
            objReco.LotSize = txtLotSize.Text

            If rbSLD.Checked Then
                objReco.StopLossTimeFrame = "D"
            Else
                objReco.StopLossTimeFrame = "W"
            End If


            objReco.UpdateRecord()
        End If
        ' The list is not refreshed here; the form closes with OK after the insert or update.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Weekday with Sunday as first day gives 1 for Sunday and 7 for Saturday, so a Sunday moves
    ''' ahead one day and a Saturday two, both landing on Monday.
    ''' </summary>
    Private Sub SetRecoDate()
        Dim dNow As Date

        dNow = Now
        Select Case (Weekday(dNow, FirstDayOfWeek.Sunday))
            Case 1
                dNow = dNow.AddDays(1)
            Case 7
                dNow = dNow.AddDays(2)
        End Select
        txtRecoDate.Text = Format(dNow, "dd.MM.yyyy")
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        mbNew = True
        cmdSave.Enabled = True
        lblMode.Text = "New"
        txtRecoDate.Enabled = True
        Call SetRecoDate()
        ' A new record starts with its modified date equal to its recommendation date.
        txtModDate.Text = txtRecoDate.Text
        ' Val reads a blank or non-numeric close label as 0, giving "0.00".
        txtRecoClose.Text = Format(Val(lblClose.Text), "0.00")
        txtRecoPrice.Text = txtRecoClose.Text
        txtRecoStopLoss.Text = ""
        txtRecoTarget.Text = ""
        cboView.SelectedValue = ""
        cboTimeFrame.SelectedValue = ""
        txtComments.Text = ""
        txtLotSize.Text = ""
    End Sub

    Private Sub lvReco_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvReco.DoubleClick
        Dim lvItem As ListViewItem

        ' Neither sender nor e is used, so PointToSerID and other callers pass Nothing; with no
        ' selected item nothing changes.
        lvItem = ListViewLibrary.GetListViewSelectedItem(lvReco)
        If lvItem IsNot Nothing Then
            mbNew = False
            cmdSave.Enabled = True
            mobjSelReco = CType(lvItem.Tag, CReco)
            ' The date is locked in edit mode, so the duplicate check in cmdSave_Click applies
            ' only to new records.
            txtRecoDate.Enabled = False
            txtRecoDate.Text = mobjSelReco.RecoDateDate
            txtModDate.Text = Format(Now, "dd.MM.yyyy")
            txtRecoClose.Text = Format(mobjSelReco.RecoClose, "0.00")
            txtRecoPrice.Text = Format(mobjSelReco.RecoPrice, "0.00")
            txtRecoStopLoss.Text = Format(mobjSelReco.RecoStopLoss, "0.00")
            txtRecoTarget.Text = Format(mobjSelReco.RecoTarget, "0.00")
            txtComments.Text = mobjSelReco.Comment
            cboView.SelectedValue = mobjSelReco.RecoView
            cboTimeFrame.SelectedValue = mobjSelReco.TimeFrame
            lblMode.Text = "Edit"
            If mobjSelReco.StopLossTimeFrame = "D" Then
                rbSLD.Checked = True
            Else
                rbSLW.Checked = True
            End If
            txtLotSize.Text = mobjSelReco.LotSize
        End If
    End Sub

    ''' <summary>
    ''' Deletes through CReco.Delete before removing the row; an emptied list switches to new-entry
    ''' mode, otherwise mode returns to None with Save disabled.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim lvItem As ListViewItem
        Dim objReco As CReco

        lvItem = ListViewLibrary.GetListViewSelectedItem(lvReco)
        If lvItem IsNot Nothing Then
            objReco = CType(lvItem.Tag, CReco)
            Call objReco.Delete()
            lvReco.Items.Remove(lvItem)
            If lvReco.Items.Count = 0 Then
                cmdNew_Click(Nothing, Nothing)
            Else
                lblMode.Text = "None"
                cmdSave.Enabled = False
                ListViewLibrary.SelectFirstItemInListView(lvReco)
            End If
        End If
    End Sub

End Class
