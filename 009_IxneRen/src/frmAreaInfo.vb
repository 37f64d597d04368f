' A dialog for managing the panes (formula areas) of a finance chart and the indicator formulas
' each pane draws. Initialise stores the chart and fills the area list; each area selection
' rebuilds the formula list, and each formula selection shows that formula's parameters. The
' insert and delete handlers change the chart's Areas and Formulas, ask the chart to rebind,
' redraw or refresh, and then rebuild the lists. The field a holds the area looked up for the
' current selection and links these handlers.
Imports System.Drawing
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Public Class frmAreaInfo
   Inherits System.Windows.Forms.Form
   Private chart As Easychart.Finance.Win.ChartWinControl
   Private mobjparentform As frmChart
   ''' <summary>
   ''' Set by RefreshFormulaList, RefreshParameters and the delete handlers to the area for the
   ''' selected code; cmdInsert_Click adds to it when no new area is requested.
   ''' </summary>
   Private a As Easychart.Finance.FormulaArea
   Private dtArea As DataTable

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call
   End Sub

   Dim dtFormula As DataTable
   ''' <summary>
   ''' Rebuilds the area list from chart.Chart.Areas, binding the code (area name) as value and the
   ''' name without "FML." as text, so "FML.MAIN" shows as "MAIN".
   ''' </summary>
   Private Sub RefreshAreaList(ByVal sDefArea As String)
      Dim fa As FormulaArea
      Dim args(1) As Object
      ' The list must be unbound first, because WinForms refuses Items.Clear on a list whose
      ' DataSource is set.
      lstFormulaArea.DataSource = Nothing
      If Not dtArea Is Nothing Then
         dtArea.Rows.Clear()
         dtArea = Nothing
      End If
      dtArea = New DataTable("Area")
      dtArea.Columns.Add(New DataColumn("AreaCode"))
      dtArea.Columns.Add(New DataColumn("AreaDesc"))
      Dim row As DataRow

      lstFormulaArea.Items.Clear()
      lstFormula.Items.Clear()

      For Each fa In chart.Chart.Areas
         args(0) = fa.Name
         args(1) = fa.Name.Replace("FML.", "")
         row = dtArea.Rows.Add(args)
      Next
      lstFormulaArea.DisplayMember = "AreaDesc"
      lstFormulaArea.ValueMember = "AreaCode"
      ' Binding raises SelectedIndexChanged, which rebuilds the formula list for the first area.
      lstFormulaArea.DataSource = dtArea
      If lstFormulaArea.Items.Count > 0 Then
         lstFormulaArea.SelectedIndex = 0
      End If
      If sDefArea <> "" Then
         For i As Integer = 0 To lstFormulaArea.Items.Count - 1
            If lstFormula.Items(i) = sDefArea Then
               lstFormulaArea.SelectedIndex = i
            End If
         Next
      End If
   End Sub

   ''' <summary>
   ''' Rebuilds the formula list for the selected area from its Formulas, skipping any formula with
   ''' an empty DisplayName, and leaves a pointing at that area.
   ''' </summary>
   Private Sub RefreshFormulaList()
      Dim f As FormulaBase
      ' With no areas there is no selected code to look up, so the formula list is left as it is.
      If lstFormulaArea.Items.Count = 0 Then Exit Sub
      Dim args(1) As Object
      lstFormula.DataSource = Nothing
      If Not dtFormula Is Nothing Then
         dtFormula.Rows.Clear()
         dtFormula = Nothing
      End If
      dtFormula = New DataTable("Formula")
      dtFormula.Columns.Add(New DataColumn("FormulaCode"))
      dtFormula.Columns.Add(New DataColumn("FormulaDesc"))
      lstFormula.Items.Clear()
      Dim sAreaCode As String = CType(lstFormulaArea.SelectedValue, String)
      a = chart.Chart(sAreaCode)
      ' If the code names no area, the formula list stays cleared and unbound.
      If Not a Is Nothing Then
         For Each f In a.Formulas
            If f.DisplayName <> "" Then
               args(0) = f.Name
               args(1) = f.DisplayName
               dtFormula.Rows.Add(args)
            End If
         Next
         lstFormula.DisplayMember = "FormulaDesc"
         lstFormula.ValueMember = "FormulaCode"
         lstFormula.DataSource = dtFormula
      End If
   End Sub

   ''' <summary>
   ''' Must run before any other handler, since every method reads chart; the colour button starts
   ''' with the dialog's current colour.
   ''' </summary>
   Public Sub Initialise(ByVal c As Easychart.Finance.Win.ChartWinControl, ByRef parentform As frmChart)
      chart = c
      mobjparentform = parentform

      cmdColor.BackColor = ColorDialog1.Color

      RefreshAreaList("")
   End Sub

   Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
      If lstFormula.SelectedIndex = -1 Then Exit Sub
      ' Refuses when the selected formula's name equals the chart's Symbol.
      If lstFormula.SelectedValue = chart.Symbol Then
         MsgBox("Cannot remove main chart area.", MsgBoxStyle.OkOnly, General.LicensedTo())
         Exit Sub
      End If
      a = chart.Chart(lstFormulaArea.SelectedValue)
      If Not a Is Nothing Then
         ' Removing the only formula removes the whole area through the area-delete handler, which
         ' applies its own one-area and FML.MAIN checks.
         If lstFormula.Items.Count = 1 Then
            cmdAreaDelete_Click(Nothing, Nothing)
            RefreshAreaList("")
         Else
            Try
               ' First throws when no formula has the selected name; the exception is swallowed
               ' and the list is rebuilt anyway.
               a.Formulas.Remove(a.Formulas.Cast(Of FormulaBase)().First(Function(f) f.Name = lstFormula.SelectedValue))
            Catch ex As Exception

            End Try
            RefreshFormulaList()
            chart.NeedRefresh()
         End If
      End If


   End Sub

   Private Sub cmdInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsert.Click
      Dim sFormula As String, sPeriod As String
      If cboIndicators.SelectedIndex = -1 Then
         MsgBox("Please choose the indicator.", MsgBoxStyle.OkOnly, General.LicensedTo())
         Exit Sub
      End If
      ' Only indexes 5 to 7 (MA, EMA, WMA) ask for a period, offered as "5"; an empty answer
      ' cancels.
      If cboIndicators.SelectedIndex >= 5 And cboIndicators.SelectedIndex <= 7 Then
         sPeriod = Easychart.Finance.Win.InputBox.ShowInputBox("Period:", "5")
         If sPeriod = "" Then Exit Sub
         If IsNumeric(sPeriod) = False Then
            MsgBox("Please enter a numeric value.", MsgBoxStyle.OkOnly, General.LicensedTo())
            Exit Sub
         End If
      End If
      If cboIndicators.SelectedIndex = 0 Then
         sFormula = "FML.MAIN"
      ElseIf cboIndicators.SelectedIndex = 1 Then
         sFormula = "VOL"
      ElseIf cboIndicators.SelectedIndex = 2 Then
         sFormula = "Stochastic(5)"
      ElseIf cboIndicators.SelectedIndex = 3 Then
         sFormula = "ptRSI"
      ElseIf cboIndicators.SelectedIndex = 4 Then
         sFormula = "MACD"
      ElseIf cboIndicators.SelectedIndex = 5 Then
         ' For example, index 5 with period " 10 " gives "MA(10)" after trimming.
         sFormula = "MA(" & sPeriod.Trim & ")"
      ElseIf cboIndicators.SelectedIndex = 6 Then
         sFormula = "EMA(" & sPeriod.Trim & ")"
      ElseIf cboIndicators.SelectedIndex = 7 Then
         sFormula = "WMA(" & sPeriod.Trim & ")"
      ElseIf cboIndicators.SelectedIndex = 8 Then
         sFormula = "AreaBB"
      ElseIf cboIndicators.SelectedIndex = 9 Then
         sFormula = "SR"
      ElseIf cboIndicators.SelectedIndex = 10 Then
         sFormula = "WAD"
      End If
      ' A new area gets its own FormulaChart, is bound, added, then bound again through the index
      ' Add returns; the formula is also appended to DefaultFormulas with ";", so "X" becomes
      ' "X;MACD".
      If chkNewArea.Checked = True Then
         Dim nfa As New FormulaArea(New FormulaChart())
         nfa.AddFormula(sFormula)
         nfa.Bind()
         Dim nID As Integer = chart.Chart.Areas.Add(nfa)
         chart.Chart(nID).Bind()
         chart.DefaultFormulas = chart.DefaultFormulas & ";" & sFormula
      Else
         a.AddFormula(sFormula)
         a.Bind()
      End If
      ' Rebind, redraw and refresh are all requested so the added formula is computed and painted
      ' before the list is rebuilt.
      chart.NeedRebind(True)
      chart.NeedRedraw()
      chart.NeedRefresh()
      RefreshFormulaList()
   End Sub

   Private Sub SetIndicatorColor(ByVal sFormula As String)
      a(a.Formulas.Count - 1).FormulaUpColor = cmdColor.BackColor
   End Sub



   Private Sub cmdColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdColor.Click
      If ColorDialog1.ShowDialog() = DialogResult.OK Then
         cmdColor.BackColor = ColorDialog1.Color
      End If

   End Sub

   Private Sub lsFormulaArea_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFormulaArea.SelectedIndexChanged
      RefreshFormulaList()
   End Sub

   ''' <summary>
   ''' Refuses to remove the last remaining area or the area coded "FML.MAIN"; an empty code does
   ''' nothing.
   ''' </summary>
   Private Sub cmdAreaDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAreaDelete.Click
      If lstFormulaArea.Items.Count = 1 Then
         MsgBox("Cannot remove all areas from the chart.", MsgBoxStyle.OkOnly, General.LicensedTo())
         Exit Sub
      End If
      Dim sAreaCode As String = CType(lstFormulaArea.SelectedValue, String)
      If sAreaCode = "FML.MAIN" Then
         MsgBox("Cannot remove main chart area.", MsgBoxStyle.OkOnly, General.LicensedTo())
         Exit Sub
      ElseIf sAreaCode <> "" Then
         a = chart.Chart(sAreaCode)
         If Not a Is Nothing Then
            chart.Chart.Areas.Remove(a)
            chart.NeedRedraw()
            RefreshAreaList("")
         End If
      End If


   End Sub

   ''' <summary>
   ''' Reloads DefaultFormulas and AreaPercent through General.GetKeyValue, then hides the dialog
   ''' with an OK result rather than closing it.
   ''' </summary>
   Private Sub cmdRestoreDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRestoreDefaults.Click
      chart.DefaultFormulas = General.GetKeyValue("DefaultFormulas", "")
      chart.AreaPercent = General.GetKeyValue("AreaPercent", "")
      chart.NeedRedraw()
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.Hide()
   End Sub

   ''' <summary>
   ''' Resets the four label and textbox pairs, then fills them from the first four parameters of
   ''' the formula whose DisplayName matches the selected text; further parameters are ignored.
   ''' </summary>
   Private Sub RefreshParameters()
      lblParam1.Text = "Parameter 1"
      txtParam1.Text = ""
      txtParam1.Enabled = False
      lblParam2.Text = "Parameter 2"
      txtParam2.Text = ""
      txtParam2.Enabled = False
      lblParam3.Text = "Parameter 3"
      txtParam3.Text = ""
      txtParam3.Enabled = False
      lblParam4.Text = "Parameter 4"
      txtParam4.Text = ""
      txtParam4.Enabled = False
      ' With an empty formula list the pairs keep their reset captions.
      If lstFormula.Items.Count = 0 Then Exit Sub
      Dim sAreaCode As String = CType(lstFormulaArea.SelectedValue, String)
      a = chart.Chart(sAreaCode)
      If Not a Is Nothing Then
         For Each f As FormulaBase In a.Formulas
            If f.DisplayName = lstFormula.Text Then
               Dim u As Integer = 1
               For Each p As FormulaParam In f.Params
                  If u = 1 Then
                     lblParam1.Text = p.Description
                     txtParam1.Text = p.Value
                  ElseIf u = 2 Then
                     lblParam2.Text = p.Description
                     txtParam2.Text = p.Value
                  ElseIf u = 3 Then
                     lblParam3.Text = p.Description
                     txtParam3.Text = p.Value
                  ElseIf u = 4 Then
                     lblParam4.Text = p.Description
                     txtParam4.Text = p.Value
                  End If
                  u = u + 1
               Next
            End If
         Next
      End If
   End Sub

   Private Sub lstFormula_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFormula.SelectedIndexChanged
      RefreshParameters()
   End Sub
End Class
