' Collects one parameter value in a dialog whose visible input control depends on the entry type
' passed to Initialise: a periodicity dropdown, a shared text box for text or numbers, or a date
' box. Set ChartDisplayPeriodicity before calling Initialise so the matching dropdown entry can be
' preselected. PT carries the chosen type from Initialise to cmdOK_Click, which checks only the
' control that was shown and sets DialogResult to OK once it holds a value.
Imports System.Windows.Forms
Imports BELRATO

Public Class frmExplorerParam
    Inherits System.Windows.Forms.Form
    Enum enmEntryType As Integer
        etPeriodicity = 1
        etEntryNum = 2
        etEntryText = 3
        etEntryDate = 4
    End Enum
    ''' <summary>
    ''' Stored so the OK handler validates the same control Initialise made visible.
    ''' </summary>
    Private PT As enmEntryType
    ''' <summary>
    ''' Read by Initialise and compared as the string form of its byte value against each
    ''' PeriodicityDisplay Value.
    ''' </summary>
    Public ChartDisplayPeriodicity As Easychart.Finance.DataProvider.MetaStockTimeFrame

    Public Sub Initialise(ParamType As enmEntryType)
        Dim i As Integer
        Dim No As Integer

        ' No stays -1 when no entry matches, so nothing is preselected and OK will ask for a
        ' choice.
        No = -1
        PT = ParamType
        Me.cboPeriodicity.Visible = False
        Me.txtEntry.Visible = False
        Me.txtDate.Visible = False

        If ParamType = enmEntryType.etPeriodicity Then
            Me.cboPeriodicity.Visible = True
            cboPeriodicity.DisplayMember = "Text"
            For i = 0 To UBound(General.PeriodicityDisplay)
                Me.cboPeriodicity.Items.Add(General.PeriodicityDisplay(i).Text)
                ' For example, a time frame whose byte value is 3 selects the entry whose Value is
                ' "3".
                If General.PeriodicityDisplay(i).Value = Convert.ToString(CByte(ChartDisplayPeriodicity)) Then
                    No = i
                End If
            Next i

            If No <> -1 Then Me.cboPeriodicity.SelectedIndex = No
        ElseIf (ParamType = enmEntryType.etEntryText) Or (ParamType = enmEntryType.etEntryNum) Then
            txtEntry.Visible = True
        ElseIf (ParamType = enmEntryType.etEntryDate) Then
            Me.txtDate.Visible = True
        End If

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' Only emptiness is checked; leaving early keeps DialogResult unset so the dialog stays
        ' open.
        If PT = enmEntryType.etPeriodicity Then
            If cboPeriodicity.SelectedIndex = -1 Then
                MsgBox("Please select the periodicity", vbOKOnly, General.LicensedTo())
                Exit Sub
            End If
        ElseIf (PT = enmEntryType.etEntryText) Or (PT = enmEntryType.etEntryNum) Then
            If txtEntry.Text = "" Then
                MsgBox("Please enter a value for: " & lblParamName.Text, vbOKOnly, General.LicensedTo())
                Exit Sub
            End If
        ElseIf (PT = enmEntryType.etEntryDate) Then
            If txtDate.Text = "" Then
                MsgBox("Please enter a value for: " & lblParamName.Text, vbOKOnly, General.LicensedTo())
                Exit Sub
            End If
        End If

        Me.DialogResult = DialogResult.OK

    End Sub
End Class
