' Runs the chart window's interactive behaviour on top of the Easychart.Finance chart control. It
' loads the saved per-symbol layout, manages the drawing toolbar, rebuilds a context menu for
' deleting formulas, zooms one area, handles keyboard shortcuts and refreshes data on a timer.
' Timer1 drives loading: the first tick reads the saved XML layout, and later ticks call
' RefreshData. RefreshData starts a worker whose ThreadHandler posts itself back to the UI thread,
' rebinds the chart and retitles the window. ZoomArea and ResetZoomAll share msFormulas,
' msAreaSize and mbAreaZoomed, so a reset restores only what the last zoom stored.
Imports Easychart.Finance.Objects
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports Easychart.Finance.Win
Imports System.Threading

Partial Public Class frmChart

#Region "Declarations"
    Inherits System.Windows.Forms.Form

    ' Drawing toolbar support

    'we need to know whether it is intraday or EOD data, as intraday figures should show more significant digits. Price < 5 implies Forex (currency pairs). Otherwise, we assume shares, where the old assumption of 2 
    ''Indian paisa in a rupee only being significant holds.

#End Region

#Region "Properties"

#End Region

#Region "Toolbar AfterButtonCreate Event handler"
    ''' <summary>
    ''' Runs as the toolbar panel creates each button. The tooltip is compared in upper case, and
    ''' only buttons that match one of the listed drawing tools stay visible; every other button is
    ''' hidden.
    ''' </summary>
    Private Sub toolpanel_AfterButtonCreated(ByVal sender As Object, ByVal tbb As System.Windows.Forms.ToolBarButton) Handles toolpanel.AfterButtonCreated
        Select Case UCase(tbb.ToolTipText)
        Case "SELECT", "SEGMENT", "ARROW LINE", "VERTICAL LINE", "HORIZONAL LINE", "STD ERROR CHANNEL", "FIBONACCI LINE", "RECTANGLE", "TRIANGLE", "LABEL", "CIRCLE", "FIXED IMAGE", "CYCLECOUNTEROBJECT"
            tbb.Visible = True
        Case Else
            tbb.Visible = False
        End Select
    End Sub
#End Region

#Region "Data Load"

    ''' <summary>
    ''' Applies the saved layout only when an XML file named after SecuritySymbol exists under
    ''' msSavePath, because Dir returns an empty string when there is no match. Without that file
    ''' the chart keeps its current setup. The manager reads the file, and then the indicators, area
    ''' split and render type are copied onto the chart.
    ''' </summary>
    Private Sub LoadFile()
        If Dir(msSavePath & SecuritySymbol & ".xml") <> "" Then
            Manager.ReadXml(msSavePath & SecuritySymbol & ".xml", True)
            chart.DefaultFormulas = Manager.Indicators
            chart.AreaPercent = Manager.AreaPercent
            chart.StockRenderType = Manager.StockRenderType
            ' A saved skin that is missing or empty falls back to the stored "Skin" setting, so a
            ' layout saved without a skin still gets one.
            If Not Manager.Skin Is Nothing Then
                If Manager.Skin <> "" Then
                    chart.Skin = Manager.Skin
                Else
                    chart.Skin = General.GetKeyValue("Skin", "")  'default
                End If
            Else
                chart.Skin = General.GetKeyValue("Skin", "")  'default
            End If
            ' Anchoring the zoom at the last bar before Reset keeps the newest data in view once
            ' the layout is applied.
            chart.ZoomPosition = ZoomCenterPosition.Last
            chart.Reset(5)
        End If
    End Sub

    Sub SetSkin(ByVal sSkin As String)
        chart.Skin = sSkin
    End Sub

    ''' <summary>
    ''' Adds the advisor through the same path as an indicator, placed on the MAIN area, and returns
    ''' AddIndicator's result unchanged.
    ''' </summary>
    Function AddAdvisor(ByVal sAdvisor As String) As Boolean
        Return AddIndicator(sAdvisor, False, 5, "MAIN")
    End Function

#End Region

#Region "Misc Menu Handlers"
    ''' <summary>
    ''' Stores the newly selected drawn object and copies its pen colour and width into
    ''' SelectedColor and Weight. For labels it also copies the font into SelectedFont. An error
    ''' while reading these is reported instead of propagating out of the event.
    ''' </summary>
    Private Sub Manager_AfterSelect(ByVal sender As Object, ByVal [Object] As Easychart.Finance.Objects.BaseObject) Handles Manager.AfterSelect
        SelectedObject = [Object]

        If Not SelectedObject Is Nothing Then
            Try
                SelectedColor = SelectedObject.LinePen.Color
                Weight = SelectedObject.LinePen.Width
                ' Compares exact runtime types, so only a LabelObject itself, not a subclass,
                ' supplies a font.
                If SelectedObject.GetType Is New LabelObject().GetType Then
                    SelectedFont = CType(SelectedObject, LabelObject).LabelFont.TextFont
                End If
            Catch ex As Exception
                General.GenericErrorMessage(ex, "")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Opens a web quote page in the browser. Non-numeric symbols are looked up by symbol on one
    ''' quote page, while numeric codes go to a search-based quote page with an exchange prefix.
    ''' </summary>
    Sub ShowFundInfo()
        Dim frmSTKfundamental As frmFundamentalInfo
        If Not IsNumeric(SecuritySymbol) Then
            Dim sURL As String = "http://www.nseindia.com/live_market/dynaContent/live_watch/get_quote/GetQuote.jsp?symbol=" & SecuritySymbol
            General.LaunchURL(sURL)
        Else
            Dim sURL As String = "http://finance.google.com/finance?q=BOM%3A" & SecuritySymbol
            General.LaunchURL(sURL)
        End If

    End Sub
