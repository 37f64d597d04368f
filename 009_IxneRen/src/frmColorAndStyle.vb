''' <summary>
''' Dialog for editing a color, an integer weight and, optionally, a font through public fields. The
''' caller sets the fields and calls Initialise before showing the form. The color and font buttons
''' write their choices to the fields at once. Weight is copied from the spinner only on OK, which
''' hides the form so the caller can still read the fields.
''' </summary>
Public Class frmColorAndStyle
    Public SelectedColor As Color
    Public Weight As Integer
    Public SelectedFont As Font
    Private Sub cmdColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColor.Click

        ' Seeding the dialog makes it open on the current color.
        ColorDialog1.Color = SelectedColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SelectedColor = ColorDialog1.Color
            cmdColor.BackColor = SelectedColor
        End If

    End Sub

    Public Sub Initialise(ByVal bSelectFont As Boolean)

        cmdColor.BackColor = SelectedColor
        nudWeight.Value = Weight
        cmdFont.Font = SelectedFont
        ' With False the font button is disabled, so SelectedFont keeps its initial value.
        If bSelectFont = False Then cmdFont.Enabled = False

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Weight = CInt(nudWeight.Value)
        Me.Hide()

    End Sub

    Private Sub cmdFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFont.Click

        FontDialog1.Font = SelectedFont
        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SelectedFont = FontDialog1.Font
            cmdFont.Font = SelectedFont
        End If

    End Sub

End Class
