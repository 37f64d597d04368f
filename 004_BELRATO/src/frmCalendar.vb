Imports System.Windows.Forms

Public Class frmCalendar

    Public SelectedCalDate As Date

    '***** Implementation of inherited constructor and destructor *****

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Implementation of methods "


    ''' <summary>
    ''' Moves the today marker only, not the selection, so OK returns whatever the user selected.
    ''' </summary>
    Public Sub HighlightDate(ByVal dtDate As DateTime)

        Calendar.TodayDate = dtDate

    End Sub


#End Region

#Region " Event procedures "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Set only on OK; after Cancel it keeps its previous value.
        SelectedCalDate = Calendar.SelectionStart
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

#End Region

End Class
