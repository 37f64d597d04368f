' Lists the GIF images in the Images folder under gsINIPath in an image combo box; picking one
' stores its file name in SelectedFile and closes a modal dialog with OK, while Escape clears it
' and cancels.
Imports BELRATO

Public Class frmImageSelect
    Public SelectedFile As String

    Private Sub frmImageSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sFile As String, iIndex As Integer
        Dim files() As String = System.IO.Directory.GetFiles((gsINIPath & "Images"))
        iIndex = 0
        For Each sFile In files
            ' Case-insensitive match on ".GIF" anywhere in the full path, not only at the end.
            If sFile.ToUpper.IndexOf(".GIF") <> -1 Then
                ImageList1.Images.Add(New Bitmap(System.IO.Path.GetFullPath(sFile)))
                ' iIndex counts only added GIFs, so each item's image index points at the bitmap
                ' added just above; the item shows the bare name and keeps "name.gif" as AltValue.
                ImageCombo1.Items.Add(New ComboBoxImageItem(System.IO.Path.GetFileNameWithoutExtension(sFile), iIndex, System.IO.Path.GetFileName(sFile)))
                iIndex = (iIndex + 1)
            End If
        Next

        ImageCombo1.ImageList = ImageList1
    End Sub

    Private Sub ImageCombo1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageCombo1.SelectedIndexChanged
        Dim Item As ComboBoxImageItem
        Item = CType(ImageCombo1.SelectedItem, ComboBoxImageItem)
        If Not (Item Is Nothing) Then
            ' Only the file name is returned, without the folder.
            SelectedFile = Item.AltValue
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub frmImageSelect_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            SelectedFile = ""
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub
End Class
