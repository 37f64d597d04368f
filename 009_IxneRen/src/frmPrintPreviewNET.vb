' A print preview window that passes its preview control to a caller-supplied delegate, which
' fills it with pages. It then tracks the current page, shows it as "current/total", and lets the
' user step through pages with buttons or Alt+Left/Right, zoom from a combo box, and print all
' pages. InitialiseForm must run first, because mnCurPage stays 0 until the delegate has produced
' at least one page.
Imports System.Drawing.Printing
Public Class frmPrintPreviewNET

    Private mnCurPage As Integer = 0
    Private mdDifference As Double = 0

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Hide()
    End Sub

    Private Sub UpdatePageLabel()
        ' A page number of 0 means no pages exist, so the label keeps its old text.
        If mnCurPage = 0 Then Exit Sub
        lblPage.Text = mnCurPage.ToString + "/" + ctrlPreviewPro.TotalPages.ToString

    End Sub

    ''' <summary>
    ''' The delegate is called with the preview control as its only argument, so its signature must
    ''' accept one such parameter.
    ''' </summary>
    Public Sub InitialiseForm(ByRef fn As [Delegate])
        Dim args As Object() = New Object(0) {}

        mdDifference = 16
        args(0) = Me.ctrlPreviewPro
        fn.DynamicInvoke(args)

        If ctrlPreviewPro.TotalPages > 0 Then mnCurPage = 1
        UpdatePageLabel()

        ' Runs the resize layout before the form is first shown.
        frmPrintPreview_Resize(Nothing, Nothing)

        ' Setting the index raises SelectedIndexChanged, which applies the first zoom entry.
        cboZoom.SelectedIndex = 0
    End Sub

    Private Sub cmdPrevPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevPage.Click
        If mnCurPage > 1 Then
            mnCurPage -= 1
            ctrlPreviewPro.ShowPage(mnCurPage)

            UpdatePageLabel()
        End If
    End Sub

    Private Sub cmdNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNextPage.Click
        If mnCurPage < ctrlPreviewPro.TotalPages Then
            mnCurPage += 1
            ctrlPreviewPro.ShowPage(mnCurPage)
            UpdatePageLabel()
        End If
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        ctrlPreviewPro.PrintAllPages()


    End Sub

    Private Sub frmPrintPreview_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim siz As New Size
        siz.Width = Me.Size.Width
        ' Leaves 69 pixels below the preview for the panels. For example, a form 600 high gives a
        ' 531-pixel preview, and the panels start at y=536.
        siz.Height = Me.Size.Height - 69
        ctrlPreviewPro.Size = siz

        panelNav.Location = New Point(panelNav.Left, ctrlPreviewPro.Size.Height + 5)

        ' Puts the panel's left edge 170 pixels in from the form's right edge.
        panelButtons.Location = New Point(Me.Size.Width - 160 - 10, ctrlPreviewPro.Size.Height + 5)

    End Sub

    Private Sub frmPrintPreviewNET_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmPrintPreviewNET_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Right And e.Alt Then
            If cmdNextPage.Enabled Then
                cmdNextPage_Click(Nothing, Nothing)
            End If
        ElseIf e.KeyCode = Keys.Left And e.Alt Then
            If cmdPrevPage.Enabled Then
                cmdPrevPage_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub cboZoom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboZoom.SelectedIndexChanged
        Dim strZoom As String

        ' "150%" becomes "150", and Val turns it into a 1.5 zoom factor. Text that is not a number
        ' gives 0.
        strZoom = cboZoom.Text.Replace("%", "")
        ctrlPreviewPro.Zoom(Val(strZoom) / 100)
    End Sub
End Class
