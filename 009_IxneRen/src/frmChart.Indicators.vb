' Adds technical indicators, drawing tools and navigation to the chart form, and clears or saves
' its views. AddIndicator is the shared path for indicator menus: it builds a formula string from
' the indicator type and the values the user enters. It then either gives the formula its own new
' FormulaArea, prepended to chart.DefaultFormulas, or appends it to the first area whose name
' contains the requested area name. Other handlers remove drawing objects held by Manager, and
' swap chart.DefaultFormulas and AreaPercent between stored keys. LoadStockInFolder steps to the
' neighbouring security in the current folder, group, favourites or scanner list and reloads it
' through Initialise. The file watcher calls RefreshData when the open security's data file
' changes.
#Region " Imports "

Imports EasyChart.Finance
Imports EasyChart.Finance.DataProvider
Imports BELRATO
Imports System.IO
Imports System.Text
Imports EasyChart.Win.Controls
Imports EasyChart.Finance.Objects
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports EasyChart.Finance.Scripting
Imports System.Data
Imports Newtonsoft.Json

#End Region

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns bProceed, which becomes False only on a non-numeric period or a duplicate overlay.
    ''' Cancelling any prompt with an empty answer leaves it True but adds nothing, and so does
    ''' finding no matching area. An exception is reported through GenericErrorMessage, and the
    ''' current bProceed is still returned.
    ''' </summary>
    Private Function AddIndicator(ByVal sType As String, Optional ByVal bAddNewArea As Boolean = False, Optional ByVal nDefaultPeriod As Integer = 5, Optional ByVal sChartArea As String = "MAIN") As Boolean

        Dim bProceed As Boolean = True

        Dim area As FormulaArea
        Dim inputtext As String
        Dim sFormula As String
        Try

            ' A leading "#" means the rest of the string is used verbatim as the formula, and it
            ' always goes into a new area: "#MA(10)" adds "MA(10)" in its own pane.
            If sType.StartsWith("#") = False Then
                ' Types in this list either take fixed multi-argument prompts below or take no
                ' parameters. Any other type gets a single period prompt seeded with
                ' nDefaultPeriod.
                If sType.ToUpper <> gsOverlayFormulaName.ToUpper And sType.ToUpper <> "PTTRADER" And sType.ToUpper <> "MACD" And sType.ToUpper <> "RSI" And sType.ToUpper() <> "TEJIMANDIIDNEW" And sType.ToUpper <> "MACDHIST" And sType.ToUpper <> "SR" And sType.ToUpper <> "AREABB" And sType.ToUpper <> "SAR" And sType.ToUpper <> "ASI" And sType.ToUpper <> "WAD" And sType.ToUpper <> "OI" And sType.ToUpper <> "OICHANGE" And sType.ToUpper <> "OICHANGEP" And sType.ToUpper <> "OIOSC" And sType.ToUpper <> "AREABB" Then

                    ' For sType "EMA" and an entry of 20, the formula becomes "EMA(20)". The entry
                    ' is trimmed but otherwise passed through as typed.
                    inputtext = Easychart.Finance.Win.InputBox.ShowInputBox("Period:", nDefaultPeriod.ToString)
                    If inputtext = "" Then
                        Exit Try
                    Else
                        ' IsNumeric also accepts decimals and signs, so "7.5" reaches the formula
                        ' unchanged as "X(7.5)".
                        If Not IsNumeric(inputtext) Then
                            MsgBox("Please enter a numeric value.", MsgBoxStyle.OkOnly, LicensedTo)
                            bProceed = False
                            Exit Try
                        End If
                    End If

                    sFormula = sType & "(" & inputtext.Trim & ")"
                Else
                    ' Three prompts with defaults 26, 12 and 9 produce "MACD(26,12,9)". sType
                    ' itself is rewritten here, so later comparisons against sType see the string
                    ' with its arguments.
                    If sType.ToUpper() = "MACD" Then
                        Dim nLong As String = 
                            EasyChart.Finance.Win.InputBox.ShowInputBox("Long Period MA", "26")
                        If nLong = "" Then Exit Try
                        Dim nShort As String = 
                            EasyChart.Finance.Win.InputBox.ShowInputBox("Long Period MA", "12")
                        If nShort = "" Then Exit Try
                        Dim nSign As String = 
                            EasyChart.Finance.Win.InputBox.ShowInputBox("Signal", "9")
                        If nSign = "" Then Exit Try
                        sType = sType & "(" & nLong & "," & nShort & "," & nSign & ")"
                        sFormula = sType
                    ElseIf sType.ToUpper() = "MACDHIST" Then
                        Dim nLong As String = 
                            EasyChart.Finance.Win.InputBox.ShowInputBox("Long Period MA", "26")
                        If nLong = "" Then Exit Try
                        Dim nShort As String = 
                            EasyChart.Finance.Win.InputBox.ShowInputBox("Long Period MA", "12")
                        If nShort = "" Then Exit Try
                        Dim nSign As String = 
                            EasyChart.Finance.Win.InputBox.ShowInputBox("Signal", "9")
                        If nSign = "" Then Exit Try
                        sType = sType & "(" & nLong & "," & nShort & "," & nSign & ")"
                        sFormula = sType
                    ElseIf sType.ToUpper() = "AREABB" Then
                        Dim nLong As String = 
                            EasyChart.Finance.Win.InputBox.ShowInputBox("Simple MA days", "10")
                        If nLong = "" Then Exit Try
                        Dim nShort As String = 
                            EasyChart.Finance.Win.InputBox.ShowInputBox("Std. Deviation", "2")
                        If nShort = "" Then Exit Try
                        sType = sType & "(" & nLong & "," & nShort & ")"
                        sFormula = sType
                    ElseIf sType.ToUpper() = "RSI" Then
                        Dim period As String = 
                            EasyChart.Finance.Win.InputBox.ShowInputBox("Period", "9")
                        If period = "" Then Exit Try
                        sType = sType & "(" & period & ",1)"
                        sFormula = sType
                        Dim ans As MsgBoxResult
                        ans = MsgBox("Do you wish to overlap RSI for another period?",
                                     MsgBoxStyle.YesNo)
                        If ans = MsgBoxResult.Yes Then
                            period = EasyChart.Finance.Win.InputBox.ShowInputBox("Period",
                                                                                 "14")
                            If period <> "" Then
                                sType = "RSI"
                                sType = sType & "(" & period & ",2)"
                                sFormula = sFormula & "#" & sType
                            End If
                        End If
                    Else
                        ' The remaining listed types, such as SAR, SR, ASI, WAD, OI or the overlay
                        ' formula name, are used bare, with no argument list.
                        sFormula = sType
                    End If
                End If
            Else
                'Some simple conventions to add to forumla area
                sFormula = sType.Substring(1)
                ' The flag is forced here, so a "#" formula ignores the caller's bAddNewArea and
                ' sChartArea.
                bAddNewArea = True
            End If

            ' A new area is built and bound, then added to the chart. The index that Areas.Add
            ' returns is used to bind it again through the chart. The formula is put in front of
            ' DefaultFormulas with ";", so adding "ADX(14)" to "A;B" gives "ADX(14);A;B".
            If bAddNewArea Then
                area = New FormulaArea(New EasyChart.Finance.FormulaChart)
                area.AddFormula(sFormula)
                area.Bind()

                Dim n = chart.Chart.Areas.Add(area)
                chart.Chart(n).Bind()
                chart.DefaultFormulas =
                    sFormula & ";" &
                    chart.DefaultFormulas
            Else
                ' The area match is a substring test on the area name, and the loop stops at the
                ' first match. With the default "MAIN", any area whose name contains MAIN
                ' qualifies.
                For Each area In chart.Chart.Areas
                    If area.Name.IndexOf(sChartArea) <> -1 Then

                        ' For overlay-style types the area's current formula lines are scanned. If
                        ' any line already contains sType, nothing is added and False is returned.
                        ' The type test here ignores case, but Contains on the line is
                        ' case-sensitive.
                        If sType.ToUpper() = gsOverlayFormulaName.ToUpper() Or
                                sType.ToUpper() = "PTTRADER" Or
                                sType.ToUpper() = "TEJIMANDIIDNEW" Or
                                sType.ToUpper() = "SR" Or
                                sType.ToUpper() = "AREABB" Or
                                sType.ToUpper() = "SAR" Then
                            Dim sLine As String
                            Dim arrLines() As String = area.FormulaToStrings()
                            For Each sLine In arrLines
                                If sLine.Contains(sType) Then
                                    bProceed = False
                                    Exit Try
                                End If
                            Next
                        End If

                        area.AddFormula(sFormula)
                        area.Bind()

                        ' The three flags make the chart control rebind its formulas, redraw and
                        ' refresh, so the appended formula appears without a reload.
                        chart.NeedRebind(True)
                        chart.NeedRedraw()
                        chart.NeedRefresh()
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            GenericErrorMessage(ex, "")
        End Try
        Return bProceed
    End Function


    ''' <summary>
    ''' Moving averages go onto the area matching "MAIN", and the period prompt starts at 5 because
    ''' nDefaultPeriod is left at its default.
    ''' </summary>
    Private Sub mnuAddSMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddSMA.Click
        AddIndicator("MA", False)
    End Sub

    Private Sub mnuAddEMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddEMA.Click
        AddIndicator("EMA", False)
    End Sub

    Private Sub mnuAddWMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddWMA.Click
        AddIndicator("WMA", False)
    End Sub

    Private Sub mnuAddSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddSR.Click
        AddIndicator("SR", False)
    End Sub

    Private Sub mnuAddBB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddBB.Click
        AddIndicator("AreaBB", False)
    End Sub

    ''' <summary>
    ''' Walks Manager.Objects from the last index down to 0, so a removal never shifts an index not
    ''' yet visited. The cleared layout is then redrawn and saved.
    ''' </summary>
    Public Sub DeleteAllStudies()
        Dim Obj As EasyChart.Finance.Objects.BaseObject

        For x As Integer = ((Manager.Objects.Count - 1)) To 0 Step -1
            Obj = Manager.Objects(x)
            Manager.Objects.Remove(Obj)
        Next

        chart.NeedRedraw()
        Me.Save()
    End Sub

    ''' <summary>
    ''' Same backward removal as DeleteAllStudies but without Save. LoadStockInFolder uses it so the
    ''' old security's drawings are dropped from the screen before a new one is loaded.
    ''' </summary>
    Public Sub DeleteAllStudiesNoSave()
        Dim Obj As EasyChart.Finance.Objects.BaseObject

        For x As Integer = ((Manager.Objects.Count - 1)) To 0 Step -1
            Obj = Manager.Objects(x)
            Manager.Objects.Remove(Obj)
        Next

        chart.NeedRedraw()

    End Sub

    ''' <summary>
    ''' Removes only LineObject and SingleLineObject instances; other drawing objects stay. It
    ''' iterates backwards for the same index reason as DeleteAllStudies.
    ''' </summary>
    Public Sub DeleteAllTrendLines()
        Dim Obj As EasyChart.Finance.Objects.BaseObject

        For x As Integer = ((Manager.Objects.Count - 1)) To 0 Step -1
            Obj = Manager.Objects(x)
            If TypeOf (Obj) Is EasyChart.Finance.Objects.LineObject Or TypeOf (Obj) Is SingleLineObject Then
                Manager.Objects.Remove(Obj)

            End If
        Next

        chart.NeedRedraw()
        Me.Save()
    End Sub

    Private Sub FileSystemWatcher1_Changed1(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Changed
        ' mbInRefresh blocks re-entry while RefreshData runs. Changes to other files in the
        ' watched folder are ignored, and the name comparison is case-insensitive. Mono raises
        ' the watcher's events on several pool threads at once, so they are taken one at a time.
        SyncLock Me
            If mbInRefresh Then Exit Sub
            ' e.Name is the changed file's name relative to the watched folder, so it is compared
            ' with the bare file name, not the full path.
            If SecurityFilename.ToUpper() = e.Name.ToUpper Then
                mbInRefresh = True
                ' Get most recent data
                RefreshData()
                mbInRefresh = False
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Loads the view saved by mnuSaveViewDefault. If nothing was ever saved, GetKeyValue returns
    ''' its "" default and both properties are set to empty.
    ''' </summary>
    Private Sub mnuRestoreDefaultView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreDefaultView.Click
        chart.DefaultFormulas = GetKeyValue("OverrideDefaultFormulas", "")
        chart.AreaPercent = GetKeyValue("OverrideAreaPercent", "")
        chart.NeedRedraw()
        Save()
        EnableCtrsDisabledForZoom()
    End Sub


    ''' <summary>
    ''' Oscillator-type indicators get their own pane, and the period prompt is seeded with 14
    ''' instead of 5.
    ''' </summary>
    Private Sub mnuAddAdx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddAdx.Click
        AddIndicator("ADX", True, 14)
    End Sub

    Private Sub mnuAddSAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddSAR.Click
        AddIndicator("SAR", False)
    End Sub

    Private Sub mnuZigZag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZigZag.Click
        ' Zig-zag uses all defaults: it overlays onto the area matching "MAIN", and the period
        ' prompt starts at 5.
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
        ' ASI and WAD are in the no-parameter list, so the 5 passed here is never shown to the
        ' user.
        AddIndicator("ASI", True, 5)
    End Sub

    Private Sub mnuAddOBV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddOBV.Click
        AddIndicator("OBV", True, 5)
    End Sub

    Private Sub mnuAddCMF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddCMF.Click
        AddIndicator("CMF", True, 5)
    End Sub

    Private Sub mnuAddWilliamsAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddWilliamsAD.Click
        AddIndicator("WAD", True, 5)
    End Sub

    ''' <summary>
    ''' Unlike mnuRestoreDefaultView, this reads the "DefaultFormulas" and "AreaPercent" keys, not
    ''' the user's override keys.
    ''' </summary>
    Private Sub cmdRestoreOriginal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestoreOriginal.Click
        chart.DefaultFormulas = GetKeyValue("DefaultFormulas", "")
        chart.AreaPercent = GetKeyValue("AreaPercent", "")
        chart.NeedRedraw()
        Save()
        EnableCtrsDisabledForZoom()
    End Sub

    ''' <summary>
    ''' Stores the current formulas and pane proportions under the override keys that
    ''' mnuRestoreDefaultView reads back.
    ''' </summary>
    Private Sub mnuSaveViewDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveViewDefault.Click
        SetKeyValue("OverrideDefaultFormulas", chart.DefaultFormulas)
        SetKeyValue("OverrideAreaPercent", chart.AreaPercent)
    End Sub

    Private Sub mnuAddCCI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddCCI.Click
        ' The string "14" is converted implicitly to the Integer nDefaultPeriod parameter.
        AddIndicator("CCI", True, "14")
    End Sub

    ''' <summary>
    ''' The chart is hit-tested at the centre of the button, so the area under the floating close
    ''' button is the one closed. The hit test runs before the confirmation, and the button is
    ''' hidden on either answer.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Dim HitPoint As EasyChart.Finance.FormulaHitInfo
        Dim Hitx As Single
        Dim Hity As Single

        Hitx = btnClose.Left + (btnClose.Width / 2)
        Hity = btnClose.Top + (btnClose.Height / 2)

        HitPoint = chart.Chart.GetHitInfo(Hitx, Hity)

        If MsgBox("Are you sure you wish to close the selected area?", vbYesNo) = vbNo Then
            btnClose.Visible = False
            Exit Sub
        End If
        chart.CloseArea(HitPoint.Area)
        btnClose.Visible = False
    End Sub

    ''' <summary>
    ''' OI and OIChange are in the no-parameter list, so they are added bare in a new area and the 5
    ''' is unused.
    ''' </summary>
    Private Sub mnuAddOI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddOI.Click
        AddIndicator("OI", True, 5)
    End Sub

    Private Sub mnuAddOIChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddOIChange.Click
        AddIndicator("OIChange", True, 5)
    End Sub

    ''' <summary>
    ''' bNext True loads the next security in ascending name order, and False loads the previous one
    ''' by sorting descending and taking the next row. The row after the current security is the one
    ''' loaded. If the current security is the last row or is not found, the first row is loaded
    ''' instead, so stepping wraps around.
    ''' </summary>
    Private Sub LoadStockInFolder(ByVal bNext As Boolean)
        Dim bFound As Boolean = False
        Dim sSymbol As String = ""

        bTimer1Load = True

        Dim sSQL As String
        Dim dt As DataTable
        Dim dm As MSDataManager
        ' With no group, the list is every security in the current data folder, read through
        ' MSDataManager. A group name selects the favourites table, a scanner result or a named
        ' group from the database.
        If msStockGroup = "" Then
            dm = New MSDataManager(SecurityFilePath)
            dt = dm.GetTable
        Else
            If mbGroupIsFav = True Then
                ' "[Favourites]" selects favourites with an empty or null SubFolder. Any other
                ' favourite group name is matched against SubFolder.
                If msStockGroup = "[Favourites]" Then
                    sSQL =
                        "SELECT StockName as Name, StockCode as Symbol, FilePath FROM Favourites WHERE SubFolder = '' OR SubFolder IS NULL ORDER BY StockName, FilePath"
                Else
                    sSQL =
                        "SELECT StockName as Name, StockCode as Symbol, FilePath FROM Favourites WHERE SubFolder = " &
                        EncloseStrInQuotes(msStockGroup) & " ORDER BY StockName, FilePath"
                End If
            Else
                ' A leading "*" marks a scanner result set. "*Breakout" selects the rows whose
                ' ScannerFormulaName is "Breakout".
                If msStockGroup.Substring(0, 1) = "*" Then
                    sSQL =
                        "SELECT SecurityName AS Name, SecuritySymbol AS Symbol, SecurityFileName AS FilePath FROM ScannerResult WHERE ScannerFormulaName = " &
                        EncloseStrInQuotes(msStockGroup.Substring(1)) & " ORDER BY SecurityName"
                Else
                    ' FilePath is built in SQL by prefixing gsMainPath to each row's stored
                    ' relative Path, so it can be compared with SecurityFilePath.
                    sSQL =
                    "SELECT Name, Symbol, " & EncloseStrInQuotes(gsMainPath) & " + Path AS FilePath FROM GroupDetail WHERE GroupName = " &
                    EncloseStrInQuotes(msStockGroup) & " ORDER BY Name"
                End If
            End If

            dt = BELRATO.OleDBLibrary.GetDataTable(sSQL, "T", gsConStr, Nothing, 0)

        End If

        Dim dr() As DataRow

        ' Group lists are also sorted by FilePath. Rows sharing a name then keep a fixed order,
        ' and the loop can tell them apart by path.
        If msStockGroup <> "" Then
            dr = dt.Select("", IIf(bNext, "Name ASC, FilePath ASC", "Name DESC, FilePath DESC"))
        Else
            dr = dt.Select("", IIf(bNext, "Name ASC", "Name DESC"))
        End If

        Dim x As DataRow
        Dim sStockSymbol As String
        Dim sSearch As String

        For Each x In dr
            ' Symbols and paths are cleaned the same way before they are compared with the current
            ' SecuritySymbol and SecurityFilePath.
            sStockSymbol = RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(x, "Symbol"))
            If msStockGroup <> "" Then
                sSearch = RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(x, "FilePath"))
            End If

            ' bFound was set on the previous row, so this row is the neighbour to load.
            If bFound Then
                SecuritySymbol = sStockSymbol
                ' Folder mode keeps SecurityFilePath, because every row there comes from the same
                ' folder.
                If msStockGroup <> "" Then
                    SecurityFilePath = RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(x, "FilePath"))
                End If

                ' The old security's objects are cleared without saving, and the file watcher is
                ' stopped and released before Initialise loads the new file.
                Me.DeleteAllStudiesNoSave()

                Me.FileSystemWatcher1.EnableRaisingEvents = False

                FileSystemWatcher1 = Nothing


                'Get the name of the security as well as the required to and from dates
                Dim dmMeta As EasyChart.Finance.DataProvider.MSDataManager = Nothing
                Dim sFromDate As String
                Dim sToDate As String
                Dim name As String = ""
                Dim interval As EasyChart.Finance.DataProvider.MetaStockTimeFrame = EasyChart.Finance.DataProvider.MetaStockTimeFrame.UnKnown
                Dim inttoday As Short = 0
                ' A result of 1 keeps the existing msDateFrom and msDateTo. Any other result takes
                ' the from and to dates read from the security.
                If GetSecurityInformation(dmMeta, SecurityFilePath, SecuritySymbol,
                                       name, sFromDate, sToDate, interval, inttoday) = 1 Then
                Else
                    msDateFrom = sFromDate
                    msDateTo = sToDate
                End If
                Initialise(SecurityFilePath, SecuritySymbol, msDateFrom, msDateTo, msStockGroup, mbGroupIsFav, "23:59")

                ' Returning here ensures only one security is loaded and keeps the wrap-around
                ' code below from running.
                dt.Dispose()
                dm = Nothing
                Exit Sub

            Else
                If msStockGroup <> "" Then
                    ' In group mode both symbol and path must match. The same symbol stored under
                    ' two files then counts as two separate rows.
                    If sStockSymbol = SecuritySymbol And sSearch = SecurityFilePath Then
                        bFound = True
                    End If

                Else
                    If sStockSymbol = SecuritySymbol Then
                        bFound = True
                    End If
                End If
            End If
        Next
        ' Reached when the current security was the last row in this sort order or was absent. The
        ' first row is loaded, so Next from the last name goes to the first, and Prev from the
        ' first goes to the last. An empty list or a blank symbol loads nothing.
        If IsArray(dr) AndAlso dr.Length > 0 Then
            sStockSymbol = RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(dr(0), "Symbol"))
            If sStockSymbol = "" Then Exit Sub
            SecuritySymbol = sStockSymbol
            If msStockGroup <> "" Then
                SecurityFilePath = RemoveUnPrintableChars(BELRATO.DataLibrary.GetColumnValue(dr(0), "FilePath"))
            End If

            Me.DeleteAllStudiesNoSave()

            Me.FileSystemWatcher1.EnableRaisingEvents = False

            FileSystemWatcher1 = Nothing


            'Get the name of the security as well as the required to and from dates
            Dim dmMeta As EasyChart.Finance.DataProvider.MSDataManager = Nothing
            Dim sFromDate As String
            Dim sToDate As String
            Dim name As String = ""
            Dim interval As EasyChart.Finance.DataProvider.MetaStockTimeFrame = EasyChart.Finance.DataProvider.MetaStockTimeFrame.UnKnown
            Dim inttoday As Short = 0
            If GetSecurityInformation(dmMeta, SecurityFilePath, SecuritySymbol,
                                   name, sFromDate, sToDate, interval, inttoday) = 1 Then
            Else
                msDateFrom = sFromDate
                msDateTo = sToDate
            End If
            Initialise(SecurityFilePath, SecuritySymbol, msDateFrom, msDateTo, msStockGroup, mbGroupIsFav, "23:59")

            dt.Dispose()
            dm = Nothing
            Exit Sub
        Else

        End If
    End Sub

    ''' <summary>
    ''' The wait cursor covers the whole database read and reload.
    ''' </summary>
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
    ''' The entered name is made the overlay formula name only for this call. AddIndicator then
    ''' skips the period prompt and applies the duplicate check. Val of the second answer picks the
    ''' target: "0" or a non-number overlays onto MAIN, and "1" opens a new area.
    ''' </summary>
    Private Sub mnuTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTest.Click
        Dim sFormulaName As String = Easychart.Finance.Win.InputBox.ShowInputBox("Name:", "")
        Dim sNewArea As String = Easychart.Finance.Win.InputBox.ShowInputBox("New Area?", "0")

        gsOverlayFormulaName = sFormulaName
        If sFormulaName <> "" Then
            AddIndicator(sFormulaName, IIf(Val(sNewArea) = 0, False, True))
        End If

        gsOverlayFormulaName = ""
    End Sub

    ''' <summary>
    ''' Flips the statistics panel between shown and hidden.
    ''' </summary>
    Public Sub ShowHideStatWindow()
        If chart.ShowStatistic Then
            chart.ShowStatistic = False
        Else
            chart.ShowStatistic = True
        End If
    End Sub

    ''' <summary>
    ''' Runs only in admin mode. dmMeta is recreated for the current file, and SecurityName and
    ''' sStatus are filled by GetSecurityInformation before they are passed to the dialog. sStatus
    ''' sits in the argument position that LoadStockInFolder uses for the to-date.
    ''' </summary>
    Private Sub mnuReco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReco.Click

        If Main.gbAdminMode = False Then
            Exit Sub
        End If


        Dim f As New frmReco
        If dmMeta IsNot Nothing Then
            dmMeta = Nothing
        End If
        dmMeta = New MSDataManager(SecurityFilePath)
        Dim sStatus As String = ""
        GetSecurityInformation(dmMeta, SecurityFilePath, SecuritySymbol, SecurityName,
                               "", sStatus, 0, ChartDataInterval)
        f.Initialise(SecuritySymbol, SecurityName, SecurityFilePath, mdClose, sStatus)

        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub mnuCopyLastCandleValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyLastCandleValues.Click
        Dim dp As EasyChart.Finance.DataProvider.IDataProvider = chart.Chart.DataProvider

        ' The data cycle is set from the stored periodicity, so the last bar matches the chart's
        ' timeframe. For intraday data both the chart and the provider repeat every
        ' ChartDataInterval minutes.
        If Me.ChartDataPeriodicity = EasyChart.Finance.DataProvider.MetaStockTimeFrame.Daily Then
            chart.CurrentDataCycle = EasyChart.Finance.DataCycle.Day
            dp.DataCycle.CycleBase = EasyChart.Finance.DataCycleBase.Day
        ElseIf Me.ChartDataPeriodicity = EasyChart.Finance.DataProvider.MetaStockTimeFrame.Weekly Then
            chart.CurrentDataCycle = EasyChart.Finance.DataCycle.Week
            dp.DataCycle.CycleBase = EasyChart.Finance.DataCycleBase.Week
        ElseIf Me.ChartDataPeriodicity = EasyChart.Finance.DataProvider.MetaStockTimeFrame.Intraday Then
            chart.CurrentDataCycle = EasyChart.Finance.DataCycle.Minute
            chart.CurrentDataCycle.Repeat = Me.ChartDataInterval
            dp.DataCycle.CycleBase = EasyChart.Finance.DataCycleBase.Minute
            dp.DataCycle.Repeat = Me.ChartDataInterval
        End If
        ' An empty provider copies nothing to the clipboard.
        If dp Is Nothing Then Exit Sub
        If dp.Count = 0 Then Exit Sub
        Dim s As String = ""
        ' Builds one CSV record of date, name, open, high, low, close and volume from the last
        ' bar. Prices are formatted to two decimals, so a close of 12.5 is written as "12.50".
        s = Me.msDateTo & "," & SecurityName & "," & Format(dp("OPEN")(dp.Count - 1), "0.00") & "," & Format(dp("HIGH")(dp.Count - 1), "0.00") & "," & Format(dp("LOW")(dp.Count - 1), "0.00") & "," & Format(dp("CLOSE")(dp.Count - 1), "0.00") & "," & Format(dp("VOLUME")(dp.Count - 1), "0.00")

        Dim byteArray = Encoding.UTF8.GetBytes(s)
        Dim stream = New MemoryStream(byteArray)
        Dim d As DataObject = New DataObject
        ' The CSV text is supplied as a UTF-8 stream under the CommaSeparatedValue format. The
        ' True argument keeps it on the clipboard after the application exits.
        d.SetData(DataFormats.CommaSeparatedValue, stream)
        Clipboard.SetDataObject(d, True)


        dp = Nothing
    End Sub

    Private Sub mnuAddVolMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddVolMA.Click
        ' Adds the volume moving average to the area whose name contains "VOL" instead of the
        ' price pane.
        AddIndicator("MAVol", False, 5, "VOL")
    End Sub

    Private Sub mnuViewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewData.Click
        Dim f As New frmStockDataView
        f.Initialise(SecuritySymbol, SecurityFilePath)
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Runs only when the machine name equals a fixed value. It takes the bar under the cursor,
    ''' asks for a new and an old date, and appends an "SB#" correction line. The line holds the
    ''' symbol, both dates, a fixed 19700101 field, the bar date as yyyyMMdd and its close to two
    ''' decimals.
    ''' </summary>
    Private Sub chart_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chart.MouseDoubleClick
        If System.Windows.Forms.SystemInformation.ComputerName = "DEVWORKSTATION1" Then


            Dim nAppendText As String

            ' dmMeta indexed by the symbol supplies the series. HitPoint.CursorPos is the index of
            ' the bar under the mouse.
            Dim dp As EasyChart.Finance.DataProvider.IDataProvider = dmMeta(SecuritySymbol)
            Dim HitPoint As EasyChart.Finance.FormulaHitInfo
            HitPoint = chart.Chart.GetHitInfo(e.X, e.Y)
            Dim sNewDate As String
            Dim sOldDate As String
            sNewDate = Easychart.Finance.Win.InputBox.ShowInputBox("New " & Format(DateTime.FromOADate(dp("DATE")(HitPoint.CursorPos)), "yyyy-MM-dd"), "")
            If sNewDate = "" Then Exit Sub
            sOldDate = Easychart.Finance.Win.InputBox.ShowInputBox("Old " & Format(DateTime.FromOADate(dp("DATE")(HitPoint.CursorPos)), "yyyy-MM-dd"), "")
            If sOldDate = "" Then Exit Sub
            nAppendText = "SB#" &
                          SecuritySymbol &
                          "#" &
                          sNewDate & "#" & sOldDate & "#" &
                          "19700101" & "#" &
                          Format(DateTime.FromOADate(dp("DATE")(HitPoint.CursorPos)), "yyyyMMdd") & "#" &
                          Format(dp("CLOSE")(HitPoint.CursorPos), "0.00")

            Dim aWriter As StreamWriter
            ' The True argument opens the correction file in append mode, so earlier lines are
            ' kept.
            aWriter = New StreamWriter("C:\correction.txt", True)
            aWriter.WriteLine(nAppendText)
            aWriter.Close()
        End If
    End Sub

    Private Sub mnuAddCandle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddCandle.Click
        Dim f As New frmAddCandle
        ' The dialog is shown only when Initalise reports success, and it is disposed either way.
        If f.Initalise(SecurityFilePath, SecuritySymbol, msRightClickBarDate) = True Then
            f.ShowDialog()
        Else
            MsgBox("Error in Initialising! Aborting Add Candle.", MsgBoxStyle.OkOnly, LicensedTo)
        End If

        f.Dispose()
    End Sub

    ''' <summary>
    ''' Copies the selected line's control points and pen into a new LineObject on the main area.
    ''' Both points are raised by 5% of mdClose, so with a close of 200 the copy sits 10 price units
    ''' higher. Any failure, such as no selection, is shown as a message.
    ''' </summary>
    Private Sub mnuCreateParallel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateParallel.Click
        'Create a LineObject using the selected trendline. 
        Try
            Dim newObject As New EasyChart.Finance.Objects.LineObject
            newObject.Area = chart.Chart.MainArea
            newObject.InitArrowCap()
            newObject.ControlPoints = SelectedObject.ControlPoints.Clone
            newObject.LinePen = SelectedObject.LinePen.Clone

            newObject.ControlPoints(0).Y = newObject.ControlPoints(0).Y + (0.05 * mdClose)
            newObject.ControlPoints(1).Y = newObject.ControlPoints(1).Y + (0.05 * mdClose)

            Manager.AddObject(newObject)

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.OkOnly, LicensedTo)
        End Try


    End Sub

    Private Sub mnuChangeName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeName.Click
        Dim sNewName As String = Easychart.Finance.Win.InputBox.ShowInputBox("New name", SecurityName)
        ' Cancelling the prompt, or keeping the same name, writes nothing.
        If sNewName = "" Or sNewName = SecurityName Then Exit Sub
        Dim sAppendText As String
        ' The record has the form "NC#symbol#new name#-1#" and is appended to the same correction
        ' file as the "SB#" lines.
        sAppendText = "NC#" & _
                      SecuritySymbol & _
                      "#" & _
                      sNewName & _
                      "#-1#"

        Dim aWriter As StreamWriter
        aWriter = New StreamWriter("C:\correction.txt", True)
        aWriter.WriteLine(sAppendText)
        aWriter.Close()
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Moves the data manager's end date forward by one day, then forces a rebind and refresh
        ' and reloads the data, so one more day can appear.
        CType(dmMeta, MSDataManager).ToDate = CType(dmMeta, MSDataManager).ToDate.AddDays(1)


        chart.NeedRebind(True)

        chart.NeedRefresh()
        RefreshData()
    End Sub

    ''' <summary>
    ''' The MACD histogram gets its own pane, built from the three MACD prompts.
    ''' </summary>
    Private Sub mnuMACDHistogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMACDHistogram.Click
        AddIndicator("MACDHIST", True)
    End Sub


End Class
