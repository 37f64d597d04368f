Imports System.Windows.Forms

' Scanning, stock groups, favourites, alerts and the QuickSearch database behind the licence check, each job through the
' menu of frmMain as Sub Main shows it (admin mode, so that every built-in scanner is seeded), on pa.pad and price folders
' written through METALIBLib: 250 daily bars from 1 January 2025 a security. Module Main is Friend, so its globals and
' routines are reached by reflection.
Public Class ScannerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own temporary folder ending in "/", so paths are built by plain
    ''' concatenation, and xUnit makes a new instance for each test, so each test gets a fresh copy
    ''' of pa.pad.
    ''' </summary>
    Private ReadOnly msApp As String
    Private ReadOnly msConStr As String
    ''' <summary>
    ''' Main is Friend, so it is looked up by its full name in the assembly that holds frmMain;
    ''' every global and routine of Main below is reached through this type.
    ''' </summary>
    Private Shared ReadOnly mMain As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.Main")
    Private ReadOnly mfrmMain As IxneRen.frmMain

    ''' <summary>
    ''' The globals point at the temporary copy before any routine of Main is invoked, so the
    ''' scanner routines and frmMain work on this pa.pad and this data folder.
    ''' </summary>
    Public Sub New()
        msApp = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(msApp)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pa.pad"), msApp & "pa.pad")
        msConStr = JetConStr(msApp & "pa.pad")
        mMain.GetField("gsINIPath").SetValue(Nothing, msApp)
        mMain.GetField("gsConStr").SetValue(Nothing, msConStr)
        ' gsMainPath ends in a backslash, while the price folders below are written with "/"; the
        ' assertions keep whichever separator each source gives.
        mMain.GetField("gsMainPath").SetValue(Nothing, msApp & "Data\")
        mMain.GetField("gbAdminMode").SetValue(Nothing, True)
        ' DDLPath is stored without a trailing separator, as a row of KeyValue.
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO KeyValue ([Key], KeyValue) VALUES ('DDLPath', '" & msApp & "Data')", , msConStr)
        For Each sName As String In {"AddTejiMandiEODScanner_ShortTerm", "AddEODSCanner_Stocastics", "AddEODSCanner_MACD", "AddEODSCanner_EMACROSS", "AddEODSCanner_OpenInterestChange",
                                     "AddEODSCanner_52W_HL", "AddPerformanceEODScanner_ShortTerm", "AddpriceVolMonthly", "AddVolumeBreakScanner"}
            ' Only NonPublic and Static are given, so each name must be a non-public shared
            ' routine of Main; a name that is not found gives Nothing, and the Invoke then throws.
            mMain.GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        Next
        ' Five securities go into NSE; OIJUMP is the only one in BSE and the only one with open
        ' interest.
        Dim nse As String = msApp & "Data/NSE"
        ' RISE closes at 100 on bar 0 and at 349 on bar 249, so its last close is its highest;
        ' FALL runs from 400 down to 151, its lowest.
        MakeSecurity(nse, "RISE", "RISING LTD", Function(i) 100 + i)
        MakeSecurity(nse, "FALL", "FALLING LTD", Function(i) 400 - i)
        ' Falling, then up 30 on the last bar; rising, then down 30 on the last bar.
        MakeSecurity(nse, "TURNUP", "TURNING UP LTD", Function(i) If(i < 249, 400 - i, 182))
        ' TURNUP reaches 152 on bar 248 and jumps to 182; TURNDN reaches 348 and drops to 318.
        MakeSecurity(nse, "TURNDN", "TURNING DOWN LTD", Function(i) If(i < 249, 100 + i, 318))
        ' 201 and 199 by turns, September (from bar 243) at 220 on ten times the volume.
        MakeSecurity(nse, "MONTHUP", "MONTH UP LTD", Function(i) If(i < 243, 200 + If(i Mod 2 = 0, 1, -1), 220), Function(i) If(i < 243, 1000, 10000))
        ' 201 and 199 by turns, open interest five times its level on the last bar.
        MakeSecurity(msApp & "Data/BSE", "OIJUMP", "OI JUMP LTD", Function(i) 200 + If(i Mod 2 = 0, 1, -1), Nothing, Function(i) If(i < 249, 1000, 5000))
        ' The form is created only after all the data exists, and it is stored in gfrmMain because
        ' Main's routines reach the main window through that global.
        mfrmMain = New IxneRen.frmMain
        mMain.GetField("gfrmMain").SetValue(Nothing, mfrmMain)
        ' Shown without blocking, so the test can click its menu items while the timer in Modal
        ' answers the windows they open.
        mfrmMain.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mfrmMain.Dispose()
        mMain.GetField("gfrmMain").SetValue(Nothing, Nothing)
        ' The flag is a process-wide global that outlives this instance, so it is set back for the
        ' test classes that run later.
        mMain.GetField("gbAdminMode").SetValue(Nothing, False)
        Directory.Delete(msApp, True)
    End Sub

    ''' <summary>
    ''' Writes one daily security of 250 consecutive calendar days, weekends included, from 1 Jan to
    ''' 7 Sep 2025, with close(i) as the close of bar i.
    ''' </summary>
    Private Shared Sub MakeSecurity(sDir As String, sSymbol As String, sName As String, close As Func(Of Integer, Double),
                                    Optional volume As Func(Of Integer, Double) = Nothing, Optional oi As Func(Of Integer, Double) = Nothing)
        Dim w As New METALIBLib.MLWriter
        w.CreateDirectoryEx(sDir, False)
        w.AppendSecurity(sSymbol, sName, METALIBLib.PERIODICITY.PERIOD_DAILY)
        For i As Integer = 0 To 249
            ' Each bar opens at the previous close, and bar 0 opens at its own close. Example:
            ' RISE bar 1 opens 100, closes 101, high 101.5, low 99.5.
            Dim dPrev As Double = close(Math.Max(i - 1, 0))
            ' Dates are yyyyMMdd integers, e.g. bar 243 is 20250901; volume defaults to 1000 and
            ' open interest to 0.
            w.AppendDataRec(CInt(Format(New Date(2025, 1, 1).AddDays(i), "yyyyMMdd")), 0, dPrev, Math.Max(dPrev, close(i)) + 0.5, Math.Min(dPrev, close(i)) - 0.5,
                            close(i), If(volume Is Nothing, 1000, volume(i)), If(oi Is Nothing, 0, oi(i)))
        Next
        w.CloseSecurity()
        w.CloseDirectory()
    End Sub

    ' The file that file dialogs are given.
    Private Shared msDialogFile As String

    ' Runs show; each modal window that opens on the way gets the next job, once. Message boxes are read into the list and
    ' answered OK, input boxes OK with their default, file and folder dialogs with their OK, Save or Open button.
    Private Shared Function Modal(show As Action, ParamArray jobs() As Action(Of Form)) As List(Of String)
        ' show() blocks in the nested message loop of the first modal window, and the WinForms
        ' timer keeps ticking inside that loop, so the tick handler drives every window that
        ' opens.
        Dim messages As New List(Of String)
        ' A job queued with BeginInvoke has not closed its window by the next tick, so each
        ' answered form is remembered and never given a second job.
        Dim handled As New HashSet(Of Form)
        Dim nJob As Integer = 0
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 ' The open forms are copied first, because answering one can
                                 ' close it and change Application.OpenForms during the loop.
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     ' This skips frmMain and other non-modal windows, windows
                                     ' already closing with a DialogResult set, and windows
                                     ' already answered.
                                     If Not frm.Modal OrElse Not frm.Visible OrElse frm.DialogResult <> DialogResult.None OrElse handled.Contains(frm) Then Continue For
                                     handled.Add(frm)
                                     ' A form type that carries a private msgbox_text field counts
                                     ' as a message box, and its text is read straight from that
                                     ' field.
                                     Dim fMsg As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                     If fMsg IsNot Nothing Then
                                         messages.Add(CStr(fMsg.GetValue(frm)))
                                         frm.DialogResult = DialogResult.OK
                                     ElseIf TypeOf frm Is Easychart.Finance.Win.InputBox Then
                                         ' The click is queued rather than made inside the tick,
                                         ' so the input box is accepted with its default text once
                                         ' the tick returns.
                                         frm.BeginInvoke(Sub() frm.AcceptButton.PerformClick())
                                     ElseIf frm.GetType().Name = "DialogForm" Then
                                         ' Given a moment to list its folder first.
                                         Dim tmrFile As New Timer With {.Interval = 500, .Enabled = True}
                                         ' This one-shot timer disposes itself on its first tick,
                                         ' so the dialog is filled once, 500 ms after it is seen.
                                         AddHandler tmrFile.Tick, Sub()
                                                             tmrFile.Dispose()
                                                             ' The file name box is the first drop-down combo
                                                             ' whose text has no "*", which passes over a box
                                                             ' that shows a filter pattern.
                                                             Dim cbo As ComboBox = Controls(frm).OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso Not c.Text.Contains("*"))
                                                             If cbo IsNot Nothing Then cbo.Text = msDialogFile
                                                             ' Mnemonic ampersands are removed before the
                                                             ' comparison, so "&Open" counts as Open.
                                                             Controls(frm).OfType(Of Button).First(Function(b) {"OK", "Save", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
                                                         End Sub
                                     Else
                                         ' Every other modal window takes the next job in the
                                         ' order given, so callers pass one job per such window,
                                         ' nested windows included; one window more than the jobs
                                         ' makes jobs(nJob) throw.
                                         Dim job As Action(Of Form) = jobs(nJob)
                                         nJob += 1
                                         ' A job that opens another modal window blocks in that
                                         ' window's loop, where this timer still answers the new
                                         ' window.
                                         frm.BeginInvoke(Sub() job(frm))
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        show()
        ' The timer is disposed once show() returns, so windows opened after that get no answer;
        ' messages keeps the order in which the boxes appeared.
        tmr.Dispose()
        Return messages
    End Function

    ''' <summary>
    ''' Lists every control under c depth first, each before its children, so Modal can reach
    ''' buttons and combos nested in panels.
    ''' </summary>
    Private Shared Function Controls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    ''' <summary>
    ''' Searches the menu level by level: top-level items first, then all their sub-items, so the
    ''' shallowest item whose text matches without ampersands wins, and it is clicked under Modal
    ''' with the jobs.
    ''' </summary>
    Private Function Menu(sText As String, ParamArray jobs() As Action(Of Form)) As List(Of String)
        Dim menus As IEnumerable(Of ToolStripMenuItem) = CType(Ctl(mfrmMain, "mnuMain"), MenuStrip).Items.OfType(Of ToolStripMenuItem)
        Dim item As ToolStripMenuItem = Nothing
        Do While item Is Nothing
            item = menus.FirstOrDefault(Function(m) m.Text.Replace("&", "") = sText)
            menus = menus.SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem))
        Loop
        Return Modal(Sub() item.PerformClick(), jobs)
    End Function

    Private Shared Function Rows(lv As ListView, Optional nColumns As Integer = 2) As String
        ' Items are joined by "|" and each item's first nColumns cells by ","; with 3 columns a
        ' search row reads TURNUP,TURNING UP LTD,NSE.
        Return String.Join("|", lv.Items.Cast(Of ListViewItem).Select(Function(it) String.Join(",", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(nColumns).Select(Function(s) s.Text))))
    End Function

    Private Function Table(sSQL As String) As String
        ' Every column of every row, with the same separators; numbers appear as DataRow gives
        ' them, e.g. 220 rather than 220.00.
        Return String.Join("|", BELRATO.OLEDBLibrary.GetDataTable(sSQL, "T", msConStr).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ' Picks the folders or groups in frmOpenBrowse, then reads frmExplorerOutput's symbols.
    Private Function Scan(sScanner As String, sFolders As String(), sGroups As String(), Optional query As Action(Of Form) = Nothing) As String
        ' Only the output job sets this, so it stays empty when a scan opens no output window.
        Dim sSymbols As String = ""
        ' This first job fills frmOpenBrowse: folders are added under Data/ and groups are checked
        ' by exact name, so each group passed must be in the list.
        Dim pick As Action(Of Form) = Sub(frm)
                                          For Each sDir As String In sFolders
                                              CType(Ctl(frm, "lstSelectedDir"), ListBox).Items.Add(msApp & "Data/" & sDir)
                                          Next
                                          Dim lst As CheckedListBox = CType(Ctl(frm, "lstStockGroup"), CheckedListBox)
                                          For Each sGroup As String In sGroups
                                              lst.SetItemChecked(lst.FindStringExact(sGroup), True)
                                          Next
                                          CType(Ctl(frm, "cmdOpen"), Button).PerformClick()
                                      End Sub
        Dim output As Action(Of Form) = Sub(frm)
                                            ' Symbols are read from the second column, in the
                                            ' order the result list shows them.
                                            sSymbols = String.Join(",", CType(Ctl(frm, "lvResult"), ListView).Items.Cast(Of ListViewItem).Select(Function(it) it.SubItems(1).Text))
                                            frm.DialogResult = DialogResult.Cancel
                                        End Sub
        ' The jobs follow the order the windows open: browse, then the scanner's own query window
        ' if it has one, then the output.
        Dim messages As List(Of String) = If(query Is Nothing, Menu(sScanner, pick, output), Menu(sScanner, pick, query, output))
        ' Messages come before the symbols and empty strings are dropped, so a scan that finds
        ' nothing returns just its message.
        Return String.Join(",", messages.Append(sSymbols).Where(Function(s) s <> ""))
    End Function

    Private Shared Function Query(sDate As String, sVolume As String) As Action(Of Form)
        Return Sub(frm)
                   CType(Ctl(frm, "txtFirstDate"), Control).Text = sDate
                   CType(Ctl(frm, "txtVolume"), TextBox).Text = sVolume
                   CType(Ctl(frm, "cmdOpen"), Button).PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub BuiltInScannersPickTheStocksWhoseLastBarMeetsTheirRule()
        ' Both folders give each scan all six securities; none passes no folder and no group.
        Dim both As String() = {"NSE", "BSE"}
        Dim none As String() = {}
        ' Closes at the top (bottom) of the last 200, falling turns of 201 and 199 ending on 199 at the bottom.
        Assert.Equal("MONTHUP,RISE", Scan("52 Week High", both, none))
        Assert.Equal("FALL,OIJUMP", Scan("52 Week Low", both, none))
        ' Stochastic of 5 bars at least 80 (at most 20, asked with those defaults).
        Assert.Equal("RISE,TURNUP", Scan("Overbought stocks", both, none))
        ' TURNDN's last close, 318, is 0.5 above its 5-bar low of 317.5 in a range up to 348.5;
        ' OIJUMP's 199 is 0.5 above 198.5 in a range of 3.
        Assert.Equal("FALL,OIJUMP,TURNDN", Scan("Oversold stocks", both, none))
        ' The last bar's turn takes MACD (EMA5 against EMA13) through its signal; so does the swing of the turns.
        Assert.Equal("TURNUP", Scan("MACD Positive Cross", both, none))
        Assert.Equal("OIJUMP,TURNDN", Scan("MACD Negative Cross", both, none))
        ' On this data the crossover scanners expect the same symbols as the MACD ones.
        Assert.Equal("TURNUP", Scan("Positive Crossover", both, none))
        Assert.Equal("OIJUMP,TURNDN", Scan("Negative Crossover", both, none))
        ' EMA3 crosses EMA13 on the last bar: upwards on TURNUP's jump; downwards on TURNDN's fall and on OIJUMP's last 199.
        Assert.Equal("TURNUP", Scan("PT Trader (Bullish)", both, none))
        Assert.Equal("OIJUMP,TURNDN", Scan("PT Trader (Bearish)", both, none))
        ' Monthly: September's close 10% over August's on more than 1.5 times the volume average.
        Assert.Equal("MONTHUP", Scan("Turnaround Stocks", both, none))
        ' Only OIJUMP has non-zero open interest: 1000, rising to 5000 on the last bar.
        Assert.Equal("OIJUMP", Scan("OI Change", both, none))
        ' A bar on the reference date and a last volume of at least the one asked; no bar on the day after the last.
        Assert.Equal("MONTHUP", Scan("Performance Query", both, none, Query("01.08.2025", "1500")))
        ' The compare values come from bar 212, 1 August 2025, an even bar at 201 with volume
        ' 1000. Only MONTHUP's last volume, 10000, reaches the 1500 asked.
        Assert.Equal("MONTHUP,220,10000,201,1000", Table("SELECT SecuritySymbol, [Close], Volume, CloseCompare, VolumeCompare FROM ScannerResult WHERE ScannerFormulaName = '@PERF@'"))
        ' 8 September 2025 is the day after bar 249, so no security has a bar on it and the scan
        ' returns only its message.
        Assert.Equal("The Scanner did not find any stocks!", Scan("Performance Query", both, none, Query("08.09.2025", "")))
        ' The last bar's volume over the average of the last 20 bars.
        Assert.Equal("MONTHUP", Scan("Volume Breakout", both, none, Sub(frm) CType(Ctl(frm, "cmdOK"), Button).PerformClick()))
        ' The last scan's folders are kept for the scanner; its results stay under its name.
        Assert.Equal(msApp & "Data/NSE|" & msApp & "Data/BSE", Table("SELECT Directory FROM ScannerDirectories WHERE ScannerFormulaName = '@@VOLBRK@@'"))
        ' POSCROSS still holds the earlier positive crossover result: TURNUP's last close of 182
        ' against 152, the close of the bar before.
        Assert.Equal("TURNUP,TURNING UP LTD,182,152", Table("SELECT SecuritySymbol, SecurityName, [Close], CloseCompare FROM ScannerResult WHERE ScannerFormulaName = 'POSCROSS'"))
        ' Weekly bars: FALL's week closes lowest, the turns' week (249 in it) does too.
        Assert.Empty(Menu("Scanner Periodicity...", Sub(frm)
                                                         CType(Ctl(frm, "cboPeriodicity"), ComboBox).SelectedIndex = 1
                                                         CType(Ctl(frm, "cmdOK"), Button).PerformClick()
                                                     End Sub))
        ' DISTINCT gives a single W, so every scanner's Param2 was switched to weekly.
        Assert.Equal("W", Table("SELECT DISTINCT Param2 FROM ScannerParams"))
        ' No folder is passed, so the scanner reuses the NSE and BSE folders kept from its last
        ' scan.
        Assert.Equal("FALL,OIJUMP", Scan("52 Week Low", none, none))
        ' 7000 is seven daily volumes of 1000, so OIJUMP's last weekly bar gathers the seven days
        ' from 1 to 7 September 2025.
        Assert.Equal("7000", Table("SELECT Volume FROM ScannerResult WHERE SecuritySymbol = 'OIJUMP' AND ScannerFormulaName = 'WL52'"))
    End Sub

    <Fact>
    Public Sub QuickSearchDatabaseFindsStocksAndFeedsAGroupThatIsScannedAlone()
        ' No jobs are given, so the command may show only message boxes.
        Assert.Equal({"Quicksearch database created."}, Menu("Prepare QuickSearch Database"))
        ' The temporary folder is stripped, so the paths compare as Data/NSE and Data/BSE.
        Assert.Equal("BSE,OI JUMP LTD,OIJUMP,Data/BSE|NSE,FALLING LTD,FALL,Data/NSE|NSE,MONTH UP LTD,MONTHUP,Data/NSE|NSE,RISING LTD,RISE,Data/NSE|" &
                     "NSE,TURNING DOWN LTD,TURNDN,Data/NSE|NSE,TURNING UP LTD,TURNUP,Data/NSE",
                     Table("SELECT Exchange, StockName, StockCode, FilePath FROM QuickSearch ORDER BY Exchange, StockName").Replace(msApp, ""))

        Dim sFound As String = Nothing
        Menu("Open Chart: Search...", Sub(frm)
                                          Dim cbo As ComboBox = CType(Ctl(frm, "cboExchange"), ComboBox)
                                          cbo.SelectedIndex = cbo.FindStringExact("NSE")
                                          ' Lower-case "turn" still finds both TURN stocks in NSE.
                                          CType(Ctl(frm, "txtSearch"), TextBox).Text = "turn"
                                          CType(Ctl(frm, "cmdSearch"), Button).PerformClick()
                                          sFound = Rows(CType(Ctl(frm, "lvResult"), ListView), 3)
                                          frm.DialogResult = DialogResult.Cancel
                                      End Sub)
        Assert.Equal("TURNUP,TURNING UP LTD,NSE|TURNDN,TURNING DOWN LTD,NSE", sFound)

        ' A group of FALL and RISE, added from NSE's stocks.
        Dim messages As List(Of String) = Menu("Define Stock Groups...",
                                               Sub(frm)
                                                   ' cmdAdd opens the window for the group's name,
                                                   ' which the second job answers while this job waits
                                                   ' inside the click.
                                                   CType(Ctl(frm, "cmdAdd"), Button).PerformClick()
                                                   ' Index 0 is the new group, the only one in a fresh
                                                   ' pa.pad.
                                                   CType(Ctl(frm, "cboGroups"), ComboBox).SelectedIndex = 0
                                                   Dim cbo As ComboBox = CType(Ctl(frm, "cboExchange"), ComboBox)
                                                   cbo.SelectedIndex = cbo.FindStringExact("NSE")
                                                   For Each it As ListViewItem In CType(Ctl(frm, "lvExchangeStocks"), ListView).Items
                                                       ' Every item's selection is set, so only FALL and
                                                       ' RISE end up selected.
                                                       it.Selected = it.Text = "FALL" OrElse it.Text = "RISE"
                                                   Next
                                                   CType(Ctl(frm, "cmdAddStocks"), Button).PerformClick()
                                                   CType(Ctl(frm, "cmdSave"), Button).PerformClick()
                                                   ' Cancelling after the save closes the window, and
                                                   ' what was saved stays, as GroupMaster and
                                                   ' GroupDetail show.
                                                   frm.DialogResult = DialogResult.Cancel
                                               End Sub,
                                               Sub(frm)
                                                   Controls(frm).OfType(Of TextBox).First().Text = "LOWS"
                                                   CType(frm.AcceptButton, Button).PerformClick()
                                               End Sub)
        Assert.Equal({"Saved."}, messages)
        Assert.Equal("LOWS,0", Table("SELECT * FROM GroupMaster"))
        Assert.Equal("LOWS,FALL,FALLING LTD,NSE|LOWS,RISE,RISING LTD,NSE", Table("SELECT * FROM GroupDetail ORDER BY Symbol"))
        ' Scanned alone, the group gives only FALL, since RISE is at its high and no folder adds
        ' other stocks.
        Assert.Equal("FALL", Scan("52 Week Low", {}, {"LOWS"}))
        ' The single result row's path has a backslash, unlike the "/" folders picked in
        ' frmOpenBrowse.
        Assert.Equal(msApp & "Data\NSE", Table("SELECT SecurityFilename FROM ScannerResult WHERE ScannerFormulaName = 'WL52'"))
    End Sub

    <Fact>
    Public Sub FavouritesFromAScanAreListedInTheirSubFolderAndRaisedAlertsAreMarkedExportedAndLoadedAsText()
        Dim nse As String = msApp & "Data/NSE"
        ' RISE (349) and FALL from a scan's result go to the favourites sub folder LOWS.
        Dim fav As Action(Of Form) = Sub(frm)
                                         CType(Ctl(frm, "txtSubFolder"), TextBox).Text = "LOWS"
                                         CType(Ctl(frm, "cmdAddNew"), Button).PerformClick()
                                     End Sub
        Menu("52 Week High", Sub(frm)
                                 CType(Ctl(frm, "lstSelectedDir"), ListBox).Items.Add(nse)
                                 CType(Ctl(frm, "cmdOpen"), Button).PerformClick()
                             End Sub,
             Sub(frm)
                 ' Items(1) is RISE, second after MONTHUP in the 52 Week High result over NSE.
                 Dim lv As ListView = CType(Ctl(frm, "lvResult"), ListView)
                 lv.Items(1).Selected = True
                 ' The add-to-favourites item is reached through its private field, and its click
                 ' opens the window that fav answers as the third job.
                 CType(frm.GetType().GetField("_mnuAddToFavoutireToolStripMenuItem", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), ToolStripMenuItem).PerformClick()
                 frm.DialogResult = DialogResult.Cancel
             End Sub, fav)
        ' Only RISE is saved, with the NSE folder as its path and LOWS as its sub folder.
        Assert.Equal("RISE,RISING LTD," & nse & ",LOWS", Table("SELECT StockCode, StockName, FilePath, SubFolder FROM Favourites"))
        Dim sListed As String = Nothing
        Menu("Open Chart: Browse...", Sub(frm)
                                          Dim tv As TreeView = CType(Ctl(frm, "tvDir"), TreeView)
                                          ' The first child of the first root node is the LOWS sub
                                          ' folder, and selecting it fills lvFiles.
                                          tv.SelectedNode = tv.Nodes(0).Nodes(0)
                                          sListed = tv.Nodes(0).Nodes(0).Text & ":" & String.Join("|", CType(Ctl(frm, "lvFiles"), ListView).Items.Cast(Of ListViewItem).Select(Function(it) it.Text & "," & it.SubItems(4).Text & "," & it.SubItems(5).Text))
                                          frm.DialogResult = DialogResult.Cancel
                                      End Sub)
        ' 07.09.2025 is bar 249, RISE's last bar.
        Assert.Equal("LOWS:RISE,07.09.2025," & nse, sListed)

        ' An alert on RISE above 300 is raised, on FALL below 100 is not (rows as frmAlertData writes them, Price2 0); the
        ' list is exported as text, then loaded back in place of the rows.
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO Alerts (StockCode, StockName, FilePath, Condition1, Price1, Rem1, Price2) VALUES ('FALL', 'FALLING LTD', '" & nse & "', '<', 100, 'low', 0)", , msConStr)
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO Alerts (StockCode, StockName, FilePath, Condition1, Price1, Rem1, Price2) VALUES ('RISE', 'RISING LTD', '" & nse & "', '>', 300, 'high', 0)", , msConStr)
        Dim sAlerts As String = Nothing
        Dim sLoaded As String = Nothing
        Dim messages As List(Of String) = Menu("Alerts...", Sub(frm)
                                                               Dim lv As ListView = CType(Ctl(frm, "lvAlerts"), ListView)
                                                               ' ImageIndex marks the raised alerts: -1 for FALL,
                                                               ' since 151 is not below 100, and 0 for RISE, since
                                                               ' 349 is above 300.
                                                               sAlerts = Rows(lv, 4) & ":" & String.Join(",", lv.Items.Cast(Of ListViewItem).Select(Function(it) it.ImageIndex))
                                                               ' The export and load dialogs take Modal's
                                                               ' file-dialog branch, which gives them this path.
                                                               msDialogFile = msApp & "alerts.alt"
                                                               CType(Ctl(frm, "cmdExport"), Button).PerformClick()
                                                               ' The rows are deleted only in the database and stay
                                                               ' in the list on screen, so whatever cmdLoad shows
                                                               ' next comes from the file.
                                                               BELRATO.OLEDBLibrary.FireSQL("DELETE FROM Alerts", , msConStr)
                                                               CType(Ctl(frm, "cmdLoad"), Button).PerformClick()
                                                               sLoaded = Rows(lv, 4)
                                                               frm.DialogResult = DialogResult.Cancel
                                                           End Sub)
        Assert.Equal("FALL,FALLING LTD,<100,low|RISE,RISING LTD,>300,high:-1,0", sAlerts)
        Assert.Equal({"Alerts saved to file: " & msApp & "alerts.alt", "Alerts loaded from file: " & msApp & "alerts.alt"}, messages)
        ' The file has a header line, then one tab-separated line per alert: code, path, name,
        ' condition, price, remark, an empty field, Price2 and a trailing tab.
        Assert.Equal("FENDADEXDATA|FALL" & vbTab & nse & vbTab & "FALLING LTD" & vbTab & "<" & vbTab & "100" & vbTab & "low" & vbTab & vbTab & "0" & vbTab & "|" &
                     "RISE" & vbTab & nse & vbTab & "RISING LTD" & vbTab & ">" & vbTab & "300" & vbTab & "high" & vbTab & vbTab & "0" & vbTab,
                     String.Join("|", File.ReadAllLines(msApp & "alerts.alt")))
        Assert.Equal("FALL,FALLING LTD,<100,low|RISE,RISING LTD,>300,high", sLoaded)

        ' New data raises RISE's alert on the main window; FALL's alone raises none. DataDownloaded first hands the data to
        ' the windows in the globals, which other test classes leave (StartTests' gfrmPM has no risk profile beside it).
        For Each f As FieldInfo In {"gfrmPM", "gcolStocks"}.Select(Function(s) mMain.GetField(s)).Concat(
                {"gfrmTick", "gfrmTrial", "gfrmOBOS", "gfrmIDB"}.Select(Function(s) mMain.Assembly.GetType("IxneRen.General").GetField(s)))
            ' gfrmPM and gcolStocks belong to Main and the four windows to General; all are
            ' cleared before DataDownloaded runs.
            f.SetValue(Nothing, Nothing)
        Next
        ' With both alerts in place, exactly one message reaches lstIntradayMsg.
        mfrmMain.DataDownloaded(True, False)
        Assert.Equal(1, CType(Ctl(mfrmMain, "lstIntradayMsg"), ListBox).Items.Count)
        BELRATO.OLEDBLibrary.FireSQL("DELETE FROM Alerts WHERE StockCode = 'RISE'", , msConStr)
        ' Single() shows that this second call adds nothing, since only FALL's alert is left, so
        ' the one item is the first call's message.
        mfrmMain.DataDownloaded(True, False)
        Assert.EndsWith("An alert has been raised. See the alerts list.", CType(Ctl(mfrmMain, "lstIntradayMsg"), ListBox).Items.Cast(Of String).Single())
    End Sub
End Class
