' A modal dialog lets the user pick an existing favourites sub folder or type a new one, and hands
' the choice back in msSubFolder with DialogResult OK. On load the list gets a root entry first,
' then each distinct non-empty SubFolder from the Favourites table. Text typed in the box takes
' precedence over the list selection, and the root entry is returned as an empty string.
Imports BELRATO

Public Class frmFavSubFolders

    ''' <summary>
    ''' Read by the caller once the dialog returns OK; an empty value means the root folder.
    ''' </summary>
    Public msSubFolder As String

    Private Sub frmFavSubFolders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim loDataReader As OleDbDataReader
        Dim lsSQL As String

        ' Add root folder
        lstFolders.Items.Add("[Favourites]")

        ' add favourites subfolders to list
        lsSQL = "SELECT DISTINCT SubFolder FROM Favourites " & _
                "WHERE SubFolder <> '' " & _
                "AND SubFolder IS NOT NULL"

        loDataReader = OleDBLibrary.GetDataReader(lsSQL, gsConStr)

        ' Read returns False after the last row, so an empty table leaves only the root entry in
        ' the list.
        Do Until loDataReader.Read = False
            lstFolders.Items.Add(DataLibrary.GetColumnValue(loDataReader, "SubFolder"))
        Loop

        loDataReader.Close()

        'Init
        msSubFolder = ""

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If txtSubFolder.Text <> "" Then
            ' Typed text wins over any list selection and goes through the same empty and
            ' reserved-name checks.
            cmdAddNew_Click(sender, e)
            Exit Sub
        End If

        If lstFolders.SelectedIndex = -1 Then
            MsgBox("Please select a sub folder from the list", MsgBoxStyle.OkOnly, General.LicensedTo)
            Exit Sub
        Else
            msSubFolder = lstFolders.Text
        End If

        ' The root entry is only a display label, so it is turned into an empty sub folder.
        If msSubFolder = "[Favourites]" Then msSubFolder = ""

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lstFolders_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFolders.SelectedIndexChanged
        ' Picking from the list clears the box, so a stale typed name cannot override the new
        ' selection on Save.
        txtSubFolder.Text = ""
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNew.Click
        If txtSubFolder.Text = "" Then
            MsgBox("Please enter a name for the  sub folder", MsgBoxStyle.OkOnly, General.LicensedTo)
            Exit Sub
        Else
            msSubFolder = txtSubFolder.Text
        End If

        ' check for reserved name
        If msSubFolder.ToUpper = "[Favourites]".ToUpper Then
            MsgBox("The sub folder name [Favourites] is a reserved name. Please enter another name.", MsgBoxStyle.OkOnly, General.LicensedTo)
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