#End Region

#Region "Mouse Event Handlers"

    ''' <summary>
    ''' Timer1 has two roles. While bTimer1Load is set, a tick loads the layout, disables the timer
    ''' and clears the flag. Once Button1 re-enables the timer, each later tick refreshes the data
    ''' instead. The wait cursor covers both paths.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If bTimer1Load Then
            LoadFile()
            Timer1.Enabled = False
            bTimer1Load = False

            ' When "ShowFullChart" is "1" the whole history is shown. Otherwise only intraday
            ' charts are limited to ID_STOCKBARS bars, and other periodicities keep their current
            ' bar count.
            If General.GetKeyValue("ShowFullChart", "") = "1" Then
                ZoomAll()
            Else
                If mbIntraday = True Then
                    chart.StockBars = ID_STOCKBARS
                End If
            End If

        Else
            RefreshData()
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the text after the first dot, so "FML.VOL" gives "VOL" and "A.B.C" gives "B.C". A
    ''' name without a dot is returned unchanged.
    ''' </summary>
    Private Function ProperName(ByVal sStr As String) As String

        Dim nPos As Integer

        nPos = sStr.IndexOf(".")

        If nPos <> -1 Then
            Return sStr.Substring(nPos + 1)
        End If

        Return sStr
    End Function

    ''' <summary>
    ''' Shows the area and indicator editor modally on this chart and disposes it once the dialog
    ''' closes.
    ''' </summary>
    Private Sub mnuAddEditIndicators_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddEditIndicators.Click
        Dim frmArea As New frmAreaInfo

        frmArea.Initialise(chart, Me)
        frmArea.ShowDialog()
        frmArea.Dispose()
    End Sub

    ''' <summary>
    ''' Shows btnClose at the top-right corner of the non-MAIN area under the pointer. For example,
    ''' with an area Left of 0, Width of 600 and a button width of 16, i is 584. With a right-hand Y
    ''' axis 50 wide, i becomes 534, and the chart's own Left offset is then added.
    ''' </summary>
    Private Sub chart_AfterMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal HitInfo As Easychart.Finance.FormulaHitInfo) Handles chart.AfterMouseMove
        Dim rect As Rectangle
        Dim i As Integer
        Dim chartWin As FormulaChart

        ' The button is hidden first, so it disappears whenever the pointer leaves an area, enters
        ' MAIN or starts dragging.
        btnClose.Visible = False
        If HitInfo.HitType = FormulaHitType.Area And chart.IsDragging = False Then

            If HitInfo.Area.Name.Contains("MAIN") Then
                Exit Sub
            End If

            btnClose.Visible = True

            rect = HitInfo.Area.Rect

            i = rect.Left + rect.Width - btnClose.Width

            ' The sender's Chart property is accessed late-bound, so this line needs late binding
            ' to be allowed.
            chartWin = sender.Chart

            ' The close button is placed at the right edge of the area. When the first area's Y
            ' axis is on the right, it is shifted left by the axis width so it sits inside the plot.
            If chartWin.Areas.Item(0).AxisY.AxisPos = AxisPos.Right Then
                i -= chartWin.CurrentYAxisWidth
            End If
            btnClose.Left = chart.Left + i
            btnClose.Top = chart.Top + rect.Top + 1

        End If
    End Sub

    ''' <summary>
    ''' Prepares and shows the context menu on a right click. The zoom state decides which add and
    ''' zoom items are usable. The Delete submenu is rebuilt, and a parallel-line item appears when
    ''' a LineObject is selected. For non-intraday data, the clicked bar's date is kept in
    ''' msRightClickBarDate.
    ''' </summary>
    Private Sub chart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chart.MouseUp
        Dim dmMeta As IDataProvider
        Dim hInfo As FormulaHitInfo

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If mbAreaZoomed = True Then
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

            If Manager.SelectedObject IsNot Nothing Then
                If TypeOf (Manager.SelectedObject) Is LineObject Then
                    mnuCreateParallel.Visible = True
                End If
            End If

            If ChartDataPeriodicity <> MetaStockTimeFrame.Intraday Then
                dmMeta = Me.dmMeta.Item(SecuritySymbol)

                hInfo = chart.Chart.GetHitInfo(e.X, e.Y)

                ' DATE values are OLE Automation dates, indexed by the bar under the cursor, and
                ' are stored as dd.MM.yyyy text.
                msRightClickBarDate = Format$(DateTime.FromOADate(dmMeta("DATE")(hInfo.CursorPos)), "dd.MM.yyyy")

            Else
                ' On intraday charts no bar date is captured, so the add-candle item is hidden.
                mnuAddCandle.Visible = False
            End If
            ContextMenu1.Show(chart, New Point(e.X, e.Y))
        End If
    End Sub

    ''' <summary>
    ''' Tag holds the area name and MyName holds the number given when the submenu was built. That
    ''' number starts at 1 in each area and is passed straight to DeleteFormula as the formula
    ''' index.
    ''' </summary>
    Private Sub DeleteMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As BELRATO.MyMenuItem
        mnu = CType(sender, BELRATO.MyMenuItem)
        DeleteFormula(CStr(mnu.Tag), Convert.ToInt16(mnu.MyName))
    End Sub

    ''' <summary>
    ''' Acts only on the first area whose name contains sArea, or on the first area of all when
    ''' sArea is empty. It removes the formula at nIndex, or, when nIndex is -1, the first formula
    ''' whose Name or CreateName matches sFormula ignoring case. The Exit For follows the Try, so
    ''' the loop stops after that area whether or not an error was reported.
    ''' </summary>
    Public Sub DeleteFormula(ByVal sArea As String, ByVal nIndex As Integer, Optional ByVal sFormula As String = "")
        For Each fa As FormulaArea In chart.Chart.Areas
            If (fa.Name.IndexOf(sArea) <> -1) Or (sArea = "") Then
                Try
                    If nIndex = -1 Then
                        For i As Integer = 0 To fa.Formulas.Count - 1
                            If fa.Formulas(i).Name.ToUpper = sFormula.ToUpper OrElse fa.Formulas(i).CreateName.ToUpper = sFormula.ToUpper Then
                                nIndex = i
                                Exit For
                            End If
                        Next i
                    End If
                    ' If no name matched, nIndex stays -1 and nothing is removed, but the chart is
                    ' still refreshed and saved.
                    If nIndex <> -1 Then
                        fa.Formulas.Remove(fa.Formulas(nIndex))
                    End If
                    chart.NeedRefresh()
                    Save()
                Catch ex As Exception
                    General.GenericErrorMessage(ex, "")
                End Try
                Exit For
            End If
        Next
    End Sub

    Private Sub AddSubFormulasToMenu(ByVal mnu As ContextMenu)
        Dim Area As FormulaArea
        Dim Formula As FormulaBase
        Dim mnuItem As BELRATO.MyMenuItem
        Dim mnuDelete As BELRATO.MyMenuItem
        Dim nCount As Integer = 1
        'work backward, as mnu.MenuItems.remove only 'physically' deletes from the end last - ie above it just tags the item as not nec. to be deleted
        For nCount = mnu.MenuItems.Count - 1 To 0 Step -1
            Dim mnuOld As MenuItem = mnu.MenuItems(nCount)
            If mnuOld.Text = "Delete" Then
                mnu.MenuItems.Remove(mnuOld)
            End If
        Next

        ' A fresh Delete item collects one child for each removable formula in the areas whose
        ' names contain MAIN or VOL.
        mnuDelete = New BELRATO.MyMenuItem
        mnuDelete.Text = "Delete"

        For Each Area In chart.Chart.Areas
            ' Numbering restarts at 1 in each qualifying area, so each child's MyName counts only
            ' the listed formulas of its own area.
            If Area.Name.IndexOf("MAIN") <> -1 Or Area.Name.IndexOf("VOL") <> -1 Then
                If Area.Name.IndexOf("MAIN") <> -1 Then
                    nCount = 1
                ElseIf Area.Name.IndexOf("VOL") <> -1 Then
                    nCount = 1
                End If
                For Each Formula In Area.Formulas
                    'remove finally selected items including Quotes and volume
                    If Formula.DisplayName <> SecuritySymbol And Formula.DisplayName <> "" And Formula.DisplayName <> "VOL" Then
                        mnuItem = New BELRATO.MyMenuItem
                        ' Bollinger bands get a fixed caption. DISPLAY formulas use the LongName
                        ' text before the first colon, so "Pivot: 120" becomes "Pivot", or the
                        ' whole LongName when there is no colon.
                        If Formula.DisplayName.IndexOf("AreaBB") <> -1 Then
                            mnuItem.Text = "Bollinger Bands"
                        ElseIf Formula.DisplayName.StartsWith("DISPLAY") Then
                            'display only the actual text shown in legend
                            Dim nPos As Integer = Formula.LongName.IndexOf(":")
                            If nPos <> -1 Then
                                mnuItem.Text = Formula.LongName.Substring(0, nPos)
                            Else
                                mnuItem.Text = Formula.LongName
                            End If
                        Else
                            mnuItem.Text = Formula.DisplayName
                        End If
                        mnuItem.MyName = nCount.ToString
                        mnuItem.Visible = True
                        mnuItem.Tag = Area.Name
                        AddHandler mnuItem.Click, AddressOf DeleteMenuHandler
                        mnuDelete.MenuItems.Add(mnuItem)
                        nCount = nCount + 1
                    End If
                Next
            End If
        Next

        ' The Delete entry is added only when it has children, so a chart with nothing removable
        ' shows no empty submenu.
        If mnuDelete.MenuItems.Count <> 0 Then
            mnu.MenuItems.Add(mnuDelete)
        End If

    End Sub

    ''' <summary>
    ''' Switches the chart into design mode and sets the manager's object type so that the next
    ''' object drawn is a CycleCounterObject.
    ''' </summary>
    Public Sub Draw_CandleCount()
        chart.Designing = True
        Manager.ObjectType = New ObjectInit(New Easychart.Finance.Objects.CycleCounterObject().GetType)
    End Sub

    ''' <summary>
    ''' SelectedImageFile is cleared first so that a cancelled dialog leaves no earlier file chosen.
    ''' Design mode and the "FixedImage" object type are set only when a file was actually picked.
    ''' </summary>
    Sub InsertImage()

        SelectedImageFile = ""

        Try
            Dim frmImage As frmImageSelect

            frmImage = New frmImageSelect

            If frmImage.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                SelectedImageFile = frmImage.SelectedFile
            End If

            frmImage.Dispose()

            If SelectedImageFile <> "" Then
                chart.Designing = True
                Manager.ObjectType = New ObjectInit(New Easychart.Finance.Objects.ImageObject().GetType, "FixedImage")
            End If

        Catch ex As Exception
            General.GenericErrorMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves as soon as a drawn object is completed, so new drawings are persisted right away.
    ''' </summary>
    Private Sub Manager_AfterCreateFinished(ByVal sender As Object, ByVal [Object] As Easychart.Finance.Objects.BaseObject) Handles Manager.AfterCreateFinished
        Save()
    End Sub
#End Region

#Region "Miscellaneous Events"

    ''' <summary>
    ''' After a skin is applied, hides the X axis on every area except "FML.VOL". It then gives the
    ''' first area holding a VOL or OI result a plain thousands-separated Y axis with no automatic
    ''' multiplier, so 1234567 shows as "1,234,567". The Exit Sub calls mean at most one area gets
    ''' this format.
    ''' </summary>
    Private Sub chart_AfterApplySkin(ByVal sender As Object, ByVal e As System.EventArgs) Handles chart.AfterApplySkin
        For Each area As FormulaArea In chart.Chart.Areas
            If area.Name <> "FML.VOL" Then
                area.AxisX.Visible = False
            End If
        Next
        For Each area As FormulaArea In chart.Chart.Areas
            For Each fda As FormulaData In area.FormulaDataArray
                If fda.ParentFormula.Name.StartsWith("VOL") Then
                    area.AxisY.MultiplyFactor = 1
                    area.AxisY.AutoMultiply = False
                    area.AxisY.Format = "0,0"

                    Exit Sub
                ElseIf fda.ParentFormula.Name.StartsWith("OI") Then
                    area.AxisY.MultiplyFactor = 1
                    area.AxisY.AutoMultiply = False
                    area.AxisY.Format = "0,0"

                    Exit Sub
                End If
            Next
        Next
    End Sub

    Sub ResetOrignalTemplate()
        cmdRestoreOriginal_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The order of checks matters. Escape first leaves design mode, and only when the chart is not
    ''' designing does Escape undo an area zoom. Ctrl+Z toggles the zoom. Any exception raised here
    ''' is silently discarded.
    ''' </summary>
    Private Sub frmChart_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.Escape And chart.Designing Then
                chart.Designing = False
                e.Handled = True
            ElseIf e.Control And e.KeyCode = Keys.Z Then
                If mbAreaZoomed = True Then
                    ResetZoomAll()
                Else
                    ZoomArea()
                End If
                e.Handled = True
            ElseIf e.Control And e.KeyCode = Keys.T Then
                Draw_TrendLine()
            ElseIf e.Control And e.KeyCode = Keys.R Then
                mnuReco_Click(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.P Then
                mnuPSNew_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Escape And mbAreaZoomed Then
                ResetZoomAll()
                e.Handled = True
            ElseIf e.KeyCode = Keys.Left And e.Control Then
                cmdPrev_Click(Nothing, Nothing)
                e.Handled = True
            ElseIf e.KeyCode = Keys.Right And e.Control Then
                cmdNext_Click(Nothing, Nothing)
                e.Handled = True
            ElseIf e.Control And e.KeyCode = Keys.H Then 'heiken ashi
                ' Ctrl+H swaps the MAIN formula for HA in each area that has it. The Exit For is
                ' needed because the collection being enumerated has just been changed.
                For Each fa As FormulaArea In chart.Chart.Areas
                    For Each ff As FormulaBase In fa.Formulas
                        If ff.FormulaName = "MAIN" Then
                            fa.Formulas.Remove(ff)
                            fa.Formulas.Add("HA")
                            Exit For
                        End If
                    Next
                Next

            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restores the formulas and area split stored by the last ZoomArea, clears the zoom flag and
    ''' re-enables the main form's options.
    ''' </summary>
    Private Sub ResetZoomAll()
        chart.DefaultFormulas = msFormulas
        chart.AreaPercent = msAreaSize
        mbAreaZoomed = False
        gfrmMain.EnableOptionsAfterZoomMode()
    End Sub

    ''' <summary>
    ''' Re-enables the main form's options only while zoomed, and leaves mbAreaZoomed unchanged.
    ''' </summary>
    Private Sub EnableCtrsDisabledForZoom()
        If mbAreaZoomed Then
            gfrmMain.EnableOptionsAfterZoomMode()
        End If
    End Sub

    ''' <summary>
    ''' Stores the current layout, then rebuilds the chart from the first MAIN area's formulas
    ''' joined with '#', plus a VOL area, weighted 9 to 1. If there is no MAIN area, the stored
    ''' values are still overwritten but zoom mode is not entered.
    ''' </summary>
    Private Sub ZoomArea()
        Try
            msAreaSize = chart.AreaPercent
            msFormulas = chart.DefaultFormulas
            For Each fa As FormulaArea In chart.Chart.Areas
                If fa.Name.IndexOf("MAIN") <> -1 Then
                    chart.DefaultFormulas = fa.FormulaToString("#"c) & ";VOL"
                    chart.AreaPercent = "9;1"
                    mbAreaZoomed = True
                    gfrmMain.DisableOptionsForZoomMode()
                    Exit For
                End If
            Next
        Catch ex As System.Exception
            General.GenericErrorMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a favourites subfolder, and adds the security to it only when the dialog
    ''' returns OK.
    ''' </summary>
    Private Sub mnuAddToFavourites_Click(sender As Object, e As EventArgs) Handles mnuAddToFavourites.Click
        Dim frmSubFolder As frmFavSubFolders
        frmSubFolder = New frmFavSubFolders
        frmSubFolder.lblStock.Text = SecurityName
        If frmSubFolder.ShowDialog() = DialogResult.OK Then
            General.AddToFavourite(SecurityName, SecuritySymbol, SecurityFilePath, frmSubFolder.msSubFolder)
        End If
        frmSubFolder.Dispose()
    End Sub
#End Region


#Region "download"
    ''' <summary>
    ''' Started on a worker thread, it re-posts itself to the UI thread with BeginInvoke and
    ''' returns, so the body always runs on the UI thread. It holds locks on chart and dmMeta, which
    ''' are released in reverse order in Finally.
    ''' </summary>
    Private Sub ThreadHandler()
        Dim dClose As Double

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

        Dim idp As IDataProvider
        idp = dmMeta.Item(SecuritySymbol)

        If Not idp Is Nothing Then
            SetIDPCycleBase(idp)

            Try
                ' Uses the last close and its change from the previous bar, so closes of 101.25
                ' and 100.50 give "Close: 101.25 [0.75]". Because Count - 2 must exceed 0, the
                ' change is shown only with at least three bars.
                dClose = idp("CLOSE")(idp.Count - 1)
                mdClose = dClose
                If idp.Count - 2 > 0 Then
                    Me.Text = SecuritySymbol & " - " & SecurityName & " - Close: " & Format$(dClose, "0.00") & " [" & Format$(dClose - idp("CLOSE")(idp.Count - 2), "0.00") & "]" & " - Date: " & Format(DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                Else
                    Me.Text = SecuritySymbol & " - " & SecurityName & " - Close: " & Format$(dClose, "0.00") & " - Date: " & Format(DateTime.FromOADate(idp("DATE")(idp.Count - 1)), msDateFormat)
                End If
            Catch ex As Exception
                ' If reading the last bars fails, the title falls back to just the symbol and
                ' name.
                Me.Text = SecuritySymbol & " - " & SecurityName
            End Try
        Else
            Me.Text = SecuritySymbol & " - " & SecurityName
        End If


        idp = Nothing
        Try
            chart.Show()
        Catch ex As System.Exception
        End Try

        chart.StockBars = chart.StockBars
        Finally
        Monitor.Exit(dmMeta)
        Monitor.Exit(chart)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the chart periodicity onto the provider's cycle base. Intraday also sets Repeat to
    ''' ChartDataInterval, so an interval of 15 gives 15-minute bars, and switches msDateFormat to
    ''' include the time. Other periodicities leave the provider unchanged.
    ''' </summary>
    Private Sub SetIDPCycleBase(ByRef idp As Easychart.Finance.DataProvider.IDataProvider)
        'the change to IDP occurring by default when using above metadataprovider was databars passed not matching the dates (greater number) 
        'as a result of the labels not matching the chart, it defaulted to showing the latest datebar, which was weekly
        'use the chart library's mapping mechanism, which fetches datebars based on year and month to break down daily data into weekly, monthly 

        If ChartDataPeriodicity = MetaStockTimeFrame.Daily Then
            idp.DataCycle.CycleBase = DataCycleBase.DAY
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Weekly Then
            idp.DataCycle.CycleBase = DataCycleBase.WEEK
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Intraday Then
            idp.DataCycle.CycleBase = DataCycleBase.MINUTE 'unlike MS csv data, minute bars are how the data is returned
            idp.DataCycle.Repeat = ChartDataInterval
            msDateFormat = "dd.MM.yyyy HH:mm"
        End If
    End Sub

    ''' <summary>
    ''' Only the intraday branch changes anything: it sets a minute cycle base and leaves Repeat as
    ''' it is.
    ''' </summary>
    Private Sub SetIDPCycleBaseFromDisplay(ByRef idp As Easychart.Finance.DataProvider.IDataProvider)
        'the change to IDP occurring by default when using above metadataprovider was databars passed not matching the dates (greater number) 
        'as a result of the labels not matching the chart, it defaulted to showing the latest datebar, which was weekly
        'use the chart library's mapping mechanism, which fetches datebars based on year and month to break down daily data into weekly, monthly 

        If ChartDataPeriodicity = MetaStockTimeFrame.Daily Then
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Weekly Then
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Monthly Then
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Quarterly Then
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Annual Then
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Intraday Then
            idp.DataCycle.CycleBase = DataCycleBase.MINUTE 'unlike MS csv data, minute bars are how the data is returned
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while a previous refresh thread is still running. Otherwise the caller blocks
    ''' for at most 5000 ms while the refresh thread runs. The reference is then cleared only if
    ''' the thread has finished.
    ''' </summary>
    Sub RefreshData()
        If Not t Is Nothing Then
            If t.IsAlive Then
                Exit Sub
            End If
        End If
        t = New System.Threading.Thread(AddressOf ThreadHandler)
        t.Priority = System.Threading.ThreadPriority.Normal
        t.Start()
        ' Because ThreadHandler only posts itself to the UI thread, the worker usually ends
        ' quickly and the Join returns. The chart update then runs when the UI message loop
        ' processes the posted call.
        t.Join(5000)
        If Not t.IsAlive Then t = Nothing
    End Sub
#End Region

#Region "Others"
    ''' <summary>
    ''' Shows the alert dialog modally for the current security and disposes it afterwards.
    ''' </summary>
    Private Sub mnuAddAlert_Click(sender As Object, e As EventArgs) Handles mnuAddAlert.Click
        Dim frm As New frmAlertData
        frm.Initialise(SecuritySymbol, SecurityName, SecurityFilePath)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Button1 toggles auto-refresh, with Tag "0" meaning off. The prompt takes minutes, default
    ''' 5.5, which converts to 330000 ms for Timer1. Later ticks then refresh the data because
    ''' bTimer1Load is already cleared. Blank or non-numeric input gives Val 0 and leaves refresh
    ''' off.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Button1.Tag = "0" Then
            Dim sMins As String = Easychart.Finance.Win.InputBox.ShowInputBox("Interval (mts): ", CStr(5.5))
            If Val(sMins) * 60 * 1000 >= 1 Then
                Button1.Tag = "1"
                Button1.ImageIndex = 1
                Timer1.Interval = Val(sMins) * 60 * 1000
                Timer1.Enabled = True
            End If
        Else
            Timer1.Enabled = False
            Button1.Tag = "0"
            Button1.ImageIndex = 0
        End If
    End Sub

    Public Sub SetScale(ByVal S As Easychart.Finance.ScaleType)
        chart.ScaleType = S
    End Sub
#End Region

    ''' <summary>
    ''' Puts a bitmap of the current chart on the clipboard.
    ''' </summary>
    Public Sub CopyToClipboard()
        Clipboard.SetDataObject(chart.GetBitmap(False, True))
    End Sub

    Private Sub mnuZoom_Click(sender As Object, e As EventArgs) Handles mnuZoom.Click
        ZoomArea()
    End Sub

    Private Sub mnuResetZoom_Click(sender As Object, e As EventArgs) Handles mnuResetZoom.Click
        ResetZoomAll()
    End Sub

    ''' <summary>
    ''' Runs before each skin is applied. Securities whose file path contains FOREX get a
    ''' four-decimal Y axis and all others get two, so 1.23456 shows as 1.2346 or 1.23.
    ''' </summary>
    Private Sub chart_BeforeApplySkin(ByVal sender As Object, ByVal fs As Easychart.Finance.FormulaSkin) Handles chart.BeforeApplySkin
        'set for FX
        'set BF number format display unless it has just been set dynamically to represent, say, shares rounded to a nearest integer in the absence of a range of numbers formatted to 2 dp
        If SecurityFilePath.ToUpper().Contains("FOREX") Then
            fs.AxisY.Format = "f4"
        Else
            fs.AxisY.Format = "f2"
        End If
    End Sub
End Class
