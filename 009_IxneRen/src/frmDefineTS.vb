' Lists the trading systems stored in TSBMaster in a ListView and lets the user add, edit, delete
' or pick one. Initialise fills the list and keeps each row's TSID in the item's Tag, which every
' other handler reads back. Add and edit open frmDefineTSDetail modally and reload the list only
' when it returns OK. InitialiseForSelection switches the form to pick mode, where double-click
' selects rather than edits. Rows whose Protected column reads "1" can be edited or deleted only
' while gbAdminMode is set.
Imports BELRATO

Public Class frmDefineTS
    ''' <summary>
    ''' Set only by cmdSelect_Click, e.g. a row with Tag 7 gives "DISPLAY_7"; cancelling leaves it
    ''' unchanged.
    ''' </summary>
    Public msSelectedTradingSystem As String = ""
    ''' <summary>
    ''' Becomes True once InitialiseForSelection runs, and sends double-clicks to selection instead
    ''' of editing.
    ''' </summary>
    Dim mbModeSelect As Boolean = False

    Public Sub Initialise()
        Dim dr As OleDbDataReader
        Dim loItem As ListViewItem

        ' Clearing first lets add, edit and delete call this again to refresh without duplicating
        ' rows.
        lvTS.Items.Clear()

        dr = OleDBLibrary.GetDataReader("Select * FROM TSBMaster Order By TSName", gsConStr, Nothing, 0)

        Do While dr.Read = True
            ' The Protected value must stay the subitem at colProtected.Index, because edit and
            ' delete read that index. The TSID goes in Tag rather than in a visible column.
            loItem = lvTS.Items.Add(DataLibrary.GetColumnValue(dr, "TSName"))
            loItem.Tag = DataLibrary.GetColumnValue(dr, "TSID")
            loItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "TSDescription"))
            loItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "Protected"))

        Loop
        dr.Close()
    End Sub

    Public Sub InitialiseForSelection()
        mbModeSelect = True
        Initialise()
        Me.Text = "Select Trading System"
        ' Pick mode hides every button that changes records, so only selection remains.
        cmdAdd.Visible = False
        cmdEdit.Visible = False
        cmdDelete.Visible = False
        cmdSelect.Visible = True
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim lform As New frmDefineTSDetail
        ' An empty ID makes the detail form start a new record instead of loading one.
        lform.Initialise("")
        If lform.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Initialise()
        End If
        lform.Dispose()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim loItem As ListViewItem
        Dim lbProtected As Boolean = False
        Dim lsSQL As String
        loItem = ListViewLibrary.GetListViewSelectedItem(lvTS)
        If loItem Is Nothing = False Then
            ' Protected is compared as text, so any value other than "1", including an empty one,
            ' counts as unprotected.
            If loItem.SubItems(colProtected.Index).Text = "1" Then
                lbProtected = True
            End If
            If gbAdminMode = False And lbProtected = True Then
                MsgBox("You have chosen a inbuilt trading system. This system cannot be edited.", MsgBoxStyle.OkOnly, General.LicensedTo)
                Exit Sub
            End If
            If MsgBox("Are you sure you wish to delete the selected trading system?", MsgBoxStyle.YesNo, General.LicensedTo) = MsgBoxResult.Yes Then
                ' The master row goes first, then its detail rows, the DISPLAY_ and SIGNAL_
                ' systems and the scanner formulas for the same TSID. For example, TSID 7 clears
                ' LSIGNAL_7 and SSIGNAL_7.
                lsSQL = "DELETE FROM TSBMaster WHERE TSID = " & loItem.Tag
                OleDBLibrary.FireSQL(lsSQL, Nothing, gsConStr, -1, -1L)
                lsSQL = "DELETE FROM TSBDetail WHERE TSID = " & loItem.Tag
                OleDBLibrary.FireSQL(lsSQL, Nothing, gsConStr, -1, -1L)
                General.DeleteTradingSystem("DISPLAY_" & loItem.Tag, lbProtected)
                General.DeleteTradingSystem("SIGNAL_" & loItem.Tag, lbProtected)

                lsSQL = "DELETE FROM Scanner WHERE ScannerFormulaName = 'LSIGNAL_" & loItem.Tag & "'"
                OleDBLibrary.FireSQL(lsSQL, Nothing, gsConStr, -1, -1L)
                lsSQL = "DELETE FROM Scanner WHERE ScannerFormulaName = 'SSIGNAL_" & loItem.Tag & "'"
                OleDBLibrary.FireSQL(lsSQL, Nothing, gsConStr, -1, -1L)

                ' Reloads the list so the deleted row disappears.
                Initialise()

            End If
        Else
            MsgBox("Select a trading system to delete", MsgBoxStyle.OkOnly, General.LicensedTo)
        End If
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Dim loItem As ListViewItem
        loItem = ListViewLibrary.GetListViewSelectedItem(lvTS)
        If loItem Is Nothing = False Then
            If gbAdminMode = False And loItem.SubItems(colProtected.Index).Text = "1" Then
                MsgBox("You have chosen a inbuilt trading system. This system cannot be edited.", MsgBoxStyle.OkOnly, General.LicensedTo)
                Exit Sub
            End If
            Dim lform As New frmDefineTSDetail
            lform.Initialise(CStr(loItem.Tag))
            If lform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Initialise()
            End If
            lform.Dispose()
        Else
            MsgBox("Select a trading system to edit", MsgBoxStyle.OkOnly, General.LicensedTo)
        End If
    End Sub

    Private Sub lvTS_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvTS.DoubleClick
        If mbModeSelect = True Then
            ' Passes Nothing because neither handler uses sender or e.
            cmdSelect_Click(Nothing, Nothing)
        Else
            cmdEdit_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        Dim loItem As ListViewItem
        loItem = ListViewLibrary.GetListViewSelectedItem(lvTS)
        If loItem Is Nothing = False Then
            msSelectedTradingSystem = "DISPLAY_" & loItem.Tag
            ' Setting DialogResult closes the modally shown form, and the caller can then read
            ' msSelectedTradingSystem.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("Select a trading system!", MsgBoxStyle.OkOnly, General.LicensedTo)
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
