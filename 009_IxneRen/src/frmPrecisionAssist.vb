''' <summary>
''' Downloads and shows chart images for the date chosen in the picker. Changing the date reloads
''' the list from a tab-separated index file in that date's folder. Picking a list entry shows the
''' numbered JPEG at the same position. The download button fetches the index and up to 50 images
''' into that folder, then reloads the list, so list order must match image numbering.
''' </summary>
Public Class frmPrecisionAssist
    Public Sub Initialise()
        Dim lsStrDate As String
        Dim lsStrFilePath As String
        Dim lsFileContent As String
        Dim lasStocks As String()
        Dim lsStock As String

        lsStrDate = Format(DateTimePicker1.Value, "yyyyMMdd")
        lsStrFilePath = gsINIPath + "ChartAssist\" + lsStrDate + "\"
        ' Only the parent ChartAssist folder is made here; the per-date folder is created by the
        ' download.
        If Dir(gsINIPath + "ChartAssist", FileAttribute.Directory) = "" Then
            MkDir(gsINIPath + "ChartAssist")
        End If
        ' The picture is cleared first so an image from the previous date does not stay when the
        ' new date has no index file.
        Me.PictureBox1.ImageLocation = ""
        Me.PictureBox1.Refresh()
        Me.cboStocks.Items.Clear()
        ' Any read error is swallowed, leaving the list empty.
        Try
            If My.Computer.FileSystem.FileExists(lsStrFilePath + lsStrDate + ".txt") Then
                lsFileContent = My.Computer.FileSystem.ReadAllText(lsStrFilePath + lsStrDate + ".txt")
                ' Entries are tab-separated; empty pieces from doubled or trailing tabs are
                ' skipped below.
                lasStocks = lsFileContent.Split(vbTab)
                For Each lsStock In lasStocks
                    If lsStock = "" Then
                        'do nothing
                    Else
                        Me.cboStocks.Items.Add(lsStock)
                    End If
                Next
                ' Setting the index raises SelectedIndexChanged, which shows the first chart.
                If cboStocks.Items.Count > 0 Then Me.cboStocks.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ActualShowFile()
        Dim lsStock As String
        Dim lsStrDate As String

        ' The image number comes from the 1-based list position padded to two digits, so the third
        ' entry gives "03" and the file <date>-03.jpg; the entry text is not used.
        lsStock = Format(Me.cboStocks.SelectedIndex + 1, "00")
        lsStrDate = Format(DateTimePicker1.Value, "yyyyMMdd")
        If Dir(gsINIPath + "ChartAssist\" + lsStrDate + "\" + lsStrDate + "-" + lsStock + ".jpg") <> "" Then
            Me.PictureBox1.ImageLocation = gsINIPath + "ChartAssist\" + lsStrDate + "\" + lsStrDate + "-" + lsStock + ".jpg"
            Me.PictureBox1.Refresh()
        Else
            Me.PictureBox1.ImageLocation = ""
            Me.PictureBox1.Refresh()
        End If
    End Sub
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Hiding rather than closing keeps the form instance for reuse.
        Me.Hide()
    End Sub


    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        Initialise()
    End Sub
    Private Sub cmdDownload_Click(sender As Object, e As EventArgs) Handles cmdDownload.Click
        Dim lsStrFilePath As String
        Dim lsStrDate As String
        Dim lsServerPath As String
        Dim liFileNo As Integer
        Dim lsFile As String
        Dim lsSerialNo As String
        Dim lsProductKey As String
        Dim lbExpired As Boolean

        lsStrDate = Format(DateTimePicker1.Value, "yyyyMMdd")
        lsFile = ""

        lsSerialNo = BELRATO.SecurityLibrary.GenerateSerialNumber()
        lsProductKey = General.GetKeyValue("PK", "")

        General.CheckSubscriptionExpired()
        ' The download is abandoned only when the check fails and lbExpired comes back False.
        If Not LicenceIsValidForPrecisionAssist(lsSerialNo, lsProductKey, General.GetKeyValue("UN", "").Trim, lbExpired) Then
            If Not lbExpired Then
                Exit Sub
            End If
        End If
        PrecisionAssistDownloaded(lsSerialNo, lsProductKey, lsStrDate + " 09:00:00")

        lsStrFilePath = gsINIPath + "ChartAssist/" + lsStrDate
        If Not My.Computer.FileSystem.DirectoryExists(lsStrFilePath) Then
            My.Computer.FileSystem.CreateDirectory(lsStrFilePath)
        End If

        lsServerPath = "marketdata/ChartAssist/" + lsStrDate
        lblStatus.Text = "Checking if charts available on server. Please wait..."
        lblStatus.Refresh()
        ' The index file is fetched first; a nonzero result means no charts exist, and no images
        ' are attempted.
        If DownloadFileNew(lsStrDate + ".txt", lsServerPath, lsStrFilePath) <> 0 Then
            MsgBox("No charts available for download...", MsgBoxStyle.OkOnly, General.LicensedTo())
            lblStatus.Text = ""
            Exit Sub
        End If

        lblStatus.Text = "Downloading files for selected date from the server. Please wait..."
        lblStatus.Refresh()
        ' The first failed image download ends the loop, so images after a gap in numbering are
        ' never fetched.
        For liFileNo = 1 To 50
            lsFile = lsStrDate + "-" + Format(liFileNo, "00") + ".jpg"
            If DownloadFileNew(lsFile, lsServerPath, lsStrFilePath) <> 0 Then
                Exit For
            End If
        Next
        ' Reloading fills the list and shows the first chart from the newly downloaded files.
        Initialise()
        lblStatus.Text = "Will be updated by 8 PM"
    End Sub
    Private Sub cboStocks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStocks.SelectedIndexChanged
        ActualShowFile()
    End Sub
End Class
