' Admin view of the mobile numbers stored in the MobileNumbers table, with buttons to add one
' through frmRegisterIDSP, delete the selected row, or copy the list. Load clears and refills the
' list view; add and delete call it again afterwards to refresh. Each row shows the number as its
' text and the username as a sub-item, and delete reads the number back from the row text.
Imports BELRATO.DataLibrary
Imports BELRATO.Wincontrols
Imports BELRATO.SQLDbLibrary
Imports BELRATO.ListViewLibrary
Public Class frmRegisteredMobileNumbers

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Exit Sub
    End Sub

    Private Sub frmRegisteredMobileNumbers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lvMobiles.Items.Clear()
        Dim dtr As SqlDataReader
        ' Reads every row through the gsPTNewServercon connection string; the reader is closed
        ' after the loop.
        dtr = GetDataReader("SELECT * FROM MobileNumbers", gsPTNewServercon, Nothing, 0)
        Dim MobileNo As String = Nothing
        Dim lvi As ListViewItem
        Do While dtr.Read = True
            MobileNo = GetColumnValue(dtr, "MobileNumber")
            ' The number must stay in the item text, because Button1_Click deletes by lvi.Text.
            lvi = lvMobiles.Items.Add(MobileNo)
            lvi.SubItems.Add(GetColumnValue(dtr, "Username"))
        Loop
        dtr.Close()
        dtr = Nothing

    End Sub

    Private Sub cmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
        Dim frm As New frmRegisterIDSP()
        ' Admin mode keeps the register form from reading or changing this machine's own "Mobile"
        ' key.
        frm.mbAdmin = True
        frm.ShowDialog()
        frm.Dispose()
        ' Reloads whatever the dialog returned, so the list reflects the table as it now stands.
        frmRegisteredMobileNumbers_Load(Nothing, Nothing)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim lvi As ListViewItem = GetListViewSelectedItem(lvMobiles)
        If lvi Is Nothing Then Exit Sub
        If MsgBox("Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim sMobile As String = lvi.Text
        Try
            Using con As New SqlConnection(gsPTNewServercon)
                ' Matches on number only, so if the same number is stored under two usernames,
                ' both rows are removed.
                Using cmd As New SqlCommand("DELETE FROM MobileNumbers WHERE MobileNumber = @MobileNumber", con)
                    cmd.Parameters.AddWithValue("@MobileNumber", sMobile)
                    con.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            GenericErrorMessage(ex, "Unable to remove mobile number at this time")
            Exit Sub
        End Try
        ' Reached only when the delete succeeded; on failure the list is left as it was.
        frmRegisteredMobileNumbers_Load(Nothing, Nothing)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Copies the list view's current contents, as last loaded, to the clipboard.
        CopyListToClipboard(lvMobiles)
    End Sub

End Class
