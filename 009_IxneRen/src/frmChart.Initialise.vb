' Opens a security's chart, configures it, and runs its menu actions. Initialise must run first:
' it reads registry-style settings, builds the data manager for the chart's directory and date
' range, and picks the periodicity, combo entries, title text and file watcher. It also sets the
' fields (SecurityFilePath, SecuritySymbol, dmMeta, ChartDataInterval, OriginalChartDataInterval,
' msDateTo) that the menu handlers and the periodicity combo read later. Selecting a combo entry,
' either directly or through ChangePeriodicityHotkey or ResetOriginalInterval, raises
' cboPeriodicity_SelectedIndexChanged, which changes the chart cycle and redraws the title.
' Disposing the form stops the watcher and takes the form out of the shared chart collection.
Imports Easychart.Finance
Imports Easychart.Finance.Win
Imports Easychart.Finance.Objects
Imports Easychart.Finance.DataProvider
Imports BELRATO

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form
#Region "Declarations"
#End Region
    ''' <summary>
    ''' Sorts the security's records and rewrites its first and last dates, then disposes the form,
    ''' so the user must reopen the chart to see the repaired data. Any exception is swallowed, and
    ''' in that case the form stays open.
    ''' </summary>
    Private Sub mnuRepairChartData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRepairChartData.Click
        Try
            MsgBox("After the data is repaired, the chart will automatically close. Open the chart once again to view the correct data.", MsgBoxStyle.OkOnly, General.LicensedTo())
            Dim oMLWriter As New METALIBLib.MLWriter
            Dim oMLReg As New METALIBLib.MLRegistration

            ' Registration is set before the directory is opened; the writer calls below run in a
            ' fixed open, sort, write, close order.
            oMLReg.SetRegistrationInfo("<LICENSEE>", "<SERIAL_NUMBER>")
            oMLWriter.OpenDirectory(SecurityFilePath)
            oMLWriter.OpenSecurityBySymbol(SecuritySymbol)
            Call oMLWriter.SortEx()
            Call oMLWriter.WriteFirstLastDate(0, 0)
            Call oMLWriter.CloseSecurity()
            Call oMLWriter.CloseDirectory()
            oMLReg = Nothing
            ' Disposing raises frmChart_Disposed, which disables the watcher and removes this form
            ' from the chart collection.
            Me.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub mnuShowFilename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowFilename.Click
        ' SecurityFilename is assigned only in Initialise, inside the OS version check, so on
        ' older systems this shows an empty name.
        MsgBox("Filename of this chart is: " & Me.SecurityFilename)
    End Sub
#Region "Analysis Menu"
    Private Sub mnuMoneyFlowIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoneyFlowIndicator.Click
        AddIndicator("MFI", True, 14, "MAIN")
    End Sub
    Private Sub mnuTM510_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTM510.Click
        ' When AddAdvisor reports False, the formula of the same name is deleted from the MAIN
        ' area.
        If AddAdvisor("TEJIMANDIIDNEW") = False Then Me.DeleteFormula("MAIN", -1, "TEJIMANDIIDNEW")
    End Sub
    Private Sub mnuBackTestSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackTestSystem.Click
        Dim frm As New frmBackTestSystem
        ' The data window is hidden for as long as the modal back-test dialog is open and is
        ' restored after it closes and is disposed.
        General.HideDataWindow()
        frm.Initialise(Me.SecuritySymbol, Me.SecurityFilePath)
        frm.ShowDialog()
        frm.Dispose()
        General.ShowDataWindow()
    End Sub
    Private Sub mnuAddMACD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddMACD.Click
        AddIndicator("MACD", True, 0, "MAIN")
    End Sub
    Private Sub mnuAddRSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddRSI.Click
        AddIndicator("RSI", True, 0, "MAIN")
    End Sub
    Private Sub mnuAddStochastic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddStochastic.Click
        AddIndicator("Stochastic", True, 5, "MAIN")
    End Sub
    Private Sub mnu52wHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu52wHigh.Click
        ' The global overlay name holds "H52" only for the duration of AddIndicator and is then
        ' cleared, so later indicator adds don't see it.
        General.gsOverlayFormulaName = "H52"
        AddIndicator("H52", False, 5, "MAIN")
        General.gsOverlayFormulaName = ""
    End Sub
    Private Sub mnu52WLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu52WLow.Click
        ' Same pattern as the 52-week high, with "L52" set only during the call.
        General.gsOverlayFormulaName = "L52"
        AddIndicator("L52", False, 5, "MAIN")
        General.gsOverlayFormulaName = ""
    End Sub
#End Region
    Private Sub frmChart_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Stops file change events first, so a watcher event can't reach a form that is being torn
        ' down.
        If Not FileSystemWatcher1 Is Nothing Then Me.FileSystemWatcher1.EnableRaisingEvents = False
        General.RemoveChartFormFromCollection(Me)

        Try
            ' When no MDI child remains active, the comment toolbar button and menu are disabled.
            ' Failures while touching the main form are ignored.
            If Main.gfrmMain.ActiveMdiChild Is Nothing Then
                Main.gfrmMain.tbbComment.Enabled = False
                Main.gfrmMain.mnuComment.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns -1 if building the data manager throws. Otherwise it ends without an explicit
    ''' Return, so the Integer result is 0. ChartDataPeriodicity is read but not assigned here, so
    ''' it must be set before the call.
    ''' </summary>
    Public Function Initialise(ByVal sFilename As String, ByVal sSymbol As String, ByVal sDateFrom As String, ByVal sDateTo As String, ByVal sStockGroup As String, ByVal bGroupIsFav As Boolean, _
                                    ByVal sToTime As String) As Integer

        Dim lRet As Integer = 0
        Dim i As Integer
        ' Resets intraday mode and the time window before the data cycle is chosen below.
        chart.IntradayChart = False
        chart.StartTime = Date.MinValue
        chart.EndTime = Date.MinValue

        msStockGroup = sStockGroup
        mbGroupIsFav = bGroupIsFav
        msDateFrom = sDateFrom
        msDateTo = sDateTo


        'Menuitems
        Dim bIntradayActive As Boolean = CBool(GetKeyValue("IntradayActive", "") = "1") Or CBool(GetKeyValue("CommodityIntradayActive", "") = "1")
        ' Intraday availability only makes the back-test item visible. The admin check that
        ' follows runs later and hides it again for non-admin users.
        If bIntradayActive = True Then
            mnuBackTestSystem.Visible = True
        End If
        If Main.gbAdminMode = True Then
            mnuAdmin.Visible = True
            mnuTest.Visible = True
            mnuAL1Text.Visible = True
            mnuAL2Text.Visible = True
            mnuAL3Text.Visible = True
        Else
            ' For non-admin users, MenuItem10 and the back-test item are hidden, whatever the
            ' intraday settings are.
            MenuItem10.Visible = False
            mnuBackTestSystem.Visible = False
        End If


        sSymbol = General.RemoveUnPrintableChars(sSymbol)

        msSavePath = sFilename

        ' The save folder is the data directory plus "PASave", for example "C:\Data" becomes
        ' "C:\Data\PASave\". The second Dir check tells whether MkDir actually produced the
        ' folder.
        If msSavePath.EndsWith("\") = False Then msSavePath &= "\"
        msSavePath &= "PASave"
        If Dir(msSavePath, FileAttribute.Directory) = "" Then MkDir(msSavePath)
        If Dir(msSavePath, FileAttribute.Directory) = "" Then
            MsgBox("Could not create 'save' directory. Studies may not be saved!", , General.LicensedTo())
        End If

        msSavePath &= "\"

        ' The object manager is created once and reused if Initialise runs again on the same form.
        If Manager Is Nothing Then
            Manager = New ObjectManager(chart, pg, toolpanel, ObjectTree)
        End If


        ' "N" gives a normal scale, "L" gives logarithmic, and any other stored value gives
        ' arithmetic-logarithm. "N" is passed as the fallback.
        Select Case General.GetKeyValue("ChartScale", "N")
            Case "N" : chart.ScaleType = Easychart.Finance.ScaleType.Normal
            Case "L" : chart.ScaleType = Easychart.Finance.ScaleType.Logarithm
            Case Else : chart.ScaleType = Easychart.Finance.ScaleType.ArithmeticLogarithm
        End Select

        SecurityFilePath = sFilename
        SecuritySymbol = sSymbol
        lblDir.Text = SecurityFilePath

        If msStockGroup <> "" Then
            ' A leading "*" marks a scanner formula name. The name without the "*" is looked up in
            ' the Scanner table, and its ScannerName becomes the group label. If no row matches,
            ' the label keeps its previous text.
            If msStockGroup.StartsWith("*") Then
                Dim sSql As String = "SELECT * FROM Scanner WHERE ScannerFormulaName = ?"
                Dim oCon As New OleDbConnection(Main.gsConStr)
                oCon.Open()
                Dim oCmd As New OleDbCommand(sSql, oCon)
                oCmd.Parameters.AddWithValue("ScannerFormulaName", msStockGroup.Substring(1))
                ' CloseConnection ties the connection's lifetime to the reader, so closing the
                ' reader below also closes the connection.
                Dim oDR As OleDbDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
                If oDR.Read Then
                    lblGrp.Text = DataLibrary.GetColumnValue(oDR, "ScannerName")
                End If
                oDR.Close()
            Else
                lblGrp.Text = msStockGroup
            End If
        End If


        Try
            If Not dmMeta Is Nothing Then
                dmMeta = Nothing
            End If

            ' The date range spans whole days: the from-date starts at 00:00 and the to-date ends
            ' at 23:59.
            dmMeta = New MSDataManager(sFilename)
            CType(dmMeta, MSDataManager).FromDate = DateLibrary.ConvertDateInternalToVB(sDateFrom, "00:00")
            CType(dmMeta, MSDataManager).ToDate = DateLibrary.ConvertDateInternalToVB(sDateTo, "23:59")
            With dmMeta
                Metastock.GetSecurityInformation(dmMeta, sFilename, SecuritySymbol, SecurityName, , , , ChartDataInterval)
                ' The interval read from the file is kept separately; the periodicity handler
                ' refuses any combo choice smaller than it.
                OriginalChartDataInterval = ChartDataInterval
            End With

            chart.DataManager = dmMeta
            chart.Symbol = SecuritySymbol

        Catch ex As Exception
            Call General.GenericErrorMessage(ex, "")
            Return -1
        End Try
        ' dp is the data provider for this symbol; its cycle base is set to match the chart cycle
        ' below.
        Dim dp As IDataProvider = dmMeta.Item(SecuritySymbol)

        'Set chart periodicity
        mbIntraday = False
        If ChartDataPeriodicity = MetaStockTimeFrame.Daily Then
            chart.CurrentDataCycle = DataCycle.Day
            dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Day
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Weekly Then
            chart.CurrentDataCycle = DataCycle.Week
            dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Week
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Monthly Then
            chart.CurrentDataCycle = DataCycle.Month
            dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Month
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Quarterly Then
            chart.CurrentDataCycle = DataCycle.Quarter
            dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Quarter
        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Yearly Then
            chart.CurrentDataCycle = DataCycle.Year
            dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Year

        ElseIf ChartDataPeriodicity = MetaStockTimeFrame.Intraday Then
            ' In intraday mode, the chart cycle is minutes repeated by the file's interval, for
            ' example 15 gives 15-minute bars.
            mbIntraday = True
            chart.CurrentDataCycle = DataCycle.Minute
            chart.CurrentDataCycle.Repeat = ChartDataInterval

            'Remove all items from the combo
            cboPeriodicity.Items.Clear()

            ' Every file fills the combo. lRet ends as the index of the PeriodicityDisplayID
            ' entry equal to the file's interval, or 0 if none matches.
            For i = 0 To UBound(PeriodicityDisplayID)
                ' If PeriodicityDisplayID entry 3 holds 15 and the file interval is 15, lRet
                ' becomes 3. With no match, lRet stays 0 and the first entry is selected.
                If ChartDataInterval = PeriodicityDisplayID(i).Value Then
                    lRet = i
                End If
                cboPeriodicity.Items.Add(PeriodicityDisplayID(i).Text)
            Next
            ' Setting SelectedIndex raises cboPeriodicity_SelectedIndexChanged, which reapplies
            ' the cycle for the chosen entry.
            cboPeriodicity.SelectedIndex = lRet


            dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Minute

            dp.DataCycle.Repeat = ChartDataInterval
            msDateFormat = "dd.MM.yyyy HH:mm"
        End If
        ' For end-of-day data, the combo index is fixed by periodicity (0 daily through 4 yearly).
        ' Button1 is enabled only for intraday charts.
        Select Case ChartDataPeriodicity
            Case MetaStockTimeFrame.Daily
                cboPeriodicity.SelectedIndex = 0
                Me.Button1.Enabled = False
            Case MetaStockTimeFrame.Intraday
                Me.Button1.Enabled = True
            Case MetaStockTimeFrame.Weekly
                cboPeriodicity.SelectedIndex = 1
                Button1.Enabled = False
            Case MetaStockTimeFrame.Monthly
                cboPeriodicity.SelectedIndex = 2
                Button1.Enabled = False
            Case MetaStockTimeFrame.Quarterly
                cboPeriodicity.SelectedIndex = 3
                Button1.Enabled = False
            Case MetaStockTimeFrame.Yearly
                cboPeriodicity.SelectedIndex = 4
                Button1.Enabled = False
            Case Else
                Me.Button1.Enabled = False
        End Select

        ' The path check ignores case, so any directory containing NSEDELIVERYDATA gets the fixed
        ' formulas OI, MAIN and VOL. Other paths use the stored override, which may be empty.
        If Me.SecurityFilePath.ToUpper.Contains("NSEDELIVERYDATA") Then
            chart.DefaultFormulas = "OI;MAIN;VOL"
        Else
            chart.DefaultFormulas = GetKeyValue("OverrideDefaultFormulas", "")
        End If

        ' On one named workstation, the "#DISPLAY_1001" token is removed from the default formula
        ' list.
        If System.Windows.Forms.SystemInformation.ComputerName = "DEVWORKSTATION1" Then
            chart.DefaultFormulas = chart.DefaultFormulas.Replace("#DISPLAY_1001", "")
        End If


        ' A stored "1" for CursorPointer turns the cross cursor off; any other value leaves it on.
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
        Timer1.Enabled = True
        Dim dblCurrentPrice As Double

        'Set the title bar text
        If Not dp Is Nothing Then
            ' A nonzero Count converts to True. The change in brackets needs Count above 2, so
            ' with 3 closes of 100, 102, 105 the title shows "Close: 105.00 [3.00]". With exactly
            ' 2 bars, no change is shown.
            If dp.Count Then
                dblCurrentPrice = dp("CLOSE")(dp.Count - 1)
                If dp.Count - 2 > 0 Then
                    Me.Text = SecuritySymbol & " - " & Me.SecurityName & " - Close: " & _
                        Format(dblCurrentPrice, "0.00") & " [" & Format(dblCurrentPrice - dp("CLOSE")(dp.Count - 2), "0.00") & "] - Date: " & _
                        Format(Date.FromOADate(dp("DATE")(dp.Count - 1)), msDateFormat)
                Else
                    Me.Text = SecuritySymbol & " - " & Me.SecurityName & " - Close: " & _
                        Format(dblCurrentPrice, "0.00") & " - Date: " & _
                        Format(Date.FromOADate(dp("DATE")(dp.Count - 1)), msDateFormat)
                End If
            Else
                Me.Text = SecuritySymbol & " - " & Me.SecurityName
            End If
        Else
            Me.Text = SecuritySymbol & " - " & Me.SecurityName
        End If
        dp = Nothing
        ' mdClose stays 0 when the provider is missing or empty.
        mdClose = dblCurrentPrice

        Dim os As OperatingSystem = Environment.OSVersion
        ' The watcher is created only when the OS major version is 5 or higher. It watches the
        ' data directory, filtered to this symbol's data file, for size and last-write changes.
        If os.Version.Major >= 5 Then
            FileSystemWatcher1 = New System.IO.FileSystemWatcher
            FileSystemWatcher1.Path = System.IO.Path.GetFullPath(sFilename)
            ' LookupDataFile resolves the symbol to its data file, and only the file name part is
            ' kept as the watcher filter.
            SecurityFilename = System.IO.Path.GetFileName(CType(dmMeta, MSDataManager).LookupDataFile(SecuritySymbol, Nothing))
            FileSystemWatcher1.Filter = SecurityFilename
            FileSystemWatcher1.NotifyFilter = FileSystemWatcher1.NotifyFilter Or IO.NotifyFilters.Size Or IO.NotifyFilters.LastWrite
            FileSystemWatcher1.EnableRaisingEvents = True
        End If

        ToolTip1.SetToolTip(btnClose, "Close this area")

        Main.gfrmMain.EnableDisableCommentButton(Me.SecuritySymbol, Me.SecurityFilePath)


        ' The chart takes the shared stats-window flags. A focus failure, such as when the form
        ' isn't shown yet, is ignored.
        chart.StatsWindowFlags = gsStatsWindowFlags
        Try
            chart.Focus()
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Lets other code run the same action as the Add Alert menu item, passing no sender or event
    ''' arguments.
    ''' </summary>
    Public Sub AddAlert()
        mnuAddAlert_Click(Nothing, Nothing)
    End Sub
    Private Sub mnuPSNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPSNew.Click
        Dim ldate As MetaStockTimeFrame
        Dim frm As New frmPraticalSheet
        ' The combo entry's PeriodicityDisplay value 1–5 maps to daily through yearly. Any other
        ' value falls back to daily.
        Select Case General.PeriodicityDisplay(cboPeriodicity.SelectedIndex).Value
            Case 1
                ldate = MetaStockTimeFrame.Daily
            Case 2
                ldate = MetaStockTimeFrame.Weekly
            Case 3
                ldate = MetaStockTimeFrame.Monthly
            Case 4
                ldate = MetaStockTimeFrame.Quarterly
            Case 5
                ldate = MetaStockTimeFrame.Yearly
            Case Else
                ldate = MetaStockTimeFrame.Daily
        End Select

        frm.Init(SecuritySymbol, Me.SecurityName, Me.SecurityFilename, Me.SecurityFilePath, chart, ldate, Me.msDateTo)

        frm.ShowDialog()
        frm.Dispose()
    End Sub
    Private Sub mnuPSView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPSView.Click
        Dim frm As New frmPraticalSheetMain
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    Public Sub ChangePeriodicityHotkey(ByVal cp As MetaStockTimeFrame)
        ' Hotkeys do nothing on intraday charts. On others, setting SelectedIndex raises the
        ' periodicity handler, which does the actual switch.
        If Me.ChartDataPeriodicity = MetaStockTimeFrame.Intraday Then Exit Sub

        ' A combo with a single entry means periodicity changes are blocked.
        If Me.cboPeriodicity.Items.Count = 1 Then
            'Intraday not enabled - disallow changing periodicity
        Else
            If cp = MetaStockTimeFrame.Daily Then
                cboPeriodicity.SelectedIndex = 0
            ElseIf cp = MetaStockTimeFrame.Weekly Then
                cboPeriodicity.SelectedIndex = 1
            ElseIf cp = MetaStockTimeFrame.Monthly Then
                cboPeriodicity.SelectedIndex = 2
            ElseIf cp = MetaStockTimeFrame.Quarterly Then
                cboPeriodicity.SelectedIndex = 3
            ElseIf cp = MetaStockTimeFrame.Yearly Then
                cboPeriodicity.SelectedIndex = 4
            End If
        End If

    End Sub
    ''' <summary>
    ''' Selects the first combo entry whose PeriodicityDisplayID value equals nInterval. If none
    ''' matches, the selection is left unchanged.
    ''' </summary>
    Private Sub ResetOriginalInterval(ByVal nInterval As Integer)
        Dim i As Integer

        'Find interval in combo
        For i = 0 To cboPeriodicity.Items.Count - 1
            If PeriodicityDisplayID(i).Value = nInterval Then

                cboPeriodicity.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Applies the selected combo entry to the chart and the data provider, then rebuilds the title
    ''' bar from the latest bars.
    ''' </summary>
    Private Sub cboPeriodicity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPeriodicity.SelectedIndexChanged
        Dim nInterval As Integer
        Dim dp As IDataProvider = Nothing

        If Not dmMeta Is Nothing Then
            dp = dmMeta(SecuritySymbol)
        End If
        If Me.ChartDataPeriodicity = MetaStockTimeFrame.Intraday Then
            chart.StockBars = ID_STOCKBARS
            nInterval = PeriodicityDisplayID(cboPeriodicity.SelectedIndex).Value
            'Intraday
            If nInterval < Me.OriginalChartDataInterval Then
                'Reset to original interval
                ResetOriginalInterval(Me.OriginalChartDataInterval)
                Exit Sub
            ElseIf nInterval = 1000 Then
                'Tick
                Me.ChartDataInterval = 1000
                chart.CurrentDataCycle = DataCycle.Day
                chart.CurrentDataCycle.Repeat = 1

            Else
                'Minutes
                Me.ChartDataInterval = nInterval
                chart.CurrentDataCycle = DataCycle.Minute
                chart.CurrentDataCycle.Repeat = nInterval
            End If
        Else
            ' End-of-day charts show 200 bars; intraday charts use ID_STOCKBARS instead.
            chart.StockBars = 200
            'EOD
            Select Case General.PeriodicityDisplay(cboPeriodicity.SelectedIndex).Value
                Case 1 'TimeFrame period
                    chart.CurrentDataCycle = DataCycle.Day
                    dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Day
                Case 2 'TimeFrame period
                    chart.CurrentDataCycle = DataCycle.Week
                    dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Week
                Case 3 'TimeFrame period
                    chart.CurrentDataCycle = DataCycle.Month
                    dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Month
                Case 4 'TimeFrame period
                    chart.CurrentDataCycle = DataCycle.Quarter
                    dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Quarter
                Case 5 'TimeFrame period
                    chart.CurrentDataCycle = DataCycle.Year
                    dp.DataCycle.CycleBase = Easychart.Finance.DataCycleBase.Year
            End Select
        End If
        If Not dp Is Nothing Then
            ' For intraday charts, the provider's repeat is set to the chosen interval after the
            ' cycle base is updated.
            SetIDPCycleBaseFromDisplay(dp)
            If Me.ChartDataPeriodicity = MetaStockTimeFrame.Intraday Then
                dp.DataCycle.Repeat = nInterval
            End If

            'Set the title bar text
            If dp.Count Then
                Dim dblCurrentPrice As Double = dp("CLOSE")(dp.Count - 1)
                If dp.Count - 2 > 0 Then
                    Me.Text = SecuritySymbol & " - " & Me.SecurityName & " - Close: " & _
                        Format(dblCurrentPrice, "0.00") & " [" & Format(dblCurrentPrice - dp("CLOSE")(dp.Count - 2), "0.00") & "] - Date: " & _
                        Format(Date.FromOADate(dp("DATE")(dp.Count - 1)), msDateFormat)
                Else
                    Me.Text = SecuritySymbol & " - " & Me.SecurityName & " - Close: " & _
                        Format(dblCurrentPrice, "0.00") & " - Date: " & _
                        Format(Date.FromOADate(dp("DATE")(dp.Count - 1)), msDateFormat)
                End If
            Else
                Me.Text = SecuritySymbol & " - " & Me.SecurityName
            End If
            dp = Nothing
        Else
            Me.Text = SecuritySymbol & " - " & Me.SecurityName
        End If
    End Sub


    ''' <summary>
    ''' Applies defaults as each drawing object starts to be created. Percent-style Fibonacci lines
    ''' get fixed split levels, images take the currently selected file, regressions use 0.7, labels
    ''' stick to the top with zero height, and price lines are drawn in blue.
    ''' </summary>
    Private Sub Manager_AfterCreateStart(ByVal sender As Object, ByVal [Object] As Easychart.Finance.Objects.BaseObject) Handles Manager.AfterCreateStart
        If TypeOf [Object] Is FibonacciLineObject Then
            Dim obj As FibonacciLineObject = [Object]
            If obj.ObjectType.InitMethod = "InitPercent" Then
                obj.Split = New Single() {0, 0.236, 0.382, 0.5, 0.618, 1}
            End If

        ElseIf TypeOf [Object] Is Easychart.Finance.Objects.ImageObject Then
            Dim o As ImageObject = [Object]
            o.ImageFile = SelectedImageFile
        ElseIf TypeOf [Object] Is Easychart.Finance.Objects.LinearRegressionObject Then
            Dim o As LinearRegressionObject = [Object]
            o.Percentage = 0.7
        ElseIf TypeOf [Object] Is Easychart.Finance.Objects.LabelObject Then
            Dim o As LabelObject = [Object]
            o.StickAlignment = StickAlignment.Top
            o.StickHeight = 0
        ElseIf TypeOf [Object] Is Easychart.Finance.Objects.PriceLineObject Then
            Dim o As PriceLineObject = [Object]
            o.LinePen.Color = Drawing.Color.Blue
            o.ObjectFont.TextBrush.Color = Drawing.Color.Blue
        End If
    End Sub
    Private Sub mnuAddOIChangePercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddOIChangePercent.Click
        AddIndicator("OIChangeP", True, 5, "MAIN")
    End Sub
    Private Sub mnuAL1Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAL1Text.Click
        If Me.SelectedObject Is Nothing Then Exit Sub
        ' The exact type must match, so objects of types derived from LabelObject are not handled.
        If Me.SelectedObject.GetType Is (New LabelObject).GetType Then
            Dim frm As New frmPraticalSheet
            Dim ldate As MetaStockTimeFrame
            Select Case General.PeriodicityDisplay(cboPeriodicity.SelectedIndex).Value
                Case 1
                    ldate = MetaStockTimeFrame.Daily
                Case 2
                    ldate = MetaStockTimeFrame.Weekly
                Case 3
                    ldate = MetaStockTimeFrame.Monthly
                Case 4
                    ldate = MetaStockTimeFrame.Quarterly
                Case 5
                    ldate = MetaStockTimeFrame.Yearly
                Case Else
                    ldate = MetaStockTimeFrame.Daily
            End Select
            ' The practical-sheet form is initialised but not shown. Its first-line text is copied
            ' into the selected label, which is made bold and redrawn before the form is disposed.
            frm.Init(SecuritySymbol, Me.SecurityName, Me.SecurityFilename, Me.SecurityFilePath, chart, ldate, Me.msDateTo)

            With CType(SelectedObject, LabelObject)
                .LabelFont.TextFont = New Font(.LabelFont.TextFont, FontStyle.Bold)
                .Text = frm.txtLine1.Text
            End With

            chart.NeedRedraw()

            frm.Dispose()
        End If
    End Sub
End Class
