' Shows an intraday chart for one security in an Easychart FormulaChart, with drawing tools,
' indicator menus, a periodicity selector and admin correction commands. A caller runs Initialise
' with a data path, symbol and date range. Initialise binds a DBDataManager, forces 5-minute bars,
' sets the default layout and caption, and enables Timer1. The first tick then restores saved
' drawings and layout through LoadFile, and later ticks call RefreshData, which redraws the chart
' on the UI thread. Drawn objects live in the ObjectManager and are written by Save to the save
' folder as the symbol plus ".xml". ZoomArea and ResetZoomAll share the msFormulas and msAreaSize
' snapshot, so a zoom must come before its reset.
Option Explicit On 
Imports Easychart.Finance.Win
Imports Easychart.Finance.Objects
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports BELRATO.DataLibrary
Imports BELRATO.DateLibrary
Imports BELRATO
Imports System.Threading
Imports Easychart.Finance.Indicator.TechnicalAnalysis
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO

Public Class frmChartIntraday
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lowest minute interval the periodicity combo may move to.
    ''' cboPeriodicity_SelectedIndexChanged sends any smaller choice back to the entry with this
    ''' value.
    ''' </summary>
    Private OriginalChartDataInterval As Int16 = 5

    ''' <summary>
    ''' Filled by chart_MouseUp with the date (dd.MM.yyyy) and time (HH:mm) of the bar under a
    ''' right-click, just before the context menu opens. Both are empty when the bar lookup fails.
    ''' MenuItem12_Click reads them to build delete-tick commands.
    ''' </summary>
    Private msRightClickBarDate As String = ""
    Private msRightClickBarTime As String = ""

    ''' <summary>
    ''' Used as the visible bar count on first load when the full chart is not requested, and
    ''' reapplied on every periodicity change.
    ''' </summary>
    Const ID_STOCKBARS As Integer = 100 ' DISPLAY ONLY 100 BARS FOR INTRADAY

    ''' <summary>
    ''' Worker thread of the refresh in progress. While it is set and alive, RefreshData refuses to
    ''' start another.
    ''' </summary>
    Private t As Thread

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Plugins are loaded before any formula is bound so that plugin formulas can be resolved. The
    ''' periodicity combo is filled here from PeriodicityDisplay, but Initialise clears it and
    ''' refills it from PeriodicityDisplayID.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Easychart.Finance.PluginManager.Load(Easychart.Finance.FormulaHelper.Root & "Plugins\")

        Dim i As Integer
        Dim nIndexToSelect As Integer = -1
        cboPeriodicity.DisplayMember = "Text"
        For i = 0 To UBound(PeriodicityDisplay)
            cboPeriodicity.Items.Add(PeriodicityDisplay(i).Text)
        Next
        If Not (nIndexToSelect = -1) Then
            cboPeriodicity.SelectedIndex = nIndexToSelect
        End If

        ' Gives each form instance its own identifier string.
        myGuid = System.Guid.NewGuid().ToString()
    End Sub

    Public myGuid As String

#End Region
    ''' <summary>
    ''' Set by Initialise to the intraday folder plus "PASave\", always ending in a backslash, so a
    ''' file name is just the symbol plus ".xml" appended.
    ''' </summary>
    Public msSavePath As String
    Public msDateFormat As String = "dd.MM.yyyy"
    Public SecuritySymbol As String
    Public SecurityName As String
    Public SecurityFilename As String
    Public SecurityFilePath As String

    ''' <summary>
    ''' Declared WithEvents so that the AfterSelect, AfterCreateStart and AfterCreateFinished
    ''' handlers run. It is created only once, in the first Initialise call, and reused when
    ''' LoadStockInFolder re-initialises the form for another symbol.
    ''' </summary>
    Private WithEvents Manager As ObjectManager
    ''' <summary>
    ''' The object last reported by Manager_AfterSelect. ChangeColor and mnuCreateParallel act on
    ''' it.
    ''' </summary>
    Private SelectedObject As Objects.BaseObject
    ''' <summary>
    ''' Last-used color, pen width and font. They preload the ChangeColor dialog, and both a new
    ''' selection and an OK in that dialog overwrite them.
    ''' </summary>
    Private SelectedColor As System.Drawing.Color = System.Drawing.Color.Black
    Private SelectedFont As System.Drawing.Font = Me.Font

    Private Weight As Integer = 1
    Private dmMeta As DataManagerBase
    Private SelectedImageFile As String
    ''' <summary>
    ''' While True, the next Timer1 tick performs the initial load instead of a refresh.
    ''' LoadStockInFolder sets it again so the newly chosen symbol gets its own saved layout.
    ''' </summary>
    Private bTimer1Load As Boolean = True
    ''' <summary>
    ''' Snapshot of the layout taken by ZoomArea and restored by ResetZoomAll.
    ''' </summary>
    Private msFormulas As String
    Private msAreaSize As String

    ''' <summary>
    ''' While True, Save writes nothing, so the reduced zoom layout never reaches the save file. The
    ''' right-click menu also swaps Zoom for Reset Zoom.
    ''' </summary>
    Public mbAreaZoomed As Boolean = False

    ''' <summary>
    ''' Each Draw_ method switches the chart into design mode and sets Manager.ObjectType, so the
    ''' next mouse drag on the chart creates that kind of object. The init-method string passed to
    ''' ObjectInit (for example "Fill", "Horizontal" or "Vertical") picks the variant. Pressing
    ''' Escape in frmChart_KeyUp leaves design mode.
    ''' </summary>
    Public Sub Draw_PriceLine()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit(New PriceLineObject().GetType)
    End Sub

    Public Sub Draw_TrendLine()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit(New LineObject().GetType)
    End Sub
    ''' <summary>
    ''' In-place text editing lets the label text be typed directly on the chart after placing it.
    ''' </summary>
    Public Sub Draw_Label()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit("Label", New LabelObject().GetType, "InitLabel")
        Manager.InPlaceTextEdit = True
    End Sub
    Public Sub Draw_Circle()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit("Fill Ellpise", New CircleObject().GetType, "Fill")
    End Sub
    Public Sub Draw_Triangle()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit("Fill Triangle", New TriangleObject().GetType, "Fill")
    End Sub
    ''' <summary>
    ''' The "InitStdErrorChannel" variant draws a standard-error channel. Manager_AfterCreateStart
    ''' then sets its Percentage to 0.7.
    ''' </summary>
    Public Sub Draw_ErrChannel()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit("Err Channel", New LinearRegressionObject().GetType, "InitStdErrorChannel", "Linear" & "Reg")
    End Sub
    Public Sub Draw_Rect()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit("Fill Rect", New RectangleObject().GetType, "Fill")
    End Sub
    ''' <summary>
    ''' Manager_AfterCreateStart checks the "InitPercent" init name and replaces the object's split
    ''' levels.
    ''' </summary>
    Public Sub Draw_Fibonacci()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit(New FibonacciLineObject().GetType, "InitPercent")
    End Sub
    Public Sub Draw_HLine()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit(New SingleLineObject().GetType, "Horizontal")
    End Sub
    Public Sub Draw_VLine()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit(New SingleLineObject().GetType, "Vertical")
    End Sub

    ''' <summary>
    ''' Persists every drawn object and the chart layout to the symbol's XML file. It is skipped
    ''' while the area is zoomed. Errors are reported through GenericErrorMessage and not thrown, so
    ''' callers keep running after a failed write.
    ''' </summary>
    Public Sub Save()
        If mbAreaZoomed Then Exit Sub
        Try
            Manager.WriteXml(msSavePath & SecuritySymbol & ".xml")
        Catch ex As Exception
            GenericErrorMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The header shows the security name, the current local date and time, and the licensee
    ''' string.
    ''' </summary>
    Public Sub PrintPreview()
        Try
            chart.SetPrintHeaderFont("Arial", 10, True, False, True)
            chart.SetPrintHeader("Chart for : " & SecurityName & " as of " & _
            Format(System.DateTime.Now, "dd.MM.yyyy HH:mm") & " - Created using " & LicensedTo)
            chart.PrintPreview()
        Catch ex As Exception
            GenericErrorMessage(ex, "")
        End Try
    End Sub
    Public Sub SetChartTypeBar()
        chart.StockRenderType = StockRenderType.Bar
    End Sub
    Public Sub SetChartTypeLine()
        chart.StockRenderType = StockRenderType.Line
    End Sub
    Public Sub SetChartTypeCandle()
        chart.StockRenderType = StockRenderType.Candle
    End Sub
    Public Sub ShowStats(ByVal bShow As Boolean)
    End Sub
    ''' <summary>
    ''' Opens the style dialog with the last-used color, width and font. On OK it applies color and
    ''' width to the selected object's pen, and applies the font only when the object's exact type
    ''' is LabelObject; a subclass would not match the GetType comparison. The chosen values then
    ''' become the new defaults. Nothing happens when no object is selected.
    ''' </summary>
    Public Sub ChangeColor()
        Dim frm As frmColorAndStyle
        Dim bLabel As Boolean = False
        If SelectedObject Is Nothing Then Exit Sub
        If (SelectedObject.GetType Is New LabelObject().GetType) Then
            bLabel = True
        End If

        If SelectedObject Is Nothing = False Then
            frm = New frmColorAndStyle
            frm.SelectedColor = SelectedColor
            frm.Weight = Weight
            frm.SelectedFont = SelectedFont
            frm.Initialise(bLabel)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                SelectedObject.LinePen.Color = frm.SelectedColor
                SelectedObject.LinePen.Width = frm.Weight
                If bLabel Then
                    CType(SelectedObject, LabelObject).LabelFont.TextFont = frm.SelectedFont
                End If
                chart.NeedRedraw()
                SelectedColor = frm.SelectedColor
                Weight = frm.Weight
                SelectedFont = frm.SelectedFont
            End If
            frm.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Clears the end time to Date.MinValue, as Initialise also does, and raises the bar count to
    ''' Integer.MaxValue, so the chart fits every loaded bar.
    ''' </summary>
    Public Sub ZoomAll()
        chart.EndTime = Date.MinValue
        chart.StockBars = Integer.MaxValue
    End Sub

    ''' <summary>
    ''' Only toolbar buttons whose tooltip matches this list, compared in upper case, stay visible.
    ''' A tooltip spelled any other way is hidden.
    ''' </summary>
    Private Sub toolpanel_AfterButtonCreated(ByVal sender As Object, ByVal tbb As ToolBarButton) Handles toolpanel.AfterButtonCreated
        Select Case UCase(tbb.ToolTipText)
            Case "SELECT", "SEGMENT", "ARROW LINE", "VERTICAL LINE", "HORIZONAL LINE", _
              "STD ERROR CHANNEL", "FIBONACCI LINE", "RECTANGLE", "TRIANGLE", "LABEL", _
              "CIRCLE", "FIXED IMAGE", "CYCLECOUNTEROBJECT"
                tbb.Visible = True
            Case Else
                tbb.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Dir returns an empty string when the XML file is absent. In that case the chart falls back
    ''' to MAIN;VOL at a 9:1 height split with candles. Otherwise ReadXml restores the objects
    ''' together with the saved formulas, area split and render type. The saved skin wins only when
    ''' it is non-empty; else the "Skin" setting is used. Both branches zoom from the right and call
    ''' Reset(5).
    ''' </summary>
    Private Sub LoadFile()
        If Dir(msSavePath & SecuritySymbol & ".xml") <> "" Then
            Manager.ReadXml(msSavePath & SecuritySymbol & ".xml", True)
            chart.DefaultFormulas = Manager.Indicators
            chart.AreaPercent = Manager.AreaPercent
            chart.StockRenderType = Manager.StockRenderType
            If Not (Manager.Skin Is Nothing) Then
                If (Manager.Skin <> "") Then
                    chart.Skin = Manager.Skin
                Else
                    chart.Skin = GetKeyValue("Skin", "")
                End If
            Else
                chart.Skin = GetKeyValue("Skin", "")
            End If
            chart.ZoomPosition = ZoomCenterPosition.Right
            chart.Reset(5)
        Else
            chart.DefaultFormulas = "MAIN;VOL"
            chart.AreaPercent = "9;1"
            chart.StockRenderType = StockRenderType.Candle
            chart.Skin = GetKeyValue("Skin", "")
            chart.ZoomPosition = ZoomCenterPosition.Right
            chart.Reset(5)
        End If
    End Sub
    Public Sub SetSkin(ByVal sSkin As String)
        chart.Skin = sSkin
    End Sub

    ''' <summary>
    ''' Adds the advisor to the MAIN area without a period prompt when it is in AddIndicator's fixed
    ''' list. A False result means that advisor was already present, and mnuTM510_Click uses that to
    ''' toggle it off.
    ''' </summary>
    Public Function AddAdvisor(ByVal sAdvisor As String) As Boolean
        Return AddIndicator(sAdvisor)
    End Function

    ''' <summary>
    ''' Adopts the newly selected object's pen color, width and (for labels) font as the defaults
    ''' for the next ChangeColor. A Nothing selection just clears SelectedObject.
    ''' </summary>
    Private Sub Manager_AfterSelect(ByVal sender As Object, ByVal [Object] As Easychart.Finance.Objects.BaseObject) Handles Manager.AfterSelect
        SelectedObject = [Object]
        If Not SelectedObject Is Nothing Then
            Try
                SelectedColor = SelectedObject.LinePen.Color
                Weight = SelectedObject.LinePen.Width
                If (SelectedObject.GetType Is New LabelObject().GetType) Then
                    SelectedFont = (CType(SelectedObject, LabelObject)).LabelFont.TextFont
                End If
            Catch ex As Exception
                GenericErrorMessage(ex, "")
            End Try

        End If
    End Sub

    Public Sub ShowFundInfo()
        Dim f As New frmFundamentalInfo
        f.Initialise(SecuritySymbol)
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' The first tick loads the save file and disables the timer. It then shows either all bars
    ''' (setting ShowFullChart = "1") or the last ID_STOCKBARS bars. The timer runs again only when
    ''' Button1 turns on auto-refresh, and from then on each tick calls RefreshData.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Cursor.Current = Cursors.WaitCursor

        If bTimer1Load Then
            LoadFile()
            Timer1.Enabled = False
            bTimer1Load = False

            If GetKeyValue("ShowFullChart", "") = "1" Then
                ZoomAll()
            Else
                If mbIntraday Then
                    chart.StockBars = ID_STOCKBARS
                End If
            End If
        Else
            RefreshData()
        End If
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns the text after the first dot, so "FML.VOL" gives "VOL". Input without a dot is
    ''' returned unchanged.
    ''' </summary>
    Private Function ProperName(ByVal sStr As String) As String
        Dim i As Integer
        i = sStr.IndexOf(".")
        If i <> -1 Then
            Return sStr.Substring(i + 1)
        Else
            Return sStr
        End If

    End Function
    Private Sub mnuAddEditIndicators_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddEditIndicators.Click
        Dim f As New frmAreaInfo
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Every mouse move first hides the area-close button. It reappears only while hovering over a
    ''' non-MAIN area when no drag is in progress, so the price area can never be closed this way.
    ''' The Y-axis side is read from the first area only.
    ''' </summary>
    Private Sub chart_AfterMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal HitInfo As Easychart.Finance.FormulaHitInfo) Handles chart.AfterMouseMove
        btnClose.Visible = False
        If HitInfo.HitType = Easychart.Finance.FormulaHitType.htArea And Not chart.IsDragging Then

            If HitInfo.Area.Name.Contains("MAIN") Then
                Exit Sub
            End If

            btnClose.Visible = True
            Dim r As Rectangle = HitInfo.Area.Rect
            ' The button sits at the area's right edge, moved left by the Y-axis width. For
            ' example, an area at 0 with width 600, a 16-pixel button and a 50-pixel axis gives
            ' 534. When the axis is not on the right, the button sits at the area's right edge.
            Dim nLeft As Integer = r.Left + r.Width - btnClose.Width
            Dim nl As Easychart.Finance.FormulaChart = sender.Chart
            If nl.Areas(0).AxisY.AxisPos = AxisPos.Right Then
                nLeft = nLeft - nl.CurrentYAxisWidth
            End If
            btnClose.Left = chart.Left + nLeft
            btnClose.Top = chart.Top + r.Top + 1

        End If
    End Sub

    ''' <summary>
    ''' On right-click, the menu state is set from the zoom flag and the Delete submenu is rebuilt
    ''' from the current formulas. Create Parallel is shown when a LineObject is selected. The
    ''' clicked bar's date and time are stored, and the menu opens at the click point.
    ''' </summary>
    Private Sub chart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chart.MouseUp

        If e.Button = MouseButtons.Right Then

            If mbAreaZoomed Then
                mnuAddEditIndicators.Enabled = False
                mnuAdd.Enabled = False
                mnuZoom.Visible = False
                mnuResetZoom.Visible = True
            Else
                mnuAddEditIndicators.Enabled = True
                mnuAdd.Enabled = True
                mnuZoom.Visible = True
                mnuResetZoom.Visible = False
            End If

            AddSubFormulasToMenu(ContextMenu1)

            ' CHECK THE FORMULA
            If Not (Manager.SelectedObject Is Nothing) Then
                If (TypeOf Manager.SelectedObject Is Easychart.Finance.Objects.LineObject) Then
                    mnuCreateParallel.Visible = True
                End If
            End If

            Try
                ' BEFORE SHOWING THE CONTEXT MENU
                ' CAPTURE THE DATE AND TIME OF THE BAR
                ' ON WHICH THE RIGHT CLICK WAS DONE
                Dim idp As Easychart.Finance.DataProvider.IDataProvider = Me.dmMeta(SecuritySymbol)
                idp.DataCycle.CycleBase = DataCycleBase.MINUTE
                idp.DataCycle.Repeat = 5

                Dim MyHitInfo As Easychart.Finance.FormulaHitInfo = chart.Chart.GetHitInfo(CSng(e.X), CSng(e.Y))

                ' DATE values are OLE Automation dates, hence FromOADate.
                msRightClickBarDate = Format(System.DateTime.FromOADate(idp("DATE")(MyHitInfo.CursorPos)), "dd.MM.yyyy")
                msRightClickBarTime = Format(System.DateTime.FromOADate(idp("DATE")(MyHitInfo.CursorPos)), "HH:mm")

            Catch ex As Exception
                msRightClickBarDate = ""
                msRightClickBarTime = ""
            End Try


            mnuAddCandle.Visible = False
            ContextMenu1.Show(chart, New Point(e.X, e.Y))
        End If
    End Sub
    ''' <summary>
    ''' The menu item's Tag holds the area name and MyName holds the counter string from
    ''' AddSubFormulasToMenu. That counter becomes the 0-based formula index. Example: in a MAIN
    ''' area whose formulas are the price formula and then MA(5), only MA(5) gets an item, numbered
    ''' 1, and index 1 is MA(5).
    ''' </summary>
    Private Sub DeleteMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mni As BELRATO.MyMenuItem
        mni = CType(sender, BELRATO.MyMenuItem)
        DeleteFormula(CStr(CType(mni, System.Windows.Forms.Menu).Tag), System.Convert.ToInt16(mni.MyName), "")
    End Sub

    ''' <summary>
    ''' Acts on the first area whose name contains sArea, or on the first area of all when sArea is
    ''' empty. An index of -1 is resolved by matching Name or CreateName without regard to case. If
    ''' no formula matches, nothing is removed, but the chart still refreshes and saves. Exit For
    ''' stops after that first area.
    ''' </summary>
    Public Sub DeleteFormula(ByVal sArea As String, ByVal nIndex As Integer, ByVal sFormula As String)
        Dim area As Easychart.Finance.FormulaArea
        For Each area In chart.Chart.Areas
            If area.Name.IndexOf(sArea) <> -1 Or sArea = "" Then
                Try
                    ' BECAUSE OF THE DISPLAY FORMULAS, WE HAVE TO
                    ' GET THE CORRECT NAME TO DELETE, E.G.
                    ' "DISPLAY(C..):Close" IS WHAT WE ARE GETTING AS THE
                    ' NAME.
                    If nIndex = -1 Then
                        Dim ii As Integer
                        For ii = 0 To area.Formulas.Count - 1
                            If area.Formulas(ii).Name.ToUpper = sFormula.ToUpper Then
                                nIndex = ii
                                Exit For
                            End If
                            If area.Formulas(ii).CreateName.ToUpper = sFormula.ToUpper Then
                                nIndex = ii
                                Exit For
                            End If
                        Next
                    End If

                    If Not nIndex = -1 Then
                        area.Formulas.Remove(area.Formulas(nIndex))
                    End If


                    chart.NeedRefresh()
                    Save()
                Catch ex As Exception
                    GenericErrorMessage(ex, "")
                End Try
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the "Delete" submenu on every right-click. Old Delete items are removed walking
    ''' backwards, so removing one does not shift the indexes still to be visited. The new submenu
    ''' is attached only if it has at least one item.
    ''' </summary>
    Private Sub AddSubFormulasToMenu(ByVal mnu As ContextMenu)
        Dim ca As FormulaArea
        Dim cf As FormulaBase

        Dim mni, miParent As BELRATO.MyMenuItem
        Dim nCnt As Integer = 1
        Dim i As Integer
        Dim mnit As MenuItem

        For i = mnu.MenuItems.Count - 1 To 0 Step -1
            mnit = mnu.MenuItems.Item(i)
            If mnit.Text = "Delete" Then
                mnu.MenuItems.Remove(mnit)
            End If
        Next

        miParent = New BELRATO.MyMenuItem
        miParent.Text = "Delete"


        ' Only areas named with MAIN or VOL are listed, and the counter restarts at 1 for each
        ' area. Formulas whose display name is the symbol, empty or "VOL" are skipped, so the
        ' price and volume series cannot be deleted from here.
        For Each ca In chart.Chart.Areas
            If ca.Name.IndexOf("MAIN") <> -1 Or ca.Name.IndexOf("VOL") <> -1 Then

                If ca.Name.IndexOf("MAIN") <> -1 Then
                    nCnt = 1
                ElseIf ca.Name.IndexOf("VOL") <> -1 Then
                    nCnt = 1
                End If
                For Each cf In ca.Formulas
                    If Not (cf.DisplayName = SecuritySymbol) And Not (cf.DisplayName = "") And Not (cf.DisplayName = "VOL") Then
                        mni = New BELRATO.MyMenuItem
                        If Not (cf.DisplayName.IndexOf("AreaBB") = -1) Then
                            mni.Text = "Bollinger Bands"
                        ElseIf cf.DisplayName.StartsWith("DISPLAY") Then
                            ' FOR OTHER DISPLAY FORMULAS
                            Dim p As Integer = cf.LongName.IndexOf(":")
                            If Not (p = -1) Then
                                mni.Text = cf.LongName.Substring(0, p)
                            Else
                                mni.Text = cf.LongName
                            End If

                        Else
                            mni.Text = cf.DisplayName
                        End If

                        mni.MyName = nCnt.ToString
                        mni.Visible = True
                        mni.Tag = ca.Name
                        AddHandler mni.Click, AddressOf DeleteMenuHandler
                        CType(miParent, System.Windows.Forms.Menu).MenuItems.Add(mni)
                        nCnt += 1
                    End If
                Next
            End If
        Next

        If CType(miParent, System.Windows.Forms.Menu).MenuItems.Count <> 0 Then
            mnu.MenuItems.Add(miParent)
        End If
    End Sub

    Public Sub Draw_CandleCount()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit(New CycleCounterObject().GetType)
    End Sub

    ''' <summary>
    ''' Design mode starts only when the dialog returns a file. Manager_AfterCreateStart later
    ''' copies SelectedImageFile into the new ImageObject.
    ''' </summary>
    Public Sub InsertImage()
        SelectedImageFile = ""
        Try
            Dim f As New frmImageSelect
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                SelectedImageFile = f.SelectedFile
            End If
            f.Dispose()
            If SelectedImageFile <> "" Then
                chart.Designing = True
                Manager.ObjectType = New ObjectInit(New ImageObject().GetType, "FixedImage")
            End If
        Catch ex As Exception
            GenericErrorMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Every completed drawing is saved at once.
    ''' </summary>
    Private Sub Manager_AfterCreateFinished(ByVal sender As Object, ByVal [Object] As Easychart.Finance.Objects.BaseObject) Handles Manager.AfterCreateFinished
        Save()
    End Sub

    ''' <summary>
    ''' Hides the X axis on every area except the one named exactly "FML.VOL". The first area
    ''' holding a formula named VOL… or OI… then gets plain thousands-separated Y labels with no
    ''' auto multiplier, so 1234567 shows as "1,234,567". Exit Sub means only that first area gets
    ''' this format.
    ''' </summary>
    Private Sub chart_AfterApplySkin(ByVal sender As Object, ByVal e As System.EventArgs) Handles chart.AfterApplySkin
        Dim fa As FormulaArea
        Dim fd As FormulaData

        For Each fa In chart.Chart.Areas
            If fa.Name <> "FML.VOL" Then
                fa.AxisX.Visible = False
            End If
        Next

        For Each fa In chart.Chart.Areas
            For Each fd In fa.FormulaDataArray
                If fd.ParentFormula.Name.StartsWith("VOL") Then
                    fa.AxisY.MultiplyFactor = 1
                    fa.AxisY.AutoMultiply = False
                    fa.AxisY.Format = "0,0"
                    Exit Sub
                End If
                If fd.ParentFormula.Name.StartsWith("OI") Then
                    fa.AxisY.MultiplyFactor = 1
                    fa.AxisY.AutoMultiply = False
                    fa.AxisY.Format = "0,0"
                    Exit Sub
                End If
            Next
        Next
    End Sub

    Public Sub ResetOrignalTemplate()
        cmdRestoreOriginal_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Order matters: Escape in design mode only leaves design mode and is tested before Escape
    ''' while zoomed, so one press does one of the two. Ctrl+Z toggles area zoom, Ctrl+T starts a
    ''' trend line, Ctrl+R opens the recommendation dialog (admin only), and Ctrl+Left/Right step to
    ''' the previous/next symbol.
    ''' </summary>
    Private Sub frmChart_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape And chart.Designing Then
            chart.Designing = False
            e.Handled = True
        ElseIf e.Control And e.KeyCode = Keys.Z Then
            If mbAreaZoomed Then
                ResetZoomAll()
            Else
                ZoomArea()
            End If
            e.Handled = True
        ElseIf e.Control And e.KeyCode = Keys.T Then
            Draw_TrendLine()
        ElseIf e.Control And e.KeyCode = Keys.R Then
            mnuReco_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Escape And mbAreaZoomed Then
            ResetZoomAll()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Left And e.Control Then
            cmdPrev_Click(Nothing, Nothing)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Right And e.Control Then
            cmdNext_Click(Nothing, Nothing)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Restores the layout captured by ZoomArea and re-enables the main form options that zoom mode
    ''' turned off.
    ''' </summary>
    Private Sub ResetZoomAll()
        chart.DefaultFormulas = msFormulas
        chart.AreaPercent = msAreaSize
        mbAreaZoomed = False
        gfrmMain.EnableOptionsAfterZoomMode()
    End Sub

    ''' <summary>
    ''' Re-enables the main form options only when zoomed. The zoom flag itself is left unchanged.
    ''' </summary>
    Private Sub EnableCtrsDisabledForZoom()
        If Not mbAreaZoomed Then Exit Sub
        gfrmMain.EnableOptionsAfterZoomMode()
    End Sub

    ''' <summary>
    ''' Snapshots the layout, then replaces it with the MAIN area's formulas joined by '#' plus a
    ''' VOL area at a 9:1 split, dropping every other area. If no area name contains MAIN, the
    ''' layout is left as it is and the zoom flag stays False.
    ''' </summary>
    Private Sub ZoomArea()
        Dim fa As FormulaArea
        Try
            msAreaSize = chart.AreaPercent
            msFormulas = chart.DefaultFormulas
            For Each fa In chart.Chart.Areas
                If fa.Name.IndexOf("MAIN") <> -1 Then
                    chart.DefaultFormulas = fa.FormulaToString("#"c) & ";VOL"
                    chart.AreaPercent = "9;1"
                    mbAreaZoomed = True
                    gfrmMain.DisableOptionsForZoomMode()
                    Exit For
                End If
            Next
        Catch ex As Exception
            GenericErrorMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets FavYN = 1 on every RTData row for the current symbol.
    ''' </summary>
    Private Sub mnuAddToFavourites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddToFavourites.Click
        Dim SQL As String = "UPDATE RTData SET FavYN = 1 WHERE Stock = " & EncloseStrInQuotes(SecuritySymbol)
        OleDBLibrary.FireSQL(SQL, , gsIDConStr)
        MsgBox(SecuritySymbol & " added to favourites", MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' RefreshData starts this on a worker thread, but the first check re-posts it to the UI thread
    ''' with BeginInvoke and returns. All chart work therefore runs on the UI thread, and the worker
    ''' ends almost at once. The chart and data manager are locked for the rebind, and the Finally
    ''' releases them in reverse order.
    ''' </summary>
    Private Sub ThreadHandler()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf ThreadHandler))
            Exit Sub
        End If
        Monitor.Enter(chart)
        Monitor.Enter(dmMeta)
        Try

        chart.Designing = False
        chart.NeedRebind(True)
        chart.NeedRefresh()

        Dim dNewClose As Double
        Dim idp As Easychart.Finance.DataProvider.IDataProvider = dmMeta(SecuritySymbol)
        If Not idp Is Nothing Then
            SetIDPCycleBase(idp)
            Try
                ' The caption shows the last close and its change from the bar before. Example:
                ' closes 100.25 then 101.50 give "Close: 101.50 [1.25]". Symbols ending in -CE or
                ' -PE omit the security name. A read error, or a missing provider, falls back to a
                ' caption of the symbol alone.
                dNewClose = idp("CLOSE")(idp.Count - 1)
                mdClose = dNewClose
                If idp.Count - 2 > 0 Then
                    If SecuritySymbol.EndsWith("-CE") Or SecuritySymbol.EndsWith("-PE") Then
                        Text = SecuritySymbol & " - Close: " & Format(dNewClose, "0.00") & " [" & Format(dNewClose - idp("CLOSE")(idp.Count - 2), "0.00") & "] - Date: " & Format(System.DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                    Else
                        Text = SecuritySymbol & " - " & SecurityName & " - Close: " & Format(dNewClose, "0.00") & " [" & Format(dNewClose - idp("CLOSE")(idp.Count - 2), "0.00") & "] - Date: " & Format(System.DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                    End If
                Else
                    If SecuritySymbol.EndsWith("-CE") Or SecuritySymbol.EndsWith("-PE") Then
                        Text = SecuritySymbol & " - Close: " & Format(dNewClose, "0.00") & " - Date: " & Format(System.DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                    Else
                        Text = SecuritySymbol & " - " & SecurityName & " - Close: " & Format(dNewClose, "0.00") & " - Date: " & Format(System.DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                    End If
                End If
            Catch ex As Exception
                If SecuritySymbol.EndsWith("-CE") Or SecuritySymbol.EndsWith("-PE") Then
                    Text = SecuritySymbol
                Else
                    Text = SecuritySymbol & " - " & SecurityName
                End If
            End Try
        Else
            If SecuritySymbol.EndsWith("-CE") Or SecuritySymbol.EndsWith("-PE") Then
                Text = SecuritySymbol
            Else
                Text = SecuritySymbol & " - " & SecurityName
            End If
        End If
        idp = Nothing

        Try
            ' Errors while showing the chart are ignored so the locks are still released.
            chart.Show()
        Catch ex As Exception
        End Try
        ' Sends the current bar count back through the StockBars setter after the rebind, keeping
        ' the visible bar count unchanged.
        chart.StockBars = chart.StockBars
        Finally
        Monitor.Exit(dmMeta)
        Monitor.Exit(chart)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the date format to include hours and minutes so the caption shows bar time. The
    ''' provider argument is not changed.
    ''' </summary>
    Private Sub SetIDPCycleBase(ByRef idp As Easychart.Finance.DataProvider.IDataProvider)
        msDateFormat = "dd.MM.yyyy HH:mm"
    End Sub

    Private Sub SetIDPCycleBaseFromDisplay(ByRef idp As Easychart.Finance.DataProvider.IDataProvider)
    End Sub

    ''' <summary>
    ''' Refuses to start while the last worker is still alive. Join waits up to 5 seconds, though
    ''' the worker only posts ThreadHandler back to the UI thread, so the redraw actually runs after
    ''' this method returns.
    ''' </summary>
    Public Sub RefreshData()
        If Not t Is Nothing Then
            If t.IsAlive Then Exit Sub
        End If
        t = New Thread(AddressOf ThreadHandler)
        t.Priority = ThreadPriority.Normal
        t.Start()
        t.Join(5000)
        t = Nothing
    End Sub

    Private Sub mnuAddAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddAlert.Click
        Dim frm As New frmAlertData
        frm.Initialise(SecuritySymbol, SecurityName, SecurityFilePath)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

#Region "Refresh Support"
    ''' <summary>
    ''' Button1.Tag "0" means auto-refresh is off and "1" means on. The image index mirrors it.
    ''' Turning it off only stops the timer.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim nVal As String

        If Button1.Tag = "0" Then
            nVal = InputBox.ShowInputBox("Interval (mts): ", 5.5)
            If nVal <> "" AndAlso CInt(Val(nVal) * 60 * 1000) > 0 Then
                Button1.Tag = "1"
                Button1.ImageIndex = 1
                ' The interval is entered in minutes and converted to milliseconds, so 5.5 becomes
                ' 330000 ms. Non-numeric or zero input leaves auto-refresh off.
                Timer1.Interval = CInt(Val(nVal) * 60 * 1000)
                Timer1.Enabled = True
            End If
        Else
            Timer1.Enabled = False
            Button1.Tag = "0"
            Button1.ImageIndex = 0
        End If
    End Sub
#End Region

    'Sets the chart scale.
    Public Sub SetScale(ByVal s As ScaleType)
        chart.ScaleType = s
    End Sub

    Public Sub CopyToClipboard()
        Clipboard.SetDataObject(chart.GetBitmap(False, True))
    End Sub


    Private Sub mnuZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoom.Click
        ZoomArea()
    End Sub


    Private Sub mnuResetZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetZoom.Click
        ResetZoomAll()
    End Sub

    ''' <summary>
    ''' The four listed currency pairs get four decimal places, so 83.1234 is not shown as 83.12.
    ''' Every other symbol gets two.
    ''' </summary>
    Private Sub chart_BeforeApplySkin(ByVal sender As Object, ByVal fs As Easychart.Finance.FormulaSkin) Handles chart.BeforeApplySkin
        ' SET FORMAT AS 2 PERCENTAGE OTHERWISE FOR $ IT CUTS-OFF 1.16 VALUES
        ' VIEW TO THE LINE CHART
        If (SecuritySymbol = "EURINR") Or (SecuritySymbol = "GBPINR") Or (SecuritySymbol = "JPYINR") Or (SecuritySymbol = "USDINR") Then
            fs.AxisY.Format = "f4"
        Else
            fs.AxisY.Format = "f2"
        End If
    End Sub

    ''' <summary>
    ''' Turns an indicator name into a formula string and adds it to an existing area or a new one.
    ''' It returns False only for non-numeric period input or a duplicate overlay advisor.
    ''' Cancelling a prompt jumps to Skip and still returns True, as does a caught error.
    ''' </summary>
    Private Function AddIndicator(ByVal sType As String, Optional ByVal bAddNewArea As Boolean = False, Optional ByVal nDefaultPeriod As Integer = 5, Optional ByVal sChartArea As String = "MAIN") As Boolean
        Dim a As Easychart.Finance.FormulaArea
        Dim sValue As String
        Dim sFormulaName As String
        Dim bMatched As Boolean = True

        Try
            ' ONLY INPUT PERIOD IF NOT A DISPLAY FORMULA WHICH BEGINS WITH "#"
            If Not (sType.StartsWith("#")) Then

                ' Names outside this fixed list get a single period prompt, so "EMA" with 20
                ' becomes "EMA(20)". Names in the list skip that prompt, so nDefaultPeriod has no
                ' effect for them.
                If Not (sType.ToUpper = General.gsOverlayFormulaName.ToUpper) And Not (sType.ToUpper = "PTTRADER") And Not (sType.ToUpper = "MACD") And Not (sType.ToUpper = "RSI") And Not (sType.ToUpper = "TEJIMANDIIDNEW") And Not (sType.ToUpper = "MACDHIST") And Not (sType.ToUpper = "SR") And Not (sType.ToUpper = "AREABB") And Not (sType.ToUpper = "SAR") And Not (sType.ToUpper = "ASI") And Not (sType.ToUpper = "WAD") And Not (sType.ToUpper = "OI") And Not (sType.ToUpper = "OICHANGE") And Not (sType.ToUpper = "OIOSC") And Not (sType.ToUpper = "AREABB") Then
                    sValue = InputBox.ShowInputBox("Period:", nDefaultPeriod.ToString)
                    If sValue = "" Then GoTo Skip
                    If Not IsNumeric(sValue) Then
                        MsgBox("Please enter a numeric value.", , LicensedTo)
                        Return False
                    End If

                    sFormulaName = sType & "(" & sValue.Trim & ")"
                Else
                    If sType.ToUpper = "MACD" Then
                        Dim sLPeriod As String
                        Dim sSPeriod As String
                        Dim sSignal As String
                        sLPeriod = InputBox.ShowInputBox("Long Period MA", "26")
                        If sLPeriod = "" Then GoTo Skip
                        sSPeriod = InputBox.ShowInputBox("Long Period MA", "12")
                        If sSPeriod = "" Then GoTo Skip
                        sSignal = InputBox.ShowInputBox("Signal", "9")
                        If sSignal = "" Then GoTo Skip

                        ' MACD and MACDHIST take three parameters, giving for example
                        ' "MACD(26,12,9)". An empty answer to any prompt cancels the whole add.
                        sType = sType & "(" & sLPeriod & "," & sSPeriod & "," & sSignal & ")"
                        sFormulaName = sType
                    ElseIf sType.ToUpper = "MACDHIST" Then
                        Dim sLPeriod As String
                        Dim sSPeriod As String
                        Dim sSignal As String
                        sLPeriod = InputBox.ShowInputBox("Long Period MA", "26")
                        If sLPeriod = "" Then GoTo Skip
                        sSPeriod = InputBox.ShowInputBox("Long Period MA", "12")
                        If sSPeriod = "" Then GoTo Skip
                        sSignal = InputBox.ShowInputBox("Signal", "9")
                        If sSignal = "" Then GoTo Skip

                        sType = sType & "(" & sLPeriod & "," & sSPeriod & "," & sSignal & ")"
                        sFormulaName = sType
                    ElseIf sType.ToUpper = "AREABB" Then
                        Dim sMAPeriod As String
                        Dim sStdDev As String
                        sMAPeriod = InputBox.ShowInputBox("Simple MA days", "10")
                        If sMAPeriod = "" Then GoTo Skip
                        sStdDev = (InputBox.ShowInputBox("Std. Deviation", "2"))
                        If sStdDev = "" Then GoTo Skip

                        ' Bollinger Bands take a moving-average length and a deviation, giving for
                        ' example "AreaBB(10,2)".
                        sType = sType & "(" & sMAPeriod & "," & sStdDev & ")"
                        sFormulaName = sType
                    ElseIf sType.ToUpper = "RSI" Then
                        Dim nP As String
                        nP = InputBox.ShowInputBox("Period", "9")
                        If nP = "" Then GoTo Skip
                        ' The second argument tells the two RSI lines apart. Choosing Yes joins
                        ' two formulas with '#' so they share one area, for example
                        ' "RSI(9,1)#RSI(14,2)".
                        sType = sType & "(" & nP & ",1)"
                        sFormulaName = sType
                        If MsgBox("Do you wish to overlap RSI for another period?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            nP = InputBox.ShowInputBox("Period", "14")
                            If nP <> "" Then
                                sType = "RSI"
                                sType = sType & "(" & nP & ",2)"

                                sFormulaName = sFormulaName & "#" & sType

                            End If
                        End If
                    Else
                        sFormulaName = sType
                    End If
                End If
            Else
                ' IS A DISPLAY FORMULA
                sFormulaName = sType.Substring(1) 'Remove the starting "#".
                ' Display formulas always go into a new area, whatever the caller passed.
                bAddNewArea = True
            End If

            If bAddNewArea = True Then
                ' The new area is built and bound on a throwaway FormulaChart, added to the real
                ' chart and bound again there. Its formula is prepended to DefaultFormulas so the
                ' layout string (and so Save) includes it.
                Dim NewArea As New FormulaArea(New FormulaChart)
                NewArea.AddFormula(sFormulaName)
                NewArea.Bind()

                Dim ni As Integer = chart.Chart.Areas.Add(NewArea)
                chart.Chart.Item(ni).Bind()
                chart.DefaultFormulas = sFormulaName & ";" & chart.DefaultFormulas
            Else

                For Each a In chart.Chart.Areas
                    If a.Name.IndexOf(sChartArea) <> -1 Then
                        'If SERS THE SAME ADVISOR AGAIN
                        If sType.ToUpper = General.gsOverlayFormulaName.ToUpper Or sType.ToUpper = "PTTRADER" Or sType.ToUpper = "TEJIMANDIIDNEW" Or sType.ToUpper = "SR" Or sType.ToUpper = "AREABB" Or sType.ToUpper = "SAR" Then
                            ' For these overlay advisors, the first area whose name contains
                            ' sChartArea is searched, and adding is refused when any formula
                            ' string there already contains sType. The comparison is
                            ' case-sensitive.
                            For Each s As String In CType(a, Easychart.Finance.FormulaArea).FormulaToStrings()
                                If s.Contains(sType) Then
                                    Return False
                                End If
                            Next
                        End If

                        a.AddFormula(sFormulaName)
                        a.Bind()
                        chart.NeedRebind(True)
                        chart.NeedRedraw()
                        chart.NeedRefresh()
                        Exit For
                    End If
                Next
            End If

Skip:
        Catch ex As Exception
            GenericErrorMessage(ex, "")
        End Try
        Return bMatched
    End Function
    ''' <summary>
    ''' The moving-average, SR, Bollinger, SAR and zig-zag items overlay the MAIN area. The period
    ''' prompt defaults to 5 when one is asked.
    ''' </summary>
    Private Sub mnuAddSMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddSMA.Click

        AddIndicator("MA")

    End Sub

    Private Sub mnuAddEMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddEMA.Click
        AddIndicator("EMA")
    End Sub

    Private Sub mnuAddWMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddWMA.Click
        AddIndicator("WMA")
    End Sub

    Private Sub mnuAddSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddSR.Click
        AddIndicator("SR")
    End Sub

    Private Sub mnuAddBB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddBB.Click
        AddIndicator("AreaBB")
    End Sub

    ''' <summary>
    ''' Removes every drawn object, walking backwards so that removals do not skip items, then
    ''' redraws and saves the now-empty set.
    ''' </summary>
    Public Sub DeleteAllStudies()
        Dim i As Integer
        Dim obj As BaseObject

        For i = Manager.Objects.Count - 1 To 0 Step -1
            obj = Manager.Objects(i)
            Manager.Objects.Remove(obj)
        Next


        chart.NeedRedraw()
        Save()
    End Sub

    ''' <summary>
    ''' Same as DeleteAllStudies but without saving. LoadStockInFolder calls it after switching
    ''' SecuritySymbol, so a save here would overwrite the next symbol's file with an empty set.
    ''' </summary>
    Public Sub DeleteAllStudiesNoSave()
        Dim i As Integer
        Dim obj As BaseObject

        For i = Manager.Objects.Count - 1 To 0 Step -1
            obj = Manager.Objects(i)
            Manager.Objects.Remove(obj)
        Next


        chart.NeedRedraw()
    End Sub

    ''' <summary>
    ''' Removes LineObject and SingleLineObject instances, including their subclasses since TypeOf
    ''' matches them, and keeps every other drawing.
    ''' </summary>
    Public Sub DeleteAllTrendLines()
        Dim i As Integer
        Dim obj As BaseObject

        For i = Manager.Objects.Count - 1 To 0 Step -1
            obj = Manager.Objects(i)
            If TypeOf obj Is LineObject Or TypeOf obj Is SingleLineObject Then
                Manager.Objects.Remove(obj)
            End If
        Next

        chart.NeedRedraw()
        Save()
    End Sub

    ''' <summary>
    ''' Applies the layout stored by "Save View as Default" under the Override keys.
    ''' </summary>
    Private Sub mnuRestoreDefaultView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreDefaultView.Click
        chart.DefaultFormulas = General.GetKeyValue("OverrideDefaultFormulas", "")
        chart.AreaPercent = General.GetKeyValue("OverrideAreaPercent", "")
        chart.NeedRedraw()

        Save()
        EnableCtrsDisabledForZoom()
    End Sub

    ''' <summary>
    ''' Oscillator items open their own area. Those given 14 show it as the period prompt default.
    ''' </summary>
    Private Sub mnuAddAdx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddAdx.Click
        AddIndicator("ADX", True, 14)
    End Sub

    Private Sub mnuAddSAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddSAR.Click
        AddIndicator("SAR")
    End Sub

    Private Sub mnuZigZag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZigZag.Click
        AddIndicator("ZIG")
    End Sub

    Private Sub mnuAddROC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddROC.Click
        AddIndicator("ROC", True, 14)
    End Sub

    Private Sub mnuAddWilliams_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddWilliams.Click
        AddIndicator("WR", True, 14)
    End Sub

    Private Sub mnuAddATR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddATR.Click
        AddIndicator("ATR", True, 14)
    End Sub

    Private Sub mnuAddAroon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddAroon.Click
        AddIndicator("Aroon", True, 14)
    End Sub

    Private Sub mnuAddAcuSwingIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddAcuSwingIndex.Click
        AddIndicator("ASI", True)
    End Sub

    Private Sub mnuAddOBV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddOBV.Click
        AddIndicator("OBV", True)
    End Sub

    Private Sub mnuAddCMF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddCMF.Click
        AddIndicator("CMF", True)
    End Sub

    Private Sub mnuAddWilliamsAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddWilliamsAD.Click
        AddIndicator("WAD", True)
    End Sub

    ''' <summary>
    ''' Applies the layout from the DefaultFormulas and AreaPercent settings, not the per-user
    ''' override.
    ''' </summary>
    Private Sub cmdRestoreOriginal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestoreOriginal.Click
        chart.DefaultFormulas = General.GetKeyValue("DefaultFormulas", "")
        chart.AreaPercent = General.GetKeyValue("AreaPercent", "")
        chart.NeedRedraw()
        Save()
        EnableCtrsDisabledForZoom()
    End Sub

    ''' <summary>
    ''' Stores the current layout under the Override keys that mnuRestoreDefaultView_Click reads.
    ''' </summary>
    Private Sub mnuSaveViewDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveViewDefault.Click
        General.SetKeyValue("OverrideDefaultFormulas", chart.DefaultFormulas)
        General.SetKeyValue("OverrideAreaPercent", chart.AreaPercent)
    End Sub

    Private Sub mnuAddCCI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddCCI.Click
        AddIndicator("CCI", True, "14")
    End Sub
    ''' <summary>
    ''' Hit-tests the centre of the close button against the chart to find the area beneath it.
    ''' After confirmation that area is closed; the button is hidden in either case.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Dim x As Single = btnClose.Left + (btnClose.Width / 2)
        Dim y As Single = btnClose.Top + (btnClose.Height / 2)
        Dim h As Easychart.Finance.FormulaHitInfo = chart.Chart.GetHitInfo(x, y)
        If MsgBox("Are you sure you wish to close the selected area?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            btnClose.Visible = False
        Else
            chart.CloseArea(h.Area)
            btnClose.Visible = False
        End If
    End Sub
    Private Sub mnuAddOI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddOI.Click
        AddIndicator("OI", True)
    End Sub
    Private Sub mnuAddOIChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddOIChange.Click
        AddIndicator("OIChange", True)
    End Sub

    Private mbInRefresh As Boolean = False
    Private msDateFrom As String
    Private msDateTo As String
    Private msStockGroup As String
    Private mbGroupIsFav As Boolean

    ''' <summary>
    ''' Moves to the alphabetically next or previous symbol in RTDATA. When none lies beyond the
    ''' current one it wraps to the first or last symbol. Example: with A, B and C present and C
    ''' current, Next finds nothing greater and wraps to A. The date range is refreshed from the
    ''' security information unless that call returns 1, in which case the previous range is reused.
    ''' </summary>
    Private Sub LoadStockInFolder(ByVal bNext As Boolean)
        Dim bFound As Boolean = False
        Dim sFirstSec As String = ""
        Dim sSec As String
        bTimer1Load = True

        Dim SQL As String

        If bNext Then
            SQL = "SELECT DISTINCT TOP 1 Stock FROM RTDATA WHERE Stock > " & EncloseStrInQuotes(SecuritySymbol) & " ORDER BY Stock"
        Else
            SQL = "SELECT DISTINCT TOP 1 Stock FROM RTDATA WHERE Stock < " & EncloseStrInQuotes(SecuritySymbol) & " ORDER BY Stock DESC"
        End If

        Dim dt As DataTable = BELRATO.OleDBLibrary.GetDataTable(SQL, "T", gsIDConStr)
        ' A non-zero row count converts to True. Only the first row is used, since the loop exits
        ' after it.
        If dt.Rows.Count Then
            For Each dr As DataRow In dt.Rows
                sSec = General.RemoveUnPrintableChars(GetColumnValue(dr, "Stock"))

                SecuritySymbol = sSec
                DeleteAllStudiesNoSave()
                Dim sFromDate As String
                Dim sToDate As String
                Dim dmData As MSDataManager = Nothing
                If Not Metastock.GetSecurityInformation(dmData, SecurityFilePath, SecuritySymbol, , sFromDate, sToDate) = 1 Then
                    msDateFrom = sFromDate
                    msDateTo = sToDate
                End If


                ' Re-initialising reuses the group settings, and bTimer1Load makes the next timer
                ' tick load the new symbol's save file.
                Initialise(SecurityFilePath, SecuritySymbol, msDateFrom, msDateTo, msStockGroup, mbGroupIsFav, "23:59")
                dt.Dispose()
                Exit Sub
            Next
        Else
            If bNext Then
                SQL = "SELECT DISTINCT TOP 1 Stock FROM RTDATA ORDER BY Stock"
            Else
                SQL = "SELECT DISTINCT TOP 1 Stock FROM RTDATA ORDER BY Stock DESC"
            End If

            dt = BELRATO.OleDBLibrary.GetDataTable(SQL, "T", gsIDConStr)
            If dt.Rows.Count Then


                ' GET THE LAST STOCK IN THE TABLE
                Dim dr As DataRow = dt.Rows(0)
                sSec = General.RemoveUnPrintableChars(GetColumnValue(dr, "Stock"))

                SecuritySymbol = sSec
                DeleteAllStudiesNoSave()

                Dim sFromDate As String
                Dim sToDate As String
                Dim dmData As MSDataManager = Nothing
                If Not Metastock.GetSecurityInformation(dmData, SecurityFilePath, SecuritySymbol, , sFromDate, sToDate) = 1 Then
                    msDateFrom = sFromDate
                    msDateTo = sToDate

                End If

                Initialise(SecurityFilePath, SecuritySymbol, msDateFrom, msDateTo, msStockGroup, mbGroupIsFav, "23:59")
                dt.Dispose()
                Exit Sub
            Else
                dt.Dispose()
                Exit Sub

            End If
        End If
    End Sub


    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Cursor.Current = Cursors.WaitCursor
        LoadStockInFolder(True)
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        Cursor.Current = Cursors.WaitCursor
        LoadStockInFolder(False)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Admin test entry. The global overlay name is set to the typed name so that AddIndicator adds
    ''' it without a period prompt and with the duplicate check, then it is cleared. Any non-zero
    ''' "New Area?" answer puts it in its own area.
    ''' </summary>
    Private Sub mnuTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTest.Click
        Dim sName As String = InputBox.ShowInputBox("Name:", "")
        Dim sArea As String = InputBox.ShowInputBox("New Area?", "0")

        General.gsOverlayFormulaName = sName

        If sName <> "" Then
            AddIndicator(sName, IIf(Val(sArea) = 0, False, True), 5)
        End If

        General.gsOverlayFormulaName = ""
    End Sub
    Public Sub ShowHideStatWindow()
        If chart.ShowStatistic Then
            chart.ShowStatistic = False
        Else
            chart.ShowStatistic = True
        End If

    End Sub

    ''' <summary>
    ''' Only runs in admin mode. The security information call fills the name and end date passed to
    ''' the recommendation dialog, together with the latest close.
    ''' </summary>
    Private Sub mnuReco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReco.Click
        If Not gbAdminMode Then
            Exit Sub
        End If
        Dim f As New frmReco

        Dim sDateTo As String
        Dim dmData As New Easychart.Finance.DataProvider.MSDataManager(SecurityFilePath)
        If Not Metastock.GetSecurityInformation(dmData, SecurityFilePath, SecuritySymbol, SecurityName, , sDateTo) Then

        End If
        f.Initialise(SecuritySymbol, SecurityName, SecurityFilePath, mdClose, sDateTo)
        f.ShowDialog()
        f.Dispose()

    End Sub

    ''' <summary>
    ''' Puts the last bar on the clipboard as one CSV line: date string, name, open, high, low,
    ''' close and volume, each with two decimals. Values come from the chart's current provider, so
    ''' they follow the chosen periodicity. The date is msDateTo, not the bar's own date. True keeps
    ''' the data after the form closes.
    ''' </summary>
    Private Sub mnuCopyLastCandleValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyLastCandleValues.Click
        Dim idp As Easychart.Finance.DataProvider.IDataProvider = Me.chart.Chart.DataProvider
        If Not idp Is Nothing Then
            If idp.Count Then
                Dim sData As String = msDateTo & "," & SecurityName & "," & Format(idp("OPEN")(idp.Count - 1), "0.00") & "," & Format(idp("HIGH")(idp.Count - 1), "0.00") & "," & Format(idp("LOW")(idp.Count - 1), "0.00") & "," & Format(idp("CLOSE")(idp.Count - 1), "0.00") & "," & Format(idp("VOLUME")(idp.Count - 1), "0.00")
                Dim byteArray As Byte()

                byteArray = System.Text.Encoding.UTF8.GetBytes(sData)
                Dim stream As New MemoryStream(byteArray)
                Dim myData As New DataObject

                myData.SetData(DataFormats.CommaSeparatedValue, stream)
                Clipboard.SetDataObject(myData, True)
            End If
        End If
        idp = Nothing
    End Sub

    ''' <summary>
    ''' Adds a volume moving average to the VOL area instead of MAIN.
    ''' </summary>
    Private Sub mnuAddVolMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddVolMA.Click
        AddIndicator("MAVol", , , "VOL")
    End Sub

    Private Sub mnuViewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewData.Click
        Dim f As New frmStockDataView
        f.Initialise(SecuritySymbol, SecurityFilePath)
        f.ShowDialog()
        f.Dispose()

    End Sub

    ''' <summary>
    ''' Runs only on the one computer whose name is checked. It prompts for a new and an old date
    ''' for the double-clicked bar and appends an "SB#" record to a fixed correction text file. The
    ''' record holds the symbol, both answers, the bar date as yyyyMMdd and its close. An empty
    ''' answer writes nothing.
    ''' </summary>
    Private Sub chart_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chart.MouseDoubleClick
        If SystemInformation.ComputerName = "DEVWORKSTATION" Then
            Dim sCorrectionString As String
            Dim sNewDate As String
            Dim sOldDate As String

            Dim idp As Easychart.Finance.DataProvider.IDataProvider = Me.dmMeta(SecuritySymbol)
            Dim MyHitInfo As Easychart.Finance.FormulaHitInfo = chart.Chart.GetHitInfo(CSng(e.X), CSng(e.Y))

            sNewDate = InputBox.ShowInputBox("New " & Format(System.DateTime.FromOADate(idp("DATE")(MyHitInfo.CursorPos)), "yyyy-MM-dd"), "")
            If sNewDate = "" Then Exit Sub
            sOldDate = InputBox.ShowInputBox("Old " & Format(System.DateTime.FromOADate(idp("DATE")(MyHitInfo.CursorPos)), "yyyy-MM-dd"), "")
            If sOldDate = "" Then Exit Sub
            sCorrectionString = "SB#" & SecuritySymbol & "#" & sNewDate & "#" & sOldDate & "#19700101#" & Format(System.DateTime.FromOADate(idp("DATE")(MyHitInfo.CursorPos)), "yyyyMMdd") & "#" & Format(idp("CLOSE")(MyHitInfo.CursorPos), "0.00")
            Dim sw As New StreamWriter("C:\correction.txt", True)
            sw.WriteLine(sCorrectionString)
            sw.Close()

        End If
    End Sub

    ''' <summary>
    ''' Copies the selected line's control points and pen, then raises both points by 5% of the
    ''' latest close. For example, a close of 200 moves the copy up by 10. Any error, such as no
    ''' line selected, is shown in a message box.
    ''' </summary>
    Private Sub mnuCreateParallel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateParallel.Click
        Try
            Dim l As LineObject = New LineObject
            l.Area = chart.Chart.MainArea
            l.InitArrowCap()
            l.ControlPoints = SelectedObject.ControlPoints.Clone
            l.LinePen = SelectedObject.LinePen.Clone
            l.ControlPoints(0).Y += (0.05 * mdClose)
            l.ControlPoints(1).Y += (0.05 * mdClose)

            Manager.AddObject(l)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.OkOnly, LicensedTo)

        End Try
    End Sub

    ''' <summary>
    ''' Appends an "NC#" rename record for the symbol to the fixed correction file. An empty or
    ''' unchanged name writes nothing.
    ''' </summary>
    Private Sub mnuChangeName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeName.Click
        Dim sName As String = InputBox.ShowInputBox("New name", SecurityName)
        Dim sCorrectionString As String
        If sName = "" Or sName = SecurityName Then Exit Sub

        sCorrectionString = "NC#" & SecuritySymbol & "#" & sName & "#" & "-1" & "#"
        Dim sw As New StreamWriter("C:\correction.txt", True)
        sw.WriteLine(sCorrectionString)
        sw.Close()
    End Sub

    ''' <summary>
    ''' Simulation step: moves the data end by one 5-minute tick, so 10:15 becomes 10:20. When the
    ''' end already equals the last tick time, it jumps to the next day at the time before the first
    ''' tick. The date is then stored and the chart refreshed.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddTick.Click
        Dim sTime As String

        sTime = Format(CType(dmMeta, DBDataManager).TillDate, "HH:mm")

        If sTime.Trim = gsLastIntraTickTime.Trim Then
            CType(dmMeta, DBDataManager).TillDate = CType(dmMeta, DBDataManager).TillDate.AddDays(1)
            CType(dmMeta, DBDataManager).TillDate = ConvertDateInternalToVB(Format(CType(dmMeta, DBDataManager).TillDate, "dd.MM.yyyy"), gsBeforeFirstIntraTickTime)
        Else
            CType(dmMeta, DBDataManager).TillDate = CType(dmMeta, DBDataManager).TillDate.AddMinutes(5)
        End If

        msDateTo = Format(CType(dmMeta, DBDataManager).TillDate, "dd.MM.yyyy")
        RefreshData()

    End Sub

    Private Sub mnuMACDHistogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMACDHistogram.Click
        AddIndicator("MACDHIST", True)
    End Sub

    ''' <summary>
    ''' Sorts the security's MetaStock records and rewrites its first and last dates, then disposes
    ''' the form, as the message warns. Errors are ignored.
    ''' </summary>
    Private Sub mnuRepairChartData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRepairChartData.Click
        Try

            MsgBox("After the data is repaired, the chart will automatically close. Open the chart once again to view the correct data.", MsgBoxStyle.OkOnly, LicensedTo)

            Dim StkStream As New METALIBLib.MLWriter
            Dim oLic As New METALIBLib.MLRegistration
            oLic.SetRegistrationInfo("YOUR_REGISTRATION_NAME", "YOUR_REGISTRATION_KEY")
            StkStream.OpenDirectory(SecurityFilePath)
            StkStream.OpenSecurityBySymbol(SecuritySymbol)
            StkStream.SortEx()
            StkStream.WriteFirstLastDate(0, 0)
            StkStream.CloseSecurity()
            StkStream.CloseDirectory()

            oLic = Nothing
            MyBase.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuShowFilename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowFilename.Click
        MsgBox("Filename of this chart is: " & SecurityFilename)
    End Sub

    Private Sub mnuMoneyFlowIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoneyFlowIndicator.Click
        AddIndicator("MFI", True, 14)
    End Sub

    ''' <summary>
    ''' A False result means the advisor was already on MAIN, so the click removes it by name
    ''' instead, making the item a toggle.
    ''' </summary>
    Private Sub mnuTM510_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTM510.Click
        If Not AddAdvisor("TEJIMANDIIDNEW") Then
            DeleteFormula("MAIN", -1, "TEJIMANDIIDNEW")
        End If

    End Sub

    ''' <summary>
    ''' The data window is hidden while the back-test dialog is open and shown again afterwards.
    ''' </summary>
    Private Sub mnuBackTestSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackTestSystem.Click
        Dim frm As New frmBackTestSystem
        HideDataWindow()
        frm.Initialise(SecuritySymbol, SecurityFilePath)
        frm.ShowDialog()
        frm.Dispose()
        ShowDataWindow()
    End Sub

    Private Sub mnuAddMACD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddMACD.Click
        AddIndicator("MACD", True, 0)
    End Sub

    Private Sub mnuAddRSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddRSI.Click
        AddIndicator("RSI", True, 0)
    End Sub

    Private Sub mnuAddStochastic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddStochastic.Click
        AddIndicator("Stochastic", True)
    End Sub

    ''' <summary>
    ''' Setting the global overlay name makes AddIndicator treat H52 as an overlay: no period prompt
    ''' and the duplicate check. It is cleared straight after. The 52-week low item below works the
    ''' same way with L52.
    ''' </summary>
    Private Sub mnu52wHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu52wHigh.Click
        General.gsOverlayFormulaName = "H52"
        AddIndicator("H52", False)
        General.gsOverlayFormulaName = ""
    End Sub

    Private Sub mnu52WLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu52WLow.Click
        General.gsOverlayFormulaName = "L52"
        AddIndicator("L52", False)
        General.gsOverlayFormulaName = ""
    End Sub


    ''' <summary>
    ''' Removes this form from the shared chart collection. When no MDI child stays active, the main
    ''' form's comment controls are disabled. Errors from the main form are ignored.
    ''' </summary>
    Private Sub frmChart_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        General.RemoveChartFormFromCollection(Me)

        Try
            If (gfrmMain.ActiveMdiChild Is Nothing) Then
                gfrmMain.tbbComment.Enabled = False
                gfrmMain.mnuComment.Enabled = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Latest close, set by Initialise and by ThreadHandler. The quantity label, the parallel-line
    ''' offset and the recommendation dialog all use it.
    ''' </summary>
    Public mdClose As Double
    Public mbIntraday As Boolean
    ''' <summary>
    ''' Binds the form to one symbol: menus by mode, save folder, object manager, scale, data
    ''' manager and date range, periodicity, layout, caption and quantity label. It also runs again
    ''' for each symbol chosen through LoadStockInFolder.
    ''' </summary>
    Public Function Initialise(ByVal sFilename As String, ByVal sSymbol As String, ByVal sDateFrom As String, ByVal sDateTo As String, ByVal sStockGroup As String, ByVal bGroupIsFav As Boolean, ByVal sToTime As String) As Integer
        Dim nIndex As Integer = 0
        Dim sScale As String
        Dim nSelectedIndex As Integer = 0

        If gbSimulationMode Then
            cmdAddTick.Visible = True
        End If

        chart.IntradayChart = True

        chart.StartTime = Date.MinValue
        chart.EndTime = Date.MinValue


        msStockGroup = sStockGroup
        mbGroupIsFav = bGroupIsFav
        msDateFrom = sDateFrom
        msDateTo = sDateTo

        If GetKeyValue("IntradayActive", "") = "1" Or GetKeyValue("CommodityIntradayActive", "") = "1" Then
            mnuBackTestSystem.Visible = True
        End If
        If gbAdminMode Then
            mnuAdmin.Visible = True
            mnuTest.Visible = True
        Else
            Me.MenuItem10.Visible = False
            mnuBackTestSystem.Visible = False
        End If

        sSymbol = RemoveUnPrintableChars(sSymbol)

        ' The save folder is the intraday path plus "PASave". It is created when missing, and a
        ' warning is shown if it still does not exist, after which studies may fail to save.
        msSavePath = gsIntraday
        If Not (msSavePath.EndsWith("\")) Then
            msSavePath &= "\"
        End If
        msSavePath &= "PASave"
        If Dir(msSavePath, FileAttribute.Directory) = "" Then MkDir(msSavePath)
        If Dir(msSavePath, FileAttribute.Directory) = "" Then
            MsgBox("Could not create 'save' directory. Studies may not be saved!", MsgBoxStyle.OkOnly, LicensedTo)
        End If
        msSavePath &= "\"

        If Manager Is Nothing Then
            Manager = New ObjectManager(CType(chart, IObjectCanvas), pg, toolpanel, ObjectTree)
        End If
        ' Setting "N" gives a normal scale, "L" a logarithmic one, and any other value a percent
        ' scale.
        sScale = GetKeyValue("ChartScale", "N")
        Select Case sScale
            Case "N"
                chart.ScaleType = ScaleType.Normal
            Case "L"
                chart.ScaleType = ScaleType.Logarithmic
            Case Else
                chart.ScaleType = ScaleType.Percent
        End Select

        SecurityFilePath = sFilename
        SecuritySymbol = sSymbol

        lblDir.Text = SecurityFilePath
        If msStockGroup <> "" Then
            ' A group starting with "*" names a scanner formula. The label then shows that
            ' scanner's name from the Scanner table; otherwise the group text is shown as it is.
            If msStockGroup.StartsWith("*") Then
                Dim SQL As String = "SELECT * FROM Scanner WHERE ScannerFormulaName = " & EncloseStrInQuotes(msStockGroup.Substring(1))
                Dim dr As OleDbDataReader = OleDBLibrary.GetDataReader(SQL, gsConStr)
                If dr.Read Then
                    lblGrp.Text = GetColumnValue(dr, "ScannerName")
                End If
                dr.Close()

            Else
                lblGrp.Text = msStockGroup
            End If

        End If

        Try
            If Not dmMeta Is Nothing Then
                dmMeta = Nothing
            End If

            ' A new DBDataManager is made on every call. It reads from 00:00 of the start date to
            ' sToTime on the end date, and the chart is bound to it. SecurityName is simply set to
            ' the symbol.
            dmMeta = New DBDataManager
            Dim db As DBDataManager = dmMeta
            db.FromDate = ConvertDateInternalToVB(sDateFrom, "00:00")
            db.TillDate = ConvertDateInternalToVB(sDateTo, sToTime)

            Dim rmm As DataManagerBase = dmMeta
            chart.DataManager = rmm
            chart.Symbol = SecuritySymbol

            SecurityName = SecuritySymbol
        Catch ex As Exception
            GenericErrorMessage(ex, "")
        End Try

#Region "Periodicity"


        ' DOESN'T MATTER HOW THE CHART WAS OPENED, SHOW 
        ' MERELY 5 MIN
        mbIntraday = True
        chart.CurrentDataCycle = DataCycle.Minute
        chart.CurrentDataCycle.Repeat = 5

        cboPeriodicity.Items.Clear()

        ' Repeat is 5 at this point, so only the first branch runs. Both branches fill the combo
        ' from PeriodicityDisplayID.
        Select Case chart.CurrentDataCycle.Repeat
            Case 5
                Dim i As Integer
                For i = 0 To UBound(PeriodicityDisplayID)
                    If 5 = PeriodicityDisplayID(i).Value Then
                        nSelectedIndex = i
                    End If
                    cboPeriodicity.Items.Add(PeriodicityDisplayID(i).Text)
                Next i
            Case 30
                Dim i As Integer
                For i = 0 To UBound(PeriodicityDisplayID)
                    If 30 = PeriodicityDisplayID(i).Value Then
                        nSelectedIndex = i
                    End If
                    cboPeriodicity.Items.Add(PeriodicityDisplayID(i).Text)
                Next i
        End Select

        ' Setting the index raises cboPeriodicity_SelectedIndexChanged. That resets the bar count
        ' to ID_STOCKBARS and applies entry 0's interval, or returns to the 5-minute entry if
        ' entry 0 is shorter.
        cboPeriodicity.SelectedIndex = 0

        msDateFormat = "dd.MM.yyyy HH:mm"

        Button1.Enabled = True


#End Region

        ' Paths containing NSEDELIVERYDATA get an OI area above MAIN;VOL, and the area split is
        ' left as it was. All other paths use MAIN;VOL at 9:1.
        If SecurityFilePath.ToUpper.Contains("NSEDELIVERYDATA") Then
            chart.DefaultFormulas = "OI" & "" & ";MAIN;VOL"
        Else
            chart.DefaultFormulas = "MAIN;VOL"
            chart.AreaPercent = "9;1"
        End If

        ' Setting CursorPointer to "1" turns off the cross-hair cursor.
        If GetKeyValue("CursorPointer", "") = "1" Then
            chart.ShowCrossCursor = False
        Else
            chart.ShowCrossCursor = True
        End If




        chart.NativeContextMenu = False
        chart.ShortStatisticsWindow = True

        If GetKeyValue("ShowDataWindow", "") = "1" Then
            chart.ShowStatistic = True
        Else
            chart.ShowStatistic = False
        End If
        Dim idp As Easychart.Finance.DataProvider.IDataProvider = dmMeta(SecuritySymbol)


        Timer1.Enabled = True

        Dim dNewCLose As Double
        With idp
            If Not idp Is Nothing Then
                If idp.Count Then
                    ' A NaN last close falls back to a caption with no price. Count is tested as a
                    ' Boolean, so an empty provider also takes the fallback.
                    dNewCLose = idp("CLOSE")(idp.Count - 1)

                    ' ADD CHECK FOR DATE TIME FOR FETCHING THE 
                    ' LATEST TICK

                    If Not Double.IsNaN(dNewCLose) Then
                        Dim sCaption As String = ""
                        If SecuritySymbol.EndsWith("-CE") Or (SecuritySymbol.EndsWith("-PE")) Then
                            sCaption = SecuritySymbol & " - Close: " & Format(dNewCLose, "0.00") & " - Date: " & Format(System.DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                        Else
                            If SecuritySymbol.EndsWith("-CE") Or (SecuritySymbol.EndsWith("-PE")) Then
                                sCaption = SecuritySymbol & " - Close: " & Format(dNewCLose, "0.00") & " - Date: " & Format(System.DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                            Else
                                sCaption = SecuritySymbol & " - " & SecurityName & " - Close: " & Format(dNewCLose, "0.00") & " - Date: " & Format(System.DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                            End If
                        End If
                        ' After the intraday close is read, the provider is switched to daily bars
                        ' to find the previous day's close. It is appended only when there are at
                        ' least three daily bars. Example: daily closes …, 99.80, 101.20 add
                        ' "Previous Close: 99.80".
                        idp.DataCycle.CycleBase = DataCycleBase.DAY
                        idp.DataCycle.Repeat = 1
                        If idp.Count - 2 > 0 Then
                            sCaption &= " | Previous Close: " & Format(idp("CLOSE")(idp.Count - 2), "0.00")
                        End If
                        Text = sCaption
                    Else
                        If SecuritySymbol.EndsWith("-CE") Or (SecuritySymbol.EndsWith("-PE")) Then
                            Text = SecuritySymbol
                        Else
                            Text = SecuritySymbol & " - " & SecurityName
                        End If

                    End If
                Else

                    If SecuritySymbol.EndsWith("-CE") Or (SecuritySymbol.EndsWith("-PE")) Then
                        Text = SecuritySymbol
                    Else
                        Text = SecuritySymbol & " - " & SecurityName
                    End If
                End If
            Else
                If SecuritySymbol.EndsWith("-CE") Or (SecuritySymbol.EndsWith("-PE")) Then
                    Text = SecuritySymbol
                Else
                    Text = SecuritySymbol & " - " & SecurityName
                End If

            End If
        End With

        idp = Nothing
        mdClose = dNewCLose
        ToolTip1.SetToolTip(btnClose, "Close this area")

        gfrmMain.EnableDisableCommentButton(SecuritySymbol, SecurityFilePath)


        chart.StatsWindowFlags = gsStatsWindowFlags

        'display Quantity in the upper Right hand corner of Chart

        Dim bNegLot As Boolean = False
        Dim Nature As String = ""
        Dim Sector As String = ""
        Dim Group As Easychart.Finance.DataProvider.MetaStockTimeFrame = Easychart.Finance.DataProvider.MetaStockTimeFrame.Intraday
        Dim ScripType As Short = 5
        Dim HighLimit As Double, LowLimit As Double, LotSize As String = "", ComName As String = ""
        ' Looks up the security master record. Among its outputs is the negative-lot flag used
        ' just below.
        Metastock.GetSecurityMasterInformation_ID(Nature, SecuritySymbol, Sector, ComName, Group, ScripType, HighLimit, LowLimit, LotSize, 5, bNegLot)


        Dim bIsOption As Boolean = False

        If SecuritySymbol.EndsWith("-CE") Or (SecuritySymbol.EndsWith("-PE")) Then
            bIsOption = True
        End If
        ' Options (-CE/-PE) and negative-lot securities hide the quantity label. Otherwise the
        ' label shows its Tag text followed by CalcQuantity for the latest close.
        If (bNegLot Or bIsOption) Then
            lblQuantity.Visible = False
        Else
            lblQuantity.Visible = True
            lblQuantity.Text = lblQuantity.Tag & " " & CalcQuantity(mdClose, SecuritySymbol, SecurityFilePath)
        End If

    End Function
    ''' <summary>
    ''' Public entry for the alert dialog, the same as the menu item.
    ''' </summary>
    Public Sub AddAlert()
        mnuAddAlert_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Selects the first combo entry whose PeriodicityDisplayID value equals the interval, which
    ''' raises SelectedIndexChanged again with that value. The combo entries and
    ''' PeriodicityDisplayID are expected to line up index for index, as Initialise fills one from
    ''' the other.
    ''' </summary>
    Private Sub ResetOriginalInterval(ByVal nInterval As Integer)
        Dim ic As Int32
        For ic = 0 To cboPeriodicity.Items.Count - 1
            If PeriodicityDisplayID(ic).Value = nInterval Then
                cboPeriodicity.SelectedIndex = ic
                Exit For
            End If
        Next
    End Sub

    Private Sub cboPeriodicity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPeriodicity.SelectedIndexChanged
        ' CHECK IF THERE IS ENOUGH DATA TO DISPLAY, ELSE 
        ' DO NOT DO ANYTHING

        Dim idp As Easychart.Finance.DataProvider.IDataProvider = Nothing
        If Not dmMeta Is Nothing Then
            idp = dmMeta(SecuritySymbol)
        End If


        ' Every periodicity change resets the view to the last ID_STOCKBARS bars.
        chart.StockBars = ID_STOCKBARS


        Dim i As Int32 = PeriodicityDisplayID(cboPeriodicity.SelectedIndex).Value

        ' ONLY SWITCHING IS ALLOWED, NOT MODIFCATIONS TO BASE DATA AS IT CAN LEAD TO 
        ' INCONSISTANCIES WITH CURRENT DATA
        If i < OriginalChartDataInterval Then
            ResetOriginalInterval(OriginalChartDataInterval)
            Exit Sub
        End If

        ' An entry value of 1000 means daily bars. Any other value is a minute count, so 15 gives
        ' 15-minute bars, while 1 with a base of 5 is sent back to the 5-minute entry before
        ' reaching here.
        If i = 1000 Then
            chart.CurrentDataCycle = DataCycle.Day
            chart.CurrentDataCycle.Repeat = 1
        Else
            chart.CurrentDataCycle = DataCycle.Minute
            chart.CurrentDataCycle.Repeat = i
        End If
        If Not idp Is Nothing Then
            SetIDPCycleBaseFromDisplay(idp)
            idp.DataCycle.Repeat = i
            If idp.Count Then
                Dim dNewCLose As Double = idp("CLOSE")(idp.Count - 1)
                Dim sCaption As String = SecuritySymbol & " - " & SecurityName & " - Close: " & Format(dNewCLose, "0.00") & " - Date: " & Format(System.DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                ' As in Initialise, the provider is moved to daily bars to append the previous
                ' day's close, but only when at least three daily bars exist.
                idp.DataCycle.CycleBase = DataCycleBase.DAY
                idp.DataCycle.Repeat = 1
                If idp.Count - 2 > 0 Then
                    sCaption &= " | Previous Close: " & Format(idp("CLOSE")(idp.Count - 2), "0.00")
                End If
                Me.Text = sCaption
            Else
                Me.Text = SecuritySymbol & " - " & SecurityName
            End If
        Else
            Me.Text = SecuritySymbol & " - " & SecurityName
        End If
        idp = Nothing
    End Sub

    ''' <summary>
    ''' Configures each object as its creation starts. Fibonacci lines made through "InitPercent"
    ''' get levels 0, 0.236, 0.382, 0.5, 0.618 and 1. Images get the file chosen in InsertImage,
    ''' regression channels a percentage of 0.7, and labels a centred anchor with no stick. Price
    ''' lines are drawn blue in both line and text.
    ''' </summary>
    Private Sub Manager_AfterCreateStart(ByVal sender As Object, ByVal [Object] As Easychart.Finance.Objects.BaseObject) Handles Manager.AfterCreateStart
        If TypeOf ([Object]) Is FibonacciLineObject Then
            Dim o As FibonacciLineObject = CType([Object], FibonacciLineObject)

            If o.ObjectType.InitMethod = "InitPercent" Then
                o.Split = New Single() {0, 0.236F, 0.382F, 0.5F, 0.618F, 1.0F}
            End If
        ElseIf TypeOf [Object] Is ImageObject Then
            Dim i As ImageObject = CType([Object], ImageObject)
            i.ImageFile = SelectedImageFile
        ElseIf TypeOf [Object] Is LinearRegressionObject Then
            Dim l As LinearRegressionObject = CType([Object], LinearRegressionObject)
            l.Percentage = 0.7
        ElseIf TypeOf [Object] Is LabelObject Then
            Dim LabelObject As LabelObject = CType([Object], LabelObject)
            LabelObject.StickAlignment = StickAlignment.Center
            LabelObject.StickHeight = 0
        ElseIf TypeOf [Object] Is PriceLineObject Then
            Dim pl As PriceLineObject = CType([Object], PriceLineObject)
            pl.LinePen.Color = Color.Blue
            pl.ObjectFont.TextBrush.Color = Color.Blue

        End If
    End Sub

    ''' <summary>
    ''' Ignored when the combo has a single entry. The daily hotkey selects combo index 4.
    ''' </summary>
    Public Sub ChangePeriodicityHotkey(ByVal cp As DataProvider.MetaStockTimeFrame)
        If cboPeriodicity.Items.Count = 1 Then
            Exit Sub
        End If
        If cp = DataProvider.MetaStockTimeFrame.Daily Then
            cboPeriodicity.SelectedIndex = 4
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, inserts a DELETE command for the symbol, with reference price 0 and this
    ''' computer's name, into IntradayCorrections on the server connection. Database errors are
    ''' ignored and "Done" is shown either way.
    ''' </summary>
    Private Sub mnuSendDeleteScripCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSendDeleteScripCommand.Click
        If MsgBox("Send delete command?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim SQL As String
        SQL = "INSERT INTO IntradayCorrections (CorrectionCommand, StockCode, RefPrice, Workstation) " & _
                "VALUES ('DELETE', " & _
                "'" & Replace(SecuritySymbol, "'", "''") & "', " & _
                "0, " & _
                EncloseStrInQuotes(My.Computer.Name) & ")"
        Try
            SQLDbLibrary.FireSQL(SQL, , gsPTNewServercon)
        Catch ex As Exception

        End Try
        MsgBox("Done")
    End Sub


    ''' <summary>
    ''' Inserts one DELTICK command per candle, starting at the right-clicked bar and stepping 5
    ''' minutes. Example: a bar at 10:15 with 3 candles sends 10:15, 10:20 and 10:25. Non-numeric
    ''' input gives Val 0, so no rows are sent. If the right-click lookup failed, the stored date
    ''' and time are empty.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        If MsgBox("Send delete tick command for: " & msRightClickBarDate & " " & msRightClickBarTime & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim SQL As String
        Dim sCandles As String = InputBox.ShowInputBox("Candles?", "1")
        If sCandles = "" Then Exit Sub

        Dim dt As DateTime = ConvertDateInternalToVB(msRightClickBarDate, msRightClickBarTime)
        Dim i As Integer

        For i = 1 To Val(sCandles)
            SQL = "INSERT INTO IntradayCorrections (CorrectionCommand, StockCode, RefTime, RefDate, Workstation) " & _
                    "VALUES ('DELTICK', " & _
                    "'" & Replace(SecuritySymbol, "'", "''") & "', " & _
                    EncloseStrInQuotes(Format(dt, "HH:mm")) & ", " & _
                    EncloseStrInQuotes(Format(dt, "yyyyMMdd")) & ", " & _
                    EncloseStrInQuotes(My.Computer.Name) & ")"
            Try
                SQLDbLibrary.FireSQL(SQL, , gsPTNewServercon)
            Catch ex As Exception

            End Try
            dt = dt.AddMinutes(5)
        Next
        MsgBox("Done")
    End Sub

End Class
