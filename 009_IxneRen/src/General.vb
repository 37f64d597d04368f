Imports System.IO
Imports BELRATO
Imports BELRATO.DataLibrary
Imports BELRATO.DateLibrary

Module General

    ''' <summary>
    ''' Label for a buy signal; BUY, SELL and IND are the three signal labels shared by the rest of
    ''' the program, so any text compared against them must match exactly, including case.
    ''' </summary>
    Public Const BUY = "Buy"
    Public Const SELL = "Sell"
    Public Const IND = "Indecision"
    ''' <summary>
    ''' Compile-time switch; because it is a Const set to False, any branch guarded by it is fixed
    ''' at build time rather than read from settings.
    ''' </summary>
    Public Const IN_DEBUGMODE = False
    Public Const DEFAULT_FOOTER_PAGENUM As String = "/@@CURPAGE@@/ of /@@TOTPAGE@@/"
    Public Const FAV As String = "[Favourites]"

    'global forms etc
    Public gfrmTick As frmTick
    ''' <summary>
    ''' Each global form reference below stays Nothing until its matching Open... routine creates
    ''' it, and HideDataWindow, ShowDataWindow and SetDataWindowOpacity skip any reference that is
    ''' still Nothing.
    ''' </summary>
    Public gfrmTrial As frmTrial
    Public gfrmIntradayVolumeQuery As frmIntradayVolumeQuery
    Public gfrmTickComm As frmTickCommodity
    Public gfrmOBOS As frmOBOS
    Public gfrmTM1 As frmTM
    Public gfrmTM2 As frmTM
    Public gfrmIDB As frmIDB
    Public gfrmIntraRate As frmIntraRate
    Public gfrmCT As CTMain
    Public gfrmCTClient As CTMainClient
    Public gfrmPTOptionsTrader As PTOptionTrader
    Public gfrmFendadexDashboard As frmFendadexDashboard
    Public gfrmIDSP As frmIntraStockPicks

    ''' <summary>
    ''' Budget used by CalcQuantity to turn a price into a share count; zero or a negative value
    ''' makes CalcQuantity return an empty string, so no quantity is shown.
    ''' </summary>
    Public gdMaxInvestment As Double = 0

    ''' <summary>
    ''' Twenty-character string of "1" flags; nothing in this module reads or changes it.
    ''' </summary>
    Public gsStatsWindowFlags As String = "11111111111111111111"

    'Portrait Print Constants
    Public gsngPortraitPageHeight As Single = 28
    ''' <summary>
    ''' The footer sits one unit below the printable page height, and the landscape pair below keeps
    ''' the same one-unit gap; the unit is whatever the print code measures in.
    ''' </summary>
    Public gsngPortraitFooterY As Single = 29

    'Landscape Print Constants
    Public gsngLandscapePageHeight As Single = 18
    ''' <summary>
    ''' Landscape page is shorter than portrait (18 against 28), with the footer again one unit past
    ''' the page height.
    ''' </summary>
    Public gsngLandscapeFooterY As Single = 19

    ''' <summary>
    ''' Pairs a menu caption with the integer code it stands for, so a combo box or menu can show
    ''' Text while the program works with Value.
    ''' </summary>
    Public Structure typPeriodicityDisplay
        Public Text As String
        Public Value As Integer
        Sub New(ByVal sDisp As String, ByVal nVal As Integer)
            Text = sDisp
            Value = nVal
        End Sub
    End Structure

    ''' <summary>
    ''' The second argument is written as a string but the constructor takes an Integer, so each
    ''' "1".."5" is converted to the numbers 1..5 when the array is built: Daily 1, Weekly 2,
    ''' Monthly 3, Quarterly 4, Yearly 5.
    ''' </summary>
    Public PeriodicityDisplay() As typPeriodicityDisplay = _
    {New typPeriodicityDisplay("Daily: Ctrl-D", "1"), _
     New typPeriodicityDisplay("Weekly: Ctrl-W", "2"), _
     New typPeriodicityDisplay("Monthly: Ctrl-M", "3"), _
    New typPeriodicityDisplay("Quarterly: Ctrl-Q", "4"), _
    New typPeriodicityDisplay("Yearly: Ctrl-Y", "5")}

    ''' <summary>
    ''' Intraday choices whose Value is the bar length in minutes (5, 15, 30, 60); Daily uses 1000
    ''' so it can share the same integer field without clashing with any minute count.
    ''' </summary>
    Public PeriodicityDisplayID() As typPeriodicityDisplay = _
    {New typPeriodicityDisplay("5 Minutes", "5"), _
     New typPeriodicityDisplay("15 Minutes", "15"), _
     New typPeriodicityDisplay("30 Minutes", "30"), _
     New typPeriodicityDisplay("60 Minutes", "60"), _
     New typPeriodicityDisplay("Daily", "1000")}

    Public gsOverlayFormulaName As String = ""

#Region "Intraday"

    ''' <summary>
    ''' Equity session times in "HH:mm" form; these are only defaults, and GetTimings overwrites
    ''' them from the downloaded timing file when one is available.
    ''' </summary>
    Public gsLastIntraTickTime As String = "15:30"  'This is the last Tick hence do not go beyond.
    Public gsLastIntraTickTimeCommodities As String = "23:30"

    Public gsFirstIntraTickTime As String = "09:20"
    Public gsFirstIntraTickTimeCommodities As String = "10:00"

    Public gsBeforeFirstIntraTickTime As String = "09:15"
    Public gsBeforeFirstIntraTickTimeCommodities As String = "09:55"


#End Region
    ''' <summary>
    ''' Windows sound API; Auto lets the runtime pick the ANSI or Unicode entry point, and the flag
    ''' SND_FILENAME below tells it the first argument is a path to a WAV file.
    ''' </summary>
    Public Declare Auto Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal lpszSoundName As String, ByVal hModule As Integer, ByVal dwFlags As Integer) As Integer
    Public Const SND_FILENAME As Integer = &H20000

    ''' <summary>
    ''' Signature for callbacks that receive a preview object by reference, so the callee may
    ''' replace the object the caller holds.
    ''' </summary>
    Public Delegate Sub myMethodDelegate(ByRef Preview As Object)


    ''Struct to hold Data of Updated MetaStock Data FIles
    ''08 August 2019
    Public Structure DataUpdate
        ''' <summary>
        ''' One record per downloaded data file, tracking two stages separately: the download
        ''' (bDownloaded, bDownloadSuccess, DownloadMessage) and the later processing (bProcessed,
        ''' bProcessSuccess, ProcessMessage).
        ''' </summary>
        Dim FileName As String
        Dim FileDate As Date
        Dim bDownloaded As Boolean
        Dim bDownloadSuccess As Boolean
        Dim DownloadMessage As String
        Dim bProcessed As Boolean
        Dim bProcessSuccess As Boolean
        Dim ProcessMessage As String
    End Structure

    ''' <summary>
    ''' Returns the time five minutes before the last equity tick as "HH:mm"; with the default 15:30
    ''' the result is 15:25. Today's date is only used to build a full Date so AddMinutes can work,
    ''' then dropped by the format.
    ''' </summary>
    Public Function LastTradingSystemSignal() As String
        Dim dDateTime As Date
        dDateTime = ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), gsLastIntraTickTime)
        dDateTime = dDateTime.AddMinutes(-5)
        Return Format(dDateTime, "HH:mm")
    End Function

    ''' <summary>
    ''' Same calculation for the commodity session; with the default 23:30 the result is 23:25.
    ''' </summary>
    Public Function LastTradingSystemSignalCommodities() As String
        Dim dDateTime As Date
        dDateTime = ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), gsLastIntraTickTimeCommodities)
        dDateTime = dDateTime.AddMinutes(-5)
        Return Format(dDateTime, "HH:mm")
    End Function

    ''' <summary>
    ''' Refreshes the intraday session times from the server file. The file is semicolon separated,
    ''' e.g. "09:15;09:20;15:30;09:55;23:30": fields 0-2 set the equity before-first, first and last
    ''' tick, field 3 the commodity before-first tick, field 4 the commodity last tick. The
    ''' commodity first tick is not read from the file but derived as before-first plus five
    ''' minutes.
    ''' </summary>
    Public Sub GetTimings()
        Main.gfrmMain.WriteToIntradayMsg("Retrieving Timing Information...", False, "")
        ' The parsing runs only when the download call returns 0; any other return leaves all
        ' timing globals at their current values and shows no message.
        If DownloadFileNew("idtiming.txt", "marketdata", gsINIPath & "PAUpdate") = 0 Then

            Dim sTiming As String
            Dim sFileName As String
            Dim sErr As String = ""

            sFileName = gsINIPath & "PAUpdate\idtiming.txt"
            sTiming = ""
            ' GetFileContents returns an empty string on any read error, which the check below
            ' treats the same as an empty file.
            sTiming = GetFileContents(sFileName, sErr)
            'Format
            '09:15;09:20;15:30;09:55;23:30
            '09:55;'10:00;23:30
            Dim arrStr() As String
            If Not sTiming = "" Then
                ' Splitting on the ";" character; a trailing semicolon would produce an extra
                ' empty field, which still counts toward the Length tests below.
                arrStr = sTiming.Split(";")
                ' Fewer than three fields means even the equity times are incomplete, so nothing
                ' is changed and the defaults stay in force.
                If arrStr.Length < 3 Then
                    MessageBox.Show("Could not retrieve a valid intrday timing file from the server. Make sure you are connected to the internet and open this window again. Presently using default values.", LicensedTo, MessageBoxButtons.OK)
                Else
                    gsBeforeFirstIntraTickTime = Trim(arrStr(0))
                    gsFirstIntraTickTime = Trim(arrStr(1))
                    gsLastIntraTickTime = Trim(arrStr(2))

                    ' A fourth field is optional; when absent the commodity before-first time is
                    ' cleared so the next check can fall back to the fixed defaults.
                    If arrStr.Length > 3 Then
                        gsBeforeFirstIntraTickTimeCommodities = Trim(arrStr(3))
                    Else
                        gsBeforeFirstIntraTickTimeCommodities = ""
                    End If
                    ' Missing or empty commodity field: both commodity start times are forced to
                    ' 09:55 and 10:00, replacing whatever values they held before this call.
                    If gsBeforeFirstIntraTickTimeCommodities = "" Then
                        gsBeforeFirstIntraTickTimeCommodities = "09:55"
                        gsFirstIntraTickTimeCommodities = "10:00"
                    Else
                        Dim dDateTime As Date
                        ' Example: a fourth field of "09:55" gives 10:00 as the first commodity
                        ' tick. The time is parsed by ConvertDateInternalToVB, so it must be in
                        ' the "HH:mm" form that routine expects.
                        dDateTime = ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), gsBeforeFirstIntraTickTimeCommodities)
                        dDateTime = dDateTime.AddMinutes(5)
                        gsFirstIntraTickTimeCommodities = Format(dDateTime, "HH:mm")
                    End If

                    ' The commodity last-tick time is replaced only when a fifth field exists;
                    ' otherwise it keeps its current value, which may be the default 23:30 or one
                    ' set by an earlier call.
                    If arrStr.Length > 4 Then gsLastIntraTickTimeCommodities = Trim(arrStr(4))
                End If
            Else
                MessageBox.Show("Could not retrieve the intrday timing file from the server. Make sure you are connected to the internet and open this window again. Presently using default values.", LicensedTo, MessageBoxButtons.OK)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the nine floating data windows (tick, trial, volume query, OBOS, commodity tick, both
    ''' TM windows, IDB and intraday rate). Each call sits in its own empty Try so a form that
    ''' throws, for example one already disposed, does not stop the rest from being hidden. The MDI
    ''' child forms opened further below are not touched.
    ''' </summary>
    Public Sub HideDataWindow()
        ''window tick ID
        If Not gfrmTick Is Nothing Then
            Try
                gfrmTick.Hide()
            Catch ex As Exception

            End Try
        End If

        If Not gfrmTrial Is Nothing Then
            Try
                gfrmTrial.Hide()
            Catch ex As Exception

            End Try
        End If
        If Not gfrmIntradayVolumeQuery Is Nothing Then
            Try
                gfrmIntradayVolumeQuery.Hide()
            Catch ex As Exception

            End Try
        End If

        If Not gfrmOBOS Is Nothing Then
            Try
                gfrmOBOS.Hide()
            Catch ex As Exception

            End Try
        End If
        ''window tick ID
        If Not gfrmTickComm Is Nothing Then
            Try
                gfrmTickComm.Hide()
            Catch ex As Exception

            End Try
        End If
        ''window trend monitor
        If Not gfrmTM1 Is Nothing Then
            Try
                gfrmTM1.Hide()
            Catch ex As Exception

            End Try
        End If
        If Not gfrmTM2 Is Nothing Then
            Try
                gfrmTM2.Hide()
            Catch ex As Exception

            End Try
        End If
        ''window intraday box
        If Not gfrmIDB Is Nothing Then
            Try
                gfrmIDB.Hide()
            Catch ex As Exception

            End Try
        End If
        ''window intraday rate
        If Not gfrmIntraRate Is Nothing Then
            Try
                gfrmIntraRate.Hide()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirror of HideDataWindow for the same nine forms, in the same order and with the same
    ''' per-form exception swallowing; forms that were never opened stay Nothing and are skipped.
    ''' </summary>
    Public Sub ShowDataWindow()
        ''window tick ID
        If Not gfrmTick Is Nothing Then
            Try
                gfrmTick.Show()
            Catch ex As Exception

            End Try
        End If

        If Not gfrmTrial Is Nothing Then
            Try
                gfrmTrial.Show()
            Catch ex As Exception

            End Try
        End If

        If Not gfrmIntradayVolumeQuery Is Nothing Then
            Try
                gfrmIntradayVolumeQuery.Show()
            Catch ex As Exception

            End Try
        End If

        If Not gfrmOBOS Is Nothing Then
            Try
                gfrmOBOS.Show()
            Catch ex As Exception

            End Try
        End If
        ''window tick ID
        If Not gfrmTickComm Is Nothing Then
            Try
                gfrmTickComm.Show()
            Catch ex As Exception

            End Try
        End If
        ''window trend monitor
        If Not gfrmTM1 Is Nothing Then
            Try
                gfrmTM1.Show()
            Catch ex As Exception

            End Try
        End If
        If Not gfrmTM2 Is Nothing Then
            Try
                gfrmTM2.Show()
            Catch ex As Exception

            End Try
        End If
        ''window intraday box
        If Not gfrmIDB Is Nothing Then
            Try
                gfrmIDB.Show()
            Catch ex As Exception

            End Try
        End If
        ''window intraday rate
        If Not gfrmIntraRate Is Nothing Then
            Try
                gfrmIntraRate.Show()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Creates the tick data window once, placed at the main window's top-left corner and kept
    ''' above other windows. If the reference is already set, nothing happens at all, not even Show,
    ''' so a hidden window has to be brought back with ShowDataWindow.
    ''' </summary>
    Public Sub OpenDataWindow()
        If gfrmTick Is Nothing Then
            gfrmTick = New frmTick
            gfrmTick.TopMost = True
            gfrmTick.Location = New Point(Main.gfrmMain.Location.X, Main.gfrmMain.Location.Y)
            gfrmTick.Show()
            Try
                ' Focus goes back to the main window right after Show, so the new floating window
                ' does not take keyboard input away from the chart.
                Main.gfrmMain.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Creates the options trader once as an MDI child of the main window; later calls do nothing
    ''' while the global reference is set.
    ''' </summary>
    Public Sub OpenPTOptionsTrader()
        If gfrmPTOptionsTrader Is Nothing Then
            gfrmPTOptionsTrader = New PTOptionTrader
            gfrmPTOptionsTrader.MdiParent = Main.gfrmMain
            gfrmPTOptionsTrader.Location = New Point(Main.gfrmMain.Location.X, Main.gfrmMain.Location.Y)
            gfrmPTOptionsTrader.Show()
            Try
                gfrmPTOptionsTrader.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Same single-instance pattern as OpenPTOptionsTrader, for the dashboard form.
    ''' </summary>
    Public Sub OpenFendadexDashboard()
        If gfrmFendadexDashboard Is Nothing Then
            gfrmFendadexDashboard = New frmFendadexDashboard
            gfrmFendadexDashboard.MdiParent = Main.gfrmMain
            gfrmFendadexDashboard.Location = New Point(Main.gfrmMain.Location.X, Main.gfrmMain.Location.Y)
            gfrmFendadexDashboard.Show()
            Try
                gfrmFendadexDashboard.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Same single-instance MDI child pattern, for the intraday stock picks form.
    ''' </summary>
    Public Sub OpenIDSP()
        If gfrmIDSP Is Nothing Then
            gfrmIDSP = New frmIntraStockPicks
            gfrmIDSP.MdiParent = gfrmMain
            gfrmIDSP.Location = New Point(Main.gfrmMain.Location.X, Main.gfrmMain.Location.Y)
            gfrmIDSP.Show()
            Try
                gfrmIDSP.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Single-instance floating window kept above the others; unlike OpenDataWindow, focus is given
    ''' to the new window itself.
    ''' </summary>
    Public Sub OpenTrialWindow()

        If gfrmTrial Is Nothing Then
            gfrmTrial = New frmTrial
            gfrmTrial.TopMost = True
            gfrmTrial.Location = New Point(gfrmTrial.Location.X, gfrmTrial.Location.Y)
            gfrmTrial.Show()
            Try
                gfrmTrial.Focus()
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Single-instance floating volume query window, created TopMost and focused.
    ''' </summary>
    Public Sub OpenIVQWindow()

        If gfrmIntradayVolumeQuery Is Nothing Then
            gfrmIntradayVolumeQuery = New frmIntradayVolumeQuery
            gfrmIntradayVolumeQuery.TopMost = True
            gfrmIntradayVolumeQuery.Location = New Point(gfrmIntradayVolumeQuery.Location.X, gfrmIntradayVolumeQuery.Location.Y)
            gfrmIntradayVolumeQuery.Show()
            Try
                gfrmIntradayVolumeQuery.Focus()
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Single-instance floating window; like OpenDataWindow it hands focus back to the main window
    ''' after showing.
    ''' </summary>
    Public Sub OpenOBOS()
        If gfrmOBOS Is Nothing Then
            gfrmOBOS = New frmOBOS
            gfrmOBOS.TopMost = True
            gfrmOBOS.Location = New Point(gfrmOBOS.Location.X, gfrmOBOS.Location.Y)
            gfrmOBOS.Show()
            Try
                Main.gfrmMain.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Commodity counterpart of the tick data window, created once, TopMost and focused.
    ''' </summary>
    Public Sub OpenDataWindowComm()
        If gfrmTickComm Is Nothing Then
            gfrmTickComm = New frmTickCommodity
            gfrmTickComm.TopMost = True
            gfrmTickComm.Location = New Point(gfrmTickComm.Location.X, gfrmTickComm.Location.Y)
            gfrmTickComm.Show()
            Try
                gfrmTickComm.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' gfrmTM1 and gfrmTM2 are two independent instances of the same frmTM class; each keeps its
    ''' own X position and takes its Y from the main window.
    ''' </summary>
    Public Sub OpenDataWindowTM1()
        If gfrmTM1 Is Nothing Then
            gfrmTM1 = New frmTM
            gfrmTM1.TopMost = True
            gfrmTM1.Location = New Point(gfrmTM1.Location.X, Main.gfrmMain.Location.Y)
            gfrmTM1.Show()
            Try
                gfrmTM1.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Second frmTM instance, created and positioned the same way as the first but tracked through
    ''' its own global so both can be open at once.
    ''' </summary>
    Public Sub OpenDataWindowTM2()
        If gfrmTM2 Is Nothing Then
            gfrmTM2 = New frmTM
            gfrmTM2.TopMost = True
            gfrmTM2.Location = New Point(gfrmTM2.Location.X, Main.gfrmMain.Location.Y)
            gfrmTM2.Show()
            Try
                gfrmTM2.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Single-instance IDB window, vertically aligned with the main window.
    ''' </summary>
    Public Sub OpenDataWindowIDB()
        If gfrmIDB Is Nothing Then
            gfrmIDB = New frmIDB
            gfrmIDB.TopMost = True
            gfrmIDB.Location = New Point(gfrmIDB.Location.X, Main.gfrmMain.Location.Y)
            gfrmIDB.Show()
            Try
                gfrmIDB.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Single-instance intraday rate window, created TopMost and focused.
    ''' </summary>
    Public Sub OpenDataWindowIntraQuote()
        If gfrmIntraRate Is Nothing Then
            gfrmIntraRate = New frmIntraRate
            gfrmIntraRate.TopMost = True
            gfrmIntraRate.Location = New Point(gfrmIntraRate.Location.X, gfrmIntraRate.Location.Y)
            gfrmIntraRate.Show()
            Try
                gfrmIntraRate.Focus()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Applies the stored WindowOpacity percentage to every open floating or child window; "80"
    ''' becomes 0.8. Val turns an empty or missing setting into 0, giving an opacity of 0.0. The key
    ''' is read again for each of the twelve forms, so one call can issue up to twelve settings
    ''' queries.
    ''' </summary>
    Public Sub SetDataWindowOpacity()
        If Not gfrmTick Is Nothing Then
            Try
                gfrmTick.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmPTOptionsTrader Is Nothing Then
            Try
                gfrmPTOptionsTrader.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmFendadexDashboard Is Nothing Then
            Try
                gfrmFendadexDashboard.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmIDSP Is Nothing Then
            Try
                gfrmIDSP.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmTrial Is Nothing Then
            Try
                gfrmTrial.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmIntradayVolumeQuery Is Nothing Then
            Try
                gfrmIntradayVolumeQuery.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmOBOS Is Nothing Then
            Try
                gfrmOBOS.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmTickComm Is Nothing Then
            Try
                gfrmTickComm.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmTM1 Is Nothing Then
            Try
                gfrmTM1.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmTM2 Is Nothing Then
            Try
                gfrmTM2.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmIDB Is Nothing Then
            Try
                gfrmIDB.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If
        If Not gfrmIntraRate Is Nothing Then
            Try
                gfrmIntraRate.Opacity = Val(GetKeyValue("WindowOpacity", "")) / 100
            Catch ex As Exception

            End Try
        End If


    End Sub

    ''' <summary>
    ''' Appends a line to pa.log in the settings folder by delegating to the library routine of the
    ''' same name; the -1 argument is passed through unchanged.
    ''' </summary>
    Public Sub LogString(ByVal sStr As String)
        Dim sLogFile As String
        sLogFile = Main.gsINIPath + "pa.log"
        GeneralLibrary.LogString(sStr, sLogFile, -1)
    End Sub

    ''' <summary>
    ''' Registers an open chart in gcolStocks, keyed by the form's myGuid, creating the collection
    ''' on first use. The form is late bound, so it must expose myGuid; adding a form whose key is
    ''' already present makes the Collection throw.
    ''' </summary>
    Public Sub AddChartFormToCollection(ByVal frm As Object)
        If gcolStocks Is Nothing Then
            gcolStocks = New Collection
        End If

        gcolStocks.Add(frm, frm.myGuid)
    End Sub

    ''' <summary>
    ''' Unregisters a chart by its myGuid key. The early returns cover a collection never created or
    ''' already empty, and On Error Resume Next silences a key that is not present, so calling this
    ''' twice for the same form is harmless.
    ''' </summary>
    Public Sub RemoveChartFormFromCollection(ByVal frm As Object)
        If gcolStocks Is Nothing Then Return
        If gcolStocks.Count = 0 Then Return

        On Error Resume Next
        gcolStocks.Remove(frm.myGuid)
    End Sub

    ''' <summary>
    ''' Looks for an open chart whose SecurityFilePath joined with SecuritySymbol equals sFilename,
    ''' e.g. path "D:\Data\" and symbol "ABC" match "D:\Data\ABC". On a match frmC is left pointing
    ''' at that form and True is returned; callers should rely on frmC only when the result is True.
    ''' Any late-binding error inside the loop is swallowed.
    ''' </summary>
    Public Function ChartExistsInCollection(ByVal sFilename As String, ByRef frmC As Object) As Boolean
        If gcolStocks Is Nothing Then Return False

        Try
            For Each frmC In gcolStocks
                If frmC.SecurityFilePath & frmC.SecuritySymbol = sFilename Then
                    ChartExistsInCollection = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        'The Filename is filepath + symbol. 
        'Therefore if the symbol is open with a different file path this does not work.
    End Function

    ''' <summary>
    ''' Reads one setting from the KeyValue table. A missing row returns sDefVal; any database error
    ''' shows a message box and also returns sDefVal, so callers cannot tell a missing key from a
    ''' failed read. Many routines here compare the result against "1", so values are stored as
    ''' text.
    ''' </summary>
    Public Function GetKeyValue(ByVal sKey As String, Optional ByVal sDefVal As String = "") As String
        Try
            Dim sSQL As String

            sSQL = "SELECT KeyValue FROM KeyValue WHERE Key = " + EncloseStrInQuotes(sKey)

            Dim dt As DataTable = OleDBLibrary.GetDataTable(sSQL, "KV", gsConStr, Nothing, 0)

            If dt.Rows.Count = 0 Then
                Return sDefVal
            End If

            ' Only the first matching row is used if the table holds duplicate keys.
            Return GetColumnValue(dt.Rows.Item(0), "KeyValue")

        Catch ex As Exception
            MsgBox("Error: " + ex.Message)
            Return sDefVal
        End Try
    End Function

    ''' <summary>
    ''' Insert-or-update for a single setting: a SELECT decides whether the key already exists, then
    ''' either an UPDATE or an INSERT is issued. The reader is closed on both branches before the
    ''' write is sent. Errors are reported in a message box and otherwise ignored.
    ''' </summary>
    Public Sub SetKeyValue(ByVal sKey As String, ByVal sValue As String)
        Try

            Dim dr As OleDbDataReader
            Dim sSQL As String
            sSQL = "SELECT * FROM [KeyValue] WHERE [Key] = " + DataLibrary.EncloseStrInQuotes(sKey)

            dr = OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
            If dr.Read Then
                dr.Close()
                sSQL = "UPDATE [KeyValue] SET [KeyValue] = " + DataLibrary.EncloseStrInQuotes(sValue) _
                                    + " WHERE [Key] = " + DataLibrary.EncloseStrInQuotes(sKey)
                OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr, -1, -1)
            Else
                dr.Close()
                sSQL = "INSERT INTO [KeyValue] ([Key], [KeyValue]) VALUES (" + _
                DataLibrary.EncloseStrInQuotes(sKey) + "," + _
                DataLibrary.EncloseStrInQuotes(sValue) + ")"
                OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr, -1, -1)
            End If
        Catch ex As Exception
            MsgBox("Error: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a chart window for one security. Steps: reuse an already open chart, read the
    ''' security's date range and native periodicity, optionally let the user narrow the dates, pick
    ''' the chart form type, choose the periodicity, initialise the form, and only then register and
    ''' show it. The wait cursor is restored on every exit path.
    ''' </summary>
    Public Sub OpenChart(ByVal sStockFilename As String, ByVal sSecSymbol As String, Optional ByVal bShowStat As Boolean = True, _
    Optional ByVal bAskForDate As Boolean = True, Optional ByVal sStockGroup As String = "", Optional ByVal bGroupIsFav As Boolean = False, _
    Optional ByVal PeriodicityOverride As Easychart.Finance.DataProvider.MetaStockTimeFrame = Easychart.Finance.DataProvider.MetaStockTimeFrame.UnKnown, _
    Optional ByVal bInternalData As Boolean = False)

        Dim sSecurityName As String
        Dim sFirstDate As String
        Dim sLastDate As String
        Dim sTillTime As String = ""
        Dim chldChart As Object = Nothing

        Dim nPeriodicity As Easychart.Finance.DataProvider.MetaStockTimeFrame
        Dim nInterval As Single
        Dim nRetCode As Integer


        ' An open chart for the same path and symbol is brought forward instead of opening a
        ' second copy, except in admin mode, where duplicates are allowed. Because And does not
        ' short-circuit, the collection is searched even in admin mode.
        If ChartExistsInCollection(sStockFilename + sSecSymbol, chldChart) And Not gbAdminMode Then
            If Not chldChart Is Nothing Then
                chldChart.BringToFront()
                chldChart.Focus()
                chldChart.Activate()
            End If
            Exit Sub
        End If


        Cursor.Current = Cursors.WaitCursor

        ' Internally held intraday data has no file header to read, so periodicity is fixed to
        ' Minutes and the dates stay empty unless simulation mode fills them in below.
        If bInternalData Then

            nPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes


        Else
            ' A return code of 1 means the security header could not be read; the routine stops
            ' before creating any form.
            nRetCode = Metastock.GetSecurityInformation(Nothing, sStockFilename, sSecSymbol, sSecurityName, sFirstDate, sLastDate, nPeriodicity, nInterval)
            If nRetCode = 1 Then
                MessageBox.Show("Error retrieving stock information.")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
        End If
        

        ' The date range dialog appears only when the PromptForDate setting is "1", the caller
        ' allows it, and the data is not internal. Cancelling abandons the whole open; otherwise
        ' the dialog's edited dates replace the ones read from the file.
        If GetKeyValue("PromptForDate", "") = "1" And bAskForDate And Not bInternalData Then
            Dim frmDateRangeDlg As frmDateRange
            frmDateRangeDlg = New frmDateRange
            frmDateRangeDlg.Initialise(sFirstDate, sLastDate)
            If frmDateRangeDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                frmDateRangeDlg.Dispose()
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            sFirstDate = frmDateRangeDlg.txtFirstDate.Text
            sLastDate = frmDateRangeDlg.txtLastDate.Text
            frmDateRangeDlg.Dispose()
        End If

        If bInternalData Then
            ' In simulation mode the dates come from the intraday master lookup, and the user is
            ' then asked for an end date and an end time, with 15:30 offered as the default time.
            If gbSimulationMode Then
                Dim sID As String = ""
                nRetCode = Metastock.GetSecurityMasterInformation_ID(sID, sSecSymbol, sFirstDate, sLastDate, nPeriodicity, nInterval, 0, 0, "", 5, False)
                If nRetCode = 1 Then
                    MessageBox.Show("Error retrieving stock information.")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                sLastDate = Easychart.Finance.Win.InputBox.ShowInputBox("Enter till date:", sLastDate)
                sTillTime = Easychart.Finance.Win.InputBox.ShowInputBox("Enter till time:", "15:30")

            End If
            ' Internal data always gets the intraday chart form; everything else gets the standard
            ' chart form.
            chldChart = New frmChartIntraday
        Else
            chldChart = New frmChart
        End If

        ' The filename is kept in Tag so the form carries its source file with it.
        chldChart.Tag = sStockFilename
        chldChart.MdiParent = gfrmMain

        ' Periodicity rules: for non-minute data an explicit override wins, e.g. a daily file
        ' opened with Weekly shows weekly bars. For minute data the override is ignored, frmChart
        ' gets the file's own periodicity, and frmChartIntraday is left with whatever default it
        ' has.
        If Not PeriodicityOverride = Easychart.Finance.DataProvider.MetaStockTimeFrame.UnKnown Then
            If Not nPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes Then
                chldChart.ChartDataPeriodicity = PeriodicityOverride
            Else
                If TypeOf chldChart Is frmChart Then
                    chldChart.ChartDataPeriodicity = nPeriodicity
                End If
            End If
        Else
            If Not nPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes Then
                ' With no override, the DCT setting picks the default timeframe for non-minute
                ' data; "<Default>", an empty value or any unrecognised text keeps the file's
                ' native periodicity, while "Monthly" on a daily file shows monthly bars.
                Select Case GetKeyValue("DCT", "")
                    Case "<Default>"
                        chldChart.ChartDataPeriodicity = nPeriodicity
                    Case "Daily"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Daily
                    Case "Weekly"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Weekly
                    Case "Monthly"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Monthly
                    Case "Quarterly"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Quarterly
                    Case "Yearly"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Yearly
                    Case Else
                        chldChart.ChartDataPeriodicity = nPeriodicity
                End Select
            Else
                If TypeOf chldChart Is frmChart Then
                    chldChart.ChartDataPeriodicity = nPeriodicity
                End If
            End If
        End If
        ' Non-minute charts always get an interval of 1; minute charts keep the interval the form
        ' sets itself.
        If Not nPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes Then
            chldChart.ChartDataInterval = 1
        End If
        chldChart.ShowStats(bShowStat)
        ' Initialise returning 0 means the data loaded; only then is the form positioned,
        ' registered in gcolStocks and shown. Any other value disposes the form so nothing
        ' half-built is left open.
        If chldChart.Initialise(sStockFilename, sSecSymbol, sFirstDate, sLastDate, sStockGroup, bGroupIsFav, sTillTime) = 0 Then
            chldChart.Location = New System.Drawing.Point(0, 0)
            AddChartFormToCollection(chldChart)
            chldChart.Show()
        Else
            chldChart.Dispose()
        End If

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Saves a favourite, keeping exactly one row per stock code, file path and subfolder: matching
    ''' rows are deleted first and a fresh row is inserted. An empty subfolder matches both '' and
    ''' NULL in the database, so rows written either way are found. The name and code are cleaned of
    ''' trailing padding before insert.
    ''' </summary>
    Public Sub AddToFavourite(ByVal sStockName As String, ByVal sStockCode As String, ByVal sFilePath As String, ByVal sSubFolder As String)
        Dim sSQL As String
        sSQL = "SELECT * FROM Favourites WHERE StockCode = " + EncloseStrInQuotes(sStockCode)
        sSQL = sSQL + " AND FilePath = " + EncloseStrInQuotes(sFilePath)
        If sSubFolder = "" Then
            sSQL = sSQL + " AND (SubFolder = '' OR SubFolder IS NULL)"
        Else
            sSQL = sSQL + " AND SubFolder = " + EncloseStrInQuotes(sSubFolder)
        End If
        Dim dt As DataTable = OleDBLibrary.GetDataTable(sSQL, "T", gsConStr, Nothing, 0)
        Dim sFields As String
        Dim sValues As String

        ' A nonzero row count counts as True, so the delete runs whenever at least one matching
        ' row exists.
        If dt.Rows.Count Then
            ''They are present therefore delete them
            sSQL = "DELETE FROM Favourites WHERE StockCode = " + EncloseStrInQuotes(sStockCode)
            sSQL = sSQL + " AND FilePath = " + EncloseStrInQuotes(sFilePath)
            If sSubFolder = "" Then
                sSQL = sSQL + " AND (SubFolder = '' OR SubFolder IS NULL)"
            Else
                sSQL = sSQL + " AND SubFolder = " + EncloseStrInQuotes(sSubFolder)
            End If
            OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr, -1, -1)
        End If

        ' BuildSQLForInsert accumulates the column list and the value list through its ByRef
        ' arguments, one column per call; the four calls must stay paired so columns and values
        ' line up.
        BuildSQLForInsert(sFields, sValues, "[StockName]", EncloseStrInQuotes(RemoveUnPrintableChars(sStockName)))
        BuildSQLForInsert(sFields, sValues, "[StockCode]", EncloseStrInQuotes(RemoveUnPrintableChars(sStockCode)))
        BuildSQLForInsert(sFields, sValues, "[FilePath]", EncloseStrInQuotes(sFilePath))
        BuildSQLForInsert(sFields, sValues, "[SubFolder]", EncloseStrInQuotes(sSubFolder))

        sSQL = "INSERT INTO Favourites " + sFields + " VALUES " + sValues
        OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr, -1, -1)
    End Sub

    ''' <summary>
    ''' Deletes the favourite identified by code, path and subfolder, using the same rule as
    ''' AddToFavourite that an empty subfolder matches both '' and NULL.
    ''' </summary>
    Public Sub RemoveFromFavourite(ByVal sStockCode As String, ByVal sFilePath As String, ByVal sSubfolder As String)
        Dim sSQL As String

        If sSubfolder = "" Then
            sSQL = "DELETE FROM Favourites WHERE StockCode = " + EncloseStrInQuotes(sStockCode) + " AND FilePath = " + EncloseStrInQuotes(sFilePath) + " AND (SubFolder = '' OR SubFolder IS NULL)"
        Else
            sSQL = "DELETE FROM Favourites WHERE StockCode = " + EncloseStrInQuotes(sStockCode) + " AND FilePath = " + EncloseStrInQuotes(sFilePath) + " AND SubFolder = " + EncloseStrInQuotes(sSubfolder)
        End If
        OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr, -1, -1)
    End Sub

    ''' <summary>
    ''' Removes every alert row for the stock code, whatever its file path.
    ''' </summary>
    Public Sub RemoveFromAlert(ByVal sStockCode As String)
        Dim sSQL As String
        sSQL = "DELETE FROM Alerts WHERE StockCode = " + EncloseStrInQuotes(sStockCode)
        OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr, -1, -1)
    End Sub

    ''' <summary>
    ''' Stores a price alert with up to two conditions. The alert is inserted only when no row for
    ''' this stock code exists; an existing alert is left exactly as it is, so changing one means
    ''' removing it first with RemoveFromAlert.
    ''' </summary>
    Public Sub AddToAlert(ByVal sStockCode As String, ByVal sStockName As String, _
    ByVal sFilePath As String, ByVal sCondition1 As String, ByVal dPrice1 As Double, ByVal sCondition2 As String, _
    ByVal dPrice2 As Double, ByVal sRem1 As String, ByVal sRem2 As String)
        Dim sSQL As String
        Dim sFields As String = ""
        Dim sValues As String = ""
        sSQL = "SELECT * FROM Alerts WHERE StockCode = " + EncloseStrInQuotes(sStockCode)
        Dim dt As DataTable = OleDBLibrary.GetDataTable(sSQL, "T", gsConStr, Nothing, 0)
        If dt.Rows.Count = 0 Then
            BuildSQLForInsert(sFields, sValues, "StockName", EncloseStrInQuotes(sStockName))
            BuildSQLForInsert(sFields, sValues, "StockCode", EncloseStrInQuotes(sStockCode))
            BuildSQLForInsert(sFields, sValues, "FilePath", EncloseStrInQuotes(sFilePath))
            BuildSQLForInsert(sFields, sValues, "Rem1", EncloseStrInQuotes(sRem1))
            BuildSQLForInsert(sFields, sValues, "Condition1", EncloseStrInQuotes(sCondition1))
            ' Prices go into the SQL as numbers without quotes, while every text column is wrapped
            ' by EncloseStrInQuotes.
            BuildSQLForInsert(sFields, sValues, "Price1", dPrice1.ToString)
            BuildSQLForInsert(sFields, sValues, "Condition2", EncloseStrInQuotes(sCondition2))
            BuildSQLForInsert(sFields, sValues, "Price2", dPrice2.ToString)
            BuildSQLForInsert(sFields, sValues, "Rem2", EncloseStrInQuotes(sRem2))

            sSQL = "INSERT INTO Alerts " + sFields + " VALUES " + sValues
            OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr, -1, -1)
        End If
    End Sub

    ''' <summary>
    ''' Checks every stored alert against the latest price and returns True as soon as one condition
    ''' holds. Each row can carry two conditions (=, &lt;, &lt;=, &gt;, &gt;=); an empty condition
    ''' is skipped, and any other text never matches. Example: Condition1 "&gt;" with Price1 420 and
    ''' a current price of 421.5 raises the alert. Any database or lookup error ends the scan
    ''' silently.
    ''' </summary>
    Public Function CheckIfAlertsRaised() As Boolean
        Dim dr As OleDbDataReader
        Dim sSQL As String

        Dim sCondition As String
        Dim dPrice As Double
        Dim nRetCode As Integer
        Dim dCurPrice As Double
        Dim bRaised As Boolean = False

        Try
            sSQL = "SELECT * FROM Alerts ORDER BY StockCode"
            dr = OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
            While dr.Read
                sCondition = GetColumnValue(dr, "Condition1")
                If Not sCondition = "" Then
                    dPrice = Val(GetColumnValue(dr, "Price1"))
                    ' Rows with no file path are intraday symbols looked up by code; rows with a
                    ' path are read from that data file. Both lookups return the latest price
                    ' through the ByRef dCurPrice argument.
                    If GetColumnValue(dr, "FilePath") = "" Then
                        nRetCode = Metastock.GetSecurityMasterInformation_ID("", GetColumnValue(dr, "StockCode"), "", "", Nothing, Nothing, dCurPrice, 0, "", 5, False)
                    Else
                        nRetCode = Metastock.GetSecurityMasterInformation(GetColumnValue(dr, "FilePath"), "", GetColumnValue(dr, "StockCode"), "", "", Nothing, Nothing, dCurPrice, 0, "")
                    End If
                    ' A nonzero return code means the price could not be read, so that condition
                    ' is skipped rather than compared against a stale or zero price.
                    If nRetCode = 0 Then
                        Select Case sCondition
                            Case "="
                                If dCurPrice = dPrice Then
                                    bRaised = True
                                End If
                            Case "<"
                                If dCurPrice < dPrice Then
                                    bRaised = True
                                End If
                            Case "<="
                                If dCurPrice <= dPrice Then
                                    bRaised = True
                                End If
                            Case ">"
                                If dCurPrice > dPrice Then
                                    bRaised = True
                                End If
                            Case ">="
                                If dCurPrice >= dPrice Then
                                    bRaised = True
                                End If
                        End Select
                        ' The first match ends the whole scan, so at most one alert is detected
                        ' per call and later rows are not examined.
                        If bRaised Then
                            Exit While
                        End If
                    End If
                End If
                ' The second condition is evaluated the same way, with its own price fetched
                ' again, so either condition alone can raise the alert.
                sCondition = GetColumnValue(dr, "Condition2")
                If Not sCondition = "" Then
                    dPrice = Val(GetColumnValue(dr, "Price2"))
                    If GetColumnValue(dr, "FilePath") = "" Then
                        nRetCode = Metastock.GetSecurityMasterInformation_ID("", GetColumnValue(dr, "StockCode"), "", "", Nothing, Nothing, dCurPrice, 0, "", 5, False)
                    Else
                        nRetCode = Metastock.GetSecurityMasterInformation(GetColumnValue(dr, "FilePath"), "", GetColumnValue(dr, "StockCode"), "", "", Nothing, Nothing, dCurPrice, 0, "")
                    End If
                    If nRetCode = 0 Then
                        Select Case sCondition
                            Case "="
                                If dCurPrice = dPrice Then
                                    bRaised = True
                                End If
                            Case "<"
                                If dCurPrice < dPrice Then
                                    bRaised = True
                                End If
                            Case "<="
                                If dCurPrice <= dPrice Then
                                    bRaised = True
                                End If
                            Case ">"
                                If dCurPrice > dPrice Then
                                    bRaised = True
                                End If
                            Case ">="
                                If dCurPrice >= dPrice Then
                                    bRaised = True
                                End If
                        End Select
                        If bRaised Then
                            Exit While
                        End If
                    End If
                End If
            End While
            ' The reader is closed here only on the normal path; an exception inside the loop
            ' jumps straight to the empty Catch.
            dr.Close()
        Catch ex As Exception
        End Try
        If bRaised Then
            Try
                ' The reminder sound plays only when equity or commodity intraday is switched on
                ' ("1"); the return value still reports the alert either way.
                If GetKeyValue("IntradayActive", "") = "1" Or GetKeyValue("CommodityIntradayActive", "") = "1" Then
                    Dim sSoundFile As String
                    sSoundFile = gsINIPath + "REMINDER.WAV"
                    PlaySound(sSoundFile, 0, SND_FILENAME)
                End If
            Catch ex As Exception

            End Try
        End If
        Return bRaised
    End Function

    ''' <summary>
    ''' Splits a combined key at the first character with code 255: everything before it is the
    ''' path, everything after it the symbol. If the separator is missing, sPath and sSymbol keep
    ''' whatever the caller passed in.
    ''' </summary>
    Public Sub SplitPathAndSymbol(ByVal sFile As String, ByRef sPath As String, ByRef sSymbol As String)
        Dim nIndex As Integer
        nIndex = sFile.IndexOf(Chr(255))
        If Not nIndex = -1 Then
            sPath = sFile.Substring(0, nIndex)
            sSymbol = sFile.Substring(nIndex + 1)
        End If
    End Sub

    ''' <summary>
    ''' Reads a whole text file into a string. On failure the exception message goes into ErrInfo
    ''' and an empty string is returned, which looks the same as an empty file unless the caller
    ''' checks ErrInfo.
    ''' </summary>
    Public Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String
        Dim strContents As String
        Dim objReader As IO.StreamReader
        Try

            objReader = New IO.StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Fills a late-bound array with all group names in name order, growing it by one element per
    ''' row with ReDim Preserve. When the table is empty, arr is never resized and keeps whatever
    ''' the caller passed in.
    ''' </summary>
    Public Sub FillStockGroups(ByRef arr As Object)
        Dim dr As OleDbDataReader
        Dim nCount As Integer = 0
        Dim sSQL As String

        sSQL = "SELECT * FROM GroupMaster ORDER BY GroupName"
        dr = OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
        While dr.Read
            ReDim Preserve arr(nCount)
            arr(nCount) = GetColumnValue(dr, "GroupName")
            nCount = nCount + 1
        End While
        dr.Close()
    End Sub

    ''' <summary>
    ''' Same filling pattern, but the distinct group names come from the PivotPoints table on the
    ''' separate pivot-point connection gsPPConstr.
    ''' </summary>
    Public Sub FillPPStockGroups(ByRef arr As Object)
        Dim dr As OleDbDataReader
        Dim nCount As Integer = 0
        Dim sSQL As String

        sSQL = "SELECT DISTINCT GroupName FROM PivotPoints ORDER BY GroupName"
        dr = OleDBLibrary.GetDataReader(sSQL, gsPPConstr, Nothing, 0)
        While dr.Read
            ReDim Preserve arr(nCount)
            arr(nCount) = GetColumnValue(dr, "GroupName")
            nCount = nCount + 1
        End While
        dr.Close()
    End Sub

    ''' <summary>
    ''' Cleans fixed-width text read from data files: it cuts at the first NUL character, trims
    ''' spaces and then removes every character with code 28. Example: "ABC  " followed by a NUL and
    ''' padding becomes "ABC".
    ''' </summary>
    Public Function RemoveUnPrintableChars(ByVal sStr As String) As String
        Dim sFinalStr As String
        Dim nIndex As Integer = sStr.IndexOf(Chr(0))
        If Not nIndex = -1 Then
            sFinalStr = Trim(sStr.Substring(0, nIndex))
        Else
            sFinalStr = Trim(sStr)
        End If

        sFinalStr = Replace(sFinalStr, Chr(28), "")
        Return sFinalStr
    End Function

    ''' <summary>
    ''' Opens the address or file with its default handler through the shell; UseShellExecute is
    ''' what allows a plain URL to open in the default browser rather than being run as a program.
    ''' </summary>
    Public Sub LaunchURL(ByVal sURL As String)
        Dim sInfo As ProcessStartInfo = New ProcessStartInfo(sURL)
        sInfo.UseShellExecute = True
        sInfo.WindowStyle = ProcessWindowStyle.Normal

        Dim p As Process = System.Diagnostics.Process.Start(sInfo)
    End Sub

    ''' <summary>
    ''' Builds the title used on message boxes: one of two product labels chosen by whether
    ''' gnLicence is 2, with " Pro" appended when either intraday flag is "1". Each call makes up to
    ''' two settings reads.
    ''' </summary>
    Public Function LicensedTo() As String
        Dim sStr As String = ""
        If gnLicence = 2 Then
            sStr = "fenrarel"
        Else
            sStr = "FENDADEX"
        End If
        If GetKeyValue("IntradayActive", "") = "1" Or GetKeyValue("CommodityIntradayActive", "") = "1" Then sStr = sStr + " Pro"
        Return sStr
    End Function

    ''' <summary>
    ''' Licence-specific marker; the export routines write it as the first line of alert and
    ''' favourite files and the import routines reject any file whose first line differs, so files
    ''' made under one licence type cannot be loaded under the other.
    ''' </summary>
    Public Function CustomerSpecificDataDir() As String
        If gnLicence = 2 Then
            Return "WELTANEXDATA"
        Else
            Return "FENDADEXDATA"
        End If
    End Function

    ''' <summary>
    ''' Exports all alerts, ordered by stock code, to a tab-separated text file. Layout: the licence
    ''' marker line, then per alert StockCode, FilePath, StockName, Condition1, Price1, Rem1,
    ''' Condition2, Price2, Rem2. LoadAlertsFromTextFile reads this exact column order. Cancelling
    ''' the dialog exits before any file is created.
    ''' </summary>
    Public Sub SaveAlertsToTextFile(ByRef SaveFileDialog1 As SaveFileDialog)
        If Not SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub

        Dim fWrite As System.IO.StreamWriter = New System.IO.StreamWriter(SaveFileDialog1.FileName)
        Dim dr As OleDbDataReader
        Dim sSQL As String
        Dim sLine As String

        fWrite.WriteLine(CustomerSpecificDataDir())
        sSQL = "SELECT * FROM Alerts ORDER BY StockCode"
        dr = OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
        While dr.Read
            sLine = GetColumnValue(dr, "StockCode") + vbTab + GetColumnValue(dr, "FilePath") + vbTab + GetColumnValue(dr, "StockName") + vbTab
            sLine = sLine + GetColumnValue(dr, "Condition1") + vbTab + GetColumnValue(dr, "Price1") + vbTab + GetColumnValue(dr, "Rem1") + vbTab
            sLine = sLine + GetColumnValue(dr, "Condition2") + vbTab + GetColumnValue(dr, "Price2") + vbTab + GetColumnValue(dr, "Rem2")
            fWrite.WriteLine(sLine)
        End While
        fWrite.Close()
        dr.Close()
        MsgBox("Alerts saved to file: " + SaveFileDialog1.FileName, , LicensedTo)
    End Sub

    ''' <summary>
    ''' Exports favourites in the same way, with four tab-separated columns per line: StockCode,
    ''' FilePath, StockName, SubFolder.
    ''' </summary>
    Public Sub SaveFavouritesToTextFile(ByRef SaveFileDialog1 As SaveFileDialog)
        If Not SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub

        Dim fWrite As System.IO.StreamWriter = New System.IO.StreamWriter(SaveFileDialog1.FileName)
        Dim dr As OleDbDataReader
        Dim sSQL As String
        Dim sLine As String

        fWrite.WriteLine(CustomerSpecificDataDir())
        sSQL = "SELECT * FROM Favourites ORDER BY StockCode"
        dr = OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
        While dr.Read
            sLine = GetColumnValue(dr, "StockCode") + vbTab + GetColumnValue(dr, "FilePath") + vbTab + GetColumnValue(dr, "StockName") + vbTab
            sLine = sLine + GetColumnValue(dr, "SubFolder")
            fWrite.WriteLine(sLine)
        End While
        fWrite.Close()
        dr.Close()
        MsgBox("Favourites saved to file: " + SaveFileDialog1.FileName, , LicensedTo)
    End Sub

    ''' <summary>
    ''' Replaces all alerts with those in a previously exported file. The marker line is checked
    ''' first, then the Alerts table is emptied and each line is re-added through AddToAlert.
    ''' Because AddToAlert skips codes already present, only the first line for any given code
    ''' survives.
    ''' </summary>
    Public Sub LoadAlertsFromTextFile(ByRef OpenFileDialog1 As OpenFileDialog)
        If Not OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub

        Dim fRead As System.IO.StreamReader = New System.IO.StreamReader(OpenFileDialog1.FileName)
        Dim sLine As String
        Dim sStr() As String

        If Not fRead.ReadLine = CustomerSpecificDataDir() Then
            fRead.Close()
            MsgBox("The specified file is not a valid alert file!", , LicensedTo)
        Else
            OleDBLibrary.FireSQL("DELETE FROM Alerts", Nothing, gsConStr, -1, -1)
            While Not fRead.EndOfStream
                sLine = fRead.ReadLine
                ' Each line must have nine tab-separated fields; a shorter line throws from the
                ' array index, and this routine does not catch it, so alerts added before that
                ' line remain while the rest are lost.
                sStr = sLine.Split(vbTab)
                ' Arguments are reordered to fit AddToAlert's parameter order: code 0, name 2,
                ' path 1, condition1 3, price1 4, condition2 6, price2 7, rem1 5, rem2 8; the
                ' price strings are converted to Double on the way in.
                AddToAlert(sStr(0), sStr(2), sStr(1), sStr(3), sStr(4), sStr(6), sStr(7), sStr(5), sStr(8))
                sStr = Nothing
            End While
            fRead.Close()
            MsgBox("Alerts loaded from file: " + OpenFileDialog1.FileName, , LicensedTo)
        End If
    End Sub

    ''' <summary>
    ''' Replaces all favourites with those in a previously exported file, after the same marker
    ''' check. The subfolder column is optional, so older three-column files load with an empty
    ''' subfolder; at least three columns are still required.
    ''' </summary>
    Public Sub LoadFavouritesFromTextFile(ByRef OpenFileDialog1 As OpenFileDialog)
        If Not OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub

        Dim fRead As System.IO.StreamReader = New System.IO.StreamReader(OpenFileDialog1.FileName)
        Dim sLine As String
        Dim sStr() As String

        If Not fRead.ReadLine = CustomerSpecificDataDir() Then
            fRead.Close()
            MsgBox("The specified file is not a valid favoutites file!", , LicensedTo)
        Else
            OleDBLibrary.FireSQL("DELETE FROM Favourites", Nothing, gsConStr, -1, -1)

            While Not fRead.EndOfStream
                sLine = fRead.ReadLine
                sStr = sLine.Split(vbTab)
                If sStr.Length > 3 Then
                    sLine = sStr(3)
                Else
                    sLine = ""
                End If
                AddToFavourite(sStr(2), sStr(0), sStr(1), sLine)
                sStr = Nothing
            End While
            fRead.Close()
            MsgBox("Favourites loaded from file: " + OpenFileDialog1.FileName, , LicensedTo)
        End If
    End Sub

    ''' <summary>
    ''' Shows an exception's message, followed after "/" by the inner exception's message when there
    ''' is one, under the given prefix. A Nothing exception shows no box at all. The box title is
    ''' empty.
    ''' </summary>
    Public Sub GenericErrorMessage(ByVal ex As Exception, Optional ByVal sPrefix As String = "")
        Dim sMsg As String

        sMsg = sPrefix + vbNewLine + "Message: " ''As per Client req. on 20 March 2017 Change Error Message

        If ex Is Nothing Then Exit Sub
        sMsg = sMsg + ex.Message

        If Not ex.InnerException Is Nothing Then
            sMsg = sMsg + "/" + ex.InnerException.Message
        End If
        ''As per Client req. on 20 March 2017 Change Error Message
        MsgBox(sMsg, , "")

    End Sub

    ''' <summary>
    ''' Shows a modal help box. Known keys are replaced by their help text; any other string is
    ''' shown exactly as given, so callers can pass free text. A non-empty title is placed above the
    ''' text with a blank line between them, and a non-empty title bar replaces the window caption.
    ''' </summary>
    Public Sub ShowContextHelp(ByVal sHelp As String, Optional ByVal sTitle As String = "", Optional ByVal sTitleBar As String = "")
        Select Case sHelp
            Case "fileopenbrowse"
                sHelp = "Allows you to select a stock file by browsing your local drive."
            Case "fileopensearch"
                sHelp = "Allows you to select a stock file by searching a particular exchange and specifying one or more characters as search string."
            Case "save"
                sHelp = "Saves the chart layout along with all the studies and indicators."
            Case "printpreview"
                sHelp = "Displays the chart in print preview. You can then print it on to the printer."
            Case "fundinfo"
                sHelp = "Displays the stock fundamental informaton dialog box. From this dialog you can choose one of the many fundamental parameters to see the information on BSE/NSE/Yahoo Finance or Google Finance website."
            Case "refresh"
                sHelp = "Refreshes the chart"
            Case "alert"
                sHelp = "Technical Analysts often wait and watch for certain price levels to be reached or to be broken by a stock. " +
                         "Till such a level isn’t reached, they are not interested in that scrip. If you are tracking a lot of stocks, " +
                         "it often becomes cumbersome to keep of note of such price levels and then remember to watch the stocks every day. " +
                         "Alerts do just that for you! " + vbNewLine + vbNewLine + "Example: If I want to keep a watch on Ranbaxy labs. " +
                         "which is trading at 401.75, and need an alert to be raised when it closes above 420."
            Case "copy"
                sHelp = "Copies the chart image to clipboard. Useful if you wish to send the chart as a image in a email or use " +
                        "it in any document."
            Case "toggledatawindow"
                sHelp = "Hides or Displays the data window. The data window displays information for a day over which the mouse " +
                         "is hovering. The fields displayed are Open, High, Low, Close, and Volume."
            Case "openportfolio"
                sHelp = "Launches the portfolio tracker window."
            Case "openportfolioid"
                sHelp = "Launches the portfolio tracker window for intraday stocks."
            Case "toggletm"
                sHelp = "Apply or Remove a Trading system on the chart. See Help->Help on Trading Systems for more information."
            Case "tbbCursorCrossHair"
                sHelp = "Displays crosshair cursor. Check and compare prices on the chart with the help of Crosshair Pointer."
            Case "tbbCursorPointer"
                sHelp = "Displays cursor as pointer. Check and compare prices on the chart with the help of Pointer."

            Case "tbbPriceLine"
                sHelp = "Priceline is a useful tool for finding price targets. On selecting the tool, you will have to " +
                         "provide two vertical points on the chart. For example point one can be the bottom of consolidation " +
                         "and point two can be the top of the consolidation. On providing these two points, fendadex will " +
                         "display on the chart the price difference between the two points in absolute terms and in percentage " +
                         "terms as well. This can then be used to find the target of the move out of the consolidation zone."
            Case "tbbDrawTrendline"
                sHelp = "A line constructed by connecting a series of descending peaks or ascending troughs. The more times a " +
                        "trendline has been touched increases the significance of a break in the trendline. It can act as " +
                        "either support or resistance. On selecting the tool, you will have to " +
                        "provide two points on the chart."
            Case "tbbDrawText"
                sHelp = "Allows you to place a text label on the chart. You can write free text inside the text label. " +
                          "Useful for putting comments on a chart."
            Case "tbbDrawCircle"
                sHelp = "You can use the circle tool to draw a circle on the chart to highlight a particular formation."
            Case "tbbDrawFibo"
                sHelp = "Fibonacci retracement is a very popular tool among technical traders and is based on the key " +
                          "numbers identified by mathematician Leonardo Fibonacci in the thirteenth century. Fibonacci " +
                          "retracement is created by taking two extreme points (usually a major peak and trough) on a " +
                          "stock chart and dividing the vertical distance by the key Fibonacci ratios of 23.6%, 38.2%, 50%, " +
                          "61.8% and 100%. Once these levels are identified, horizontal lines are drawn and used to identify " +
                          "possible support and resistance levels."
            Case "tbbDrawTriangle"
                sHelp = "A technical analysis pattern created by drawing trendlines along a price range that gets narrower " +
                        "over time because of lower tops and higher bottoms. Variations of a triangle include ascending and " +
                         "descending triangles. Triangles are very similar to wedges and pennants. You can simply identifying " +
                         "breakouts by drawing a triangle on the confined trading range using the triangle tool."
            Case "tbbDrawRect"
                sHelp = "The bounded range, or rectangle, is a period of consolidation in which market participants are " +
                        "generally indecisive. The formation of this pattern will see the price of the security test the " +
                        "levels of support and resistance several times before a breakout. Once the security breaks out of the range, " +
                        "in either direction, it is considered to be trending in the direction of the breakout. Use the rectangle " +
                        "tool to identify/mark consolidation zones on a chart."
            Case "tbbDrawErrorChannel"
                sHelp = "A Standard Error Channel is created by drawing parallel lines, based on a number of standard errors, " +
                        "above and below the Linear Regression Trendline. Price movements are often characterized by swings from " +
                        "one extreme to the other."
            Case "tbbDrawHorizLine"
                sHelp = "You can draw a horizontal line to identify and check for breakout from resistances."
            Case "tbbDrawVertline"
                sHelp = "You can draw a vertical line to specify or mark particular dates on the chart."
            Case "tbbColor"
                sHelp = "Select a line, circle, triangle, rectangle or text label object and click on the pencil tool to modify its" +
                        " properties like color, line width etc."
            Case "tbbImage"
                sHelp = "Using this tool, you can insert one of the stock images on the chart. Images can often be used to identify " +
                        "trend or a trading signal etc."
            Case "tbbZoomAll"
                sHelp = "Clicking on Zoom All with display the entire chart i.e. from the 1st date till the most recent date."
            Case "ptsbuy"
                sHelp = "Allows you to add transaction to a portfolio."
            Case "stockcomment"
                sHelp = "Displays comment for a stock. The button will be disabled if the opened stock has no comment associated" +
                        " with it."
            Case "tbbCandleCount"
                sHelp = "Counts the total numbers of candles between two selected points on the chart. Select one candle (date) and then drag the mouse" +
                            " till the candle (date) upto where you wish to count the number of candles,"
        End Select
        ' The title is added after the key lookup, so a title never affects which help text is
        ' chosen.
        If Not sTitle = "" Then sHelp = sTitle + vbNewLine + vbNewLine + sHelp
        Dim frmHelp As New frmTBHelp
        frmHelp.Initialise(sHelp)
        If Not sTitleBar = "" Then frmHelp.Text = sTitleBar
        frmHelp.ShowDialog()
        frmHelp.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a formula named TEST from a 3- and 10-period EMA comparison, drawing price bars blue
    ''' while EMA(3) is above EMA(10) and red while it is below. The formula is compiled into
    ''' temp.dll in the Plugins folder, the plugins are reloaded, the source is saved as temp.fml,
    ''' and the formula is then looked up by name. Any formula error is caught and dropped.
    ''' </summary>
    Public Sub FormulaOnTheFly()
        Dim sp As New Easychart.Finance.FormulaSpace("FML")

        Dim p As New Easychart.Finance.FormulaProgram
        p.Name = "TEST"

        Dim strCode As String
        strCode = "LONG:=""EMA(3)"">""EMA(10)"";"
        strCode = strCode + "SHORT:=""EMA(3)""<""EMA(10)"";"
        strCode = strCode + "IF(LONG==1,STOCK,NAN),MONOSTOCK,BRUSHBLUE,COLORBLUE;"
        strCode = strCode + "IF(SHORT==1,STOCK,NAN),MONOSTOCK,BRUSHRED,COLORRED;"
        strCode = strCode + "@SETTEXTVISIBLE(false);"
        strCode = strCode + "@SETVALUETEXTMODE('None')"
        p.Code = strCode


        For i As Integer = 1 To 1  'only one param for now
            p.Params.Add(New Easychart.Finance.FormulaParam("Name", "1", "1", "10", Easychart.Finance.FormulaParamType.Double))
        Next
        Dim f As Easychart.Finance.FormulaBase
        Dim ex As Easychart.Finance.FormulaErrorException

        Try
            sp.Programs.Add(p)
            ' Compiling must come before PluginManager.Load so the reload can pick up the new
            ' temp.dll from the Plugins folder.
            sp.Compile(Easychart.Finance.FormulaHelper.Root & "Plugins\temp.dll")
            Easychart.Finance.PluginManager.Load(Easychart.Finance.FormulaHelper.Root & "Plugins\")
            sp.SaveCShartSource(Easychart.Finance.FormulaHelper.Root & "Plugins\temp.fml")  'This is optional

            f = Easychart.Finance.FormulaBase.GetFormulaByName(p.Name)

        Catch ex

        End Try



    End Sub

    ''' <summary>
    ''' Adds or replaces a trading system in one of two formula files, chosen by bProtected. The
    ''' file is read, any program with the same name is removed, the new program is added and
    ''' compiled to the matching DLL. Only after a successful compile is the source written back and
    ''' the plugins reloaded, so a compile error leaves the saved source on disk as it was. Returns
    ''' True on success.
    ''' </summary>
    Public Function AddTradingSystem(ByVal sSystemName As String, ByVal sSystemDesc As String, _
    ByVal sFormulaText As String, ByVal bProtected As Boolean) As Boolean
        Dim fml As Easychart.Finance.FormulaSpace
        Dim prg As Easychart.Finance.FormulaProgram = Nothing
        Dim p As Easychart.Finance.FormulaProgram
        Dim f As Easychart.Finance.FormulaProgram
        Dim bSuccess As Boolean

        bSuccess = True
        If bProtected Then
            fml = Easychart.Finance.FormulaSpace.Read(Easychart.Finance.FormulaHelper.Root & "Plugins\InternalTS.fml")
        Else
            fml = Easychart.Finance.FormulaSpace.Read(Easychart.Finance.FormulaHelper.Root & "Plugins\UserDefinedTS.fml")
        End If

        For Each p In fml.Programs
            If p.Name = sSystemName Then
                prg = p
                Exit For
            End If
        Next

        f = New Easychart.Finance.FormulaProgram()
        f.Name = sSystemName
        f.FullName = sSystemDesc
        f.Code = sFormulaText
        Try
            If Not prg Is Nothing Then
                ' Removing the old program first stops the file from ending up with two programs
                ' under one name.
                fml.Programs.Remove(prg)
            End If
        Catch ex As Easychart.Finance.FormulaErrorException
            MsgBox(ex.Message)
        End Try
        fml.Programs.Add(f)
        Try
            If bProtected Then
                fml.Compile(Easychart.Finance.FormulaHelper.Root & "Plugins\InternalTS.dll")
            Else
                fml.Compile(Easychart.Finance.FormulaHelper.Root & "Plugins\UserDefinedTS.dll")
            End If
        Catch ex As Easychart.Finance.FormulaErrorException
            ' Exit Function below returns the function's own default value, False, rather than
            ' bSuccess; both are False here.
            bSuccess = False
            ' CS0016 is the C# compiler's could-not-write-output error, which is why it gets the
            ' message about the DLL being locked by an open chart or a quick repeat save.
            If ex.ces(0).ErrorNumber = "CS0016" Then
                MsgBox("Unable to save the trading system file. Please try again in few seconds. This usually happens if the trading system being modified is used on a chart and that particular chart is open or if you have clicked on 'Save' in quick succession.")
            Else
                MsgBox("Unable to save the trading system file.")
            End If
            Exit Function
        End Try


        If bProtected Then
            fml.Write(Easychart.Finance.FormulaHelper.Root & "Plugins\InternalTS.fml")
        Else
            fml.Write(Easychart.Finance.FormulaHelper.Root & "Plugins\UserDefinedTS.fml")
        End If
        Easychart.Finance.PluginManager.Load(Easychart.Finance.FormulaHelper.Root & "Plugins\")
        Return bSuccess
    End Function

    ''' <summary>
    ''' Removes a trading system by name from the protected or user file. Unlike AddTradingSystem,
    ''' the source is written before compiling, so the removal is saved even if the compile fails. A
    ''' compile error is only shown, and the plugins are reloaded in any case. A name that is not
    ''' found still causes the file to be rewritten and recompiled unchanged.
    ''' </summary>
    Public Sub DeleteTradingSystem(ByVal sSystemName As String, ByVal bProtected As Boolean)
        Dim fml As Easychart.Finance.FormulaSpace
        Dim p As Easychart.Finance.FormulaProgram
        Dim prg As Easychart.Finance.FormulaProgram = Nothing

        If bProtected Then
            fml = Easychart.Finance.FormulaSpace.Read(Easychart.Finance.FormulaHelper.Root & "Plugins\InternalTS.fml")
        Else
            fml = Easychart.Finance.FormulaSpace.Read(Easychart.Finance.FormulaHelper.Root & "Plugins\UserDefinedTS.fml")
        End If

        For Each p In fml.Programs
            If p.Name = sSystemName Then
                prg = p
                Exit For
            End If
        Next

        Try
            If Not prg Is Nothing Then
                fml.Programs.Remove(prg)
            End If
            If bProtected Then
                fml.Write(Easychart.Finance.FormulaHelper.Root & "Plugins\InternalTS.fml")
            Else
                fml.Write(Easychart.Finance.FormulaHelper.Root & "Plugins\UserDefinedTS.fml")
            End If
            Try
                If bProtected Then
                    fml.Compile(Easychart.Finance.FormulaHelper.Root & "Plugins\InternalTS.dll")
                Else
                    fml.Compile(Easychart.Finance.FormulaHelper.Root & "Plugins\UserDefinedTS.dll")
                End If
            Catch ex As Easychart.Finance.FormulaErrorException
                MsgBox(ex.Message)
            End Try
            Easychart.Finance.PluginManager.Load(Easychart.Finance.FormulaHelper.Root & "Plugins\")
        Catch ex As Easychart.Finance.FormulaErrorException

        End Try
    End Sub

    ''' <summary>
    ''' Reads a stream to its end into a byte array, growing the buffer by dataBlock bytes before
    ''' each read. Example with dataBlock 4 and a 6-byte stream: the first read fills 4 bytes, the
    ''' second returns 2, the third returns 0, and the final ReDim trims the array to exactly 6
    ''' bytes. An empty stream gives a zero-length array; any exception gives Nothing.
    ''' </summary>
    Public Function ExtractBytesFromStream(ByVal stream As Stream, ByVal dataBlock As Integer) As Byte()
        Dim result() As Byte
        Dim offset As Integer = 0
        Dim iBytesRead As Integer

        Try
            Do
                ' ReDim takes an upper bound, so this makes room for at least dataBlock bytes
                ' starting at offset; Read may return fewer bytes than asked, and the loop simply
                ' continues from the new offset.
                ReDim Preserve result(offset + dataBlock)
                iBytesRead = stream.Read(result, offset, dataBlock)
                If iBytesRead = 0 Then Exit Do
                offset += iBytesRead
            Loop

            ReDim Preserve result(offset - 1)
            Return result

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gunzips a byte array in memory. The compressed length is used only as the read block size,
    ''' so output larger than the input is still read in full through the growing buffer. Any error,
    ''' including Nothing input or data that is not gzip, returns Nothing.
    ''' </summary>
    Public Function Decompress(ByVal data() As Byte) As Byte()
        Try
            Dim msData As New IO.MemoryStream(data)
            Dim gzip As IO.Stream

            gzip = New Compression.GZipStream(msData, IO.Compression.CompressionMode.Decompress)

            Dim gzipData() As Byte = ExtractBytesFromStream(gzip, data.Length)

            Return gzipData
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Saves a list view's column widths as one comma-separated line in the settings folder, e.g.
    ''' "120,80,0", overwriting the file. Hidden columns are saved as width 0. Write errors are
    ''' ignored.
    ''' </summary>
    Public Sub SaveColumnSizes(ByRef lvPM As ListView, ByVal sFilename As String)
        Dim i As Integer
        Dim sLine As String = ""
        For i = 0 To lvPM.Columns.Count - 1
            If Not sLine = "" Then sLine += ","
            sLine &= lvPM.Columns(i).Width
        Next
        Try
            My.Computer.FileSystem.WriteAllText(gsINIPath + sFilename, sLine, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Restores column widths saved by SaveColumnSizes, applied by position. Extra values beyond
    ''' the column count throw and are caught, so earlier widths stay applied; fewer values leave
    ''' the remaining columns unchanged. Non-numeric text becomes width 0 through Val.
    ''' </summary>
    Public Sub LoadColumnSizes(ByRef lvPM As ListView, ByVal sFilename As String)
        Dim i As Integer
        Dim sLine As String = ""

        If My.Computer.FileSystem.FileExists(gsINIPath + sFilename) Then

            Try
                sLine = My.Computer.FileSystem.ReadAllText(gsINIPath + sFilename)
                Dim sStr() As Object
                sStr = sLine.Split(",")
                i = 0
                For Each sLine In sStr
                    lvPM.Columns(i).Width = Val(sLine)
                    i = i + 1
                Next
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Validates the stored licence key (setting "PK") and user name (setting "UN") against the
    ''' serial number generated for this machine. If the check fails and the expired flag is not
    ''' set, the message is shown and End stops the whole application immediately; if the licence is
    ''' reported as expired, the routine returns normally.
    ''' </summary>
    Public Sub CheckSubscriptionExpired()

        Dim bIsExpired As Boolean
        Dim sSerialNumber As String
        Dim sKeyCode As String
        Dim sStr As String

        sStr = BELRATO.SecurityLibrary.GenerateSerialNumber()
        sSerialNumber = sStr
        sStr = GetKeyValue("PK", "")
        sKeyCode = sStr
        Cursor.Current = Cursors.WaitCursor

        'check that the key code is valid
        Dim sUser As String = GetKeyValue("UN", "")
        sUser = sUser.Trim()
        If Not LicenceIsValid(sSerialNumber, sKeyCode, sUser, bIsExpired) Then
            If Not bIsExpired Then
                MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                End
            End If
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same check through the intraday licence validator, with the same outcomes: End on an invalid
    ''' non-expired key, a normal return otherwise.
    ''' </summary>
    Public Sub CheckSubscriptionExpiredID()

        Dim bIsExpired As Boolean
        Dim sSerialNumber As String
        Dim sKeyCode As String
        Dim sStr As String

        sStr = BELRATO.SecurityLibrary.GenerateSerialNumber()
        sSerialNumber = sStr
        sStr = GetKeyValue("PK", "")
        sKeyCode = sStr
        Cursor.Current = Cursors.WaitCursor

        'check that the key code is valid
        Dim sUser As String = GetKeyValue("UN", "")
        sUser = sUser.Trim()
        If Not LicenceIsValidForIntraday(sSerialNumber, sKeyCode, sUser, bIsExpired) Then
            If Not bIsExpired Then
                MessageBox.Show(sExpMsg, LicensedTo(), MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                End
            End If
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads the stop loss, target, remarks, periodicity and time target for one stock in one
    ''' portfolio. All outputs are reset first, so a missing row returns 0 and empty strings. Stored
    ''' periodicity 2 becomes "W" and every other value becomes "D". The portfolio id is placed into
    ''' the SQL without quotes, so it must be numeric text.
    ''' </summary>
    Public Sub GetFromSLTable(ByVal sPortfolioId As String, ByVal sStockCode As String, ByVal sFilePath As String, ByRef dSL As Double, ByRef dTarget As Double, ByRef sRemarks As String, ByRef sPeriodicity As String, ByRef TimeTargetDays As String)
        Dim dr As OleDbDataReader
        Dim sSQL As String

        sPeriodicity = ""
        dSL = 0
        dTarget = 0
        sRemarks = ""
        TimeTargetDays = ""
        sSQL = "SELECT * FROM StopLossTarget WHERE StockCode = " + EncloseStrInQuotes(sStockCode)
        sSQL = sSQL + " AND SecurityFilename = " + EncloseStrInQuotes(sFilePath)
        sSQL = sSQL + " AND PortfolioId = " + sPortfolioId
        dr = OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
        If dr.Read() Then
            TimeTargetDays = GetColumnValue(dr, "TimeTargetDays")
            dSL = Val(GetColumnValue(dr, "StopLoss"))
            dTarget = Val(GetColumnValue(dr, "Target"))
            sRemarks = GetColumnValue(dr, "StockRemarks")
            sPeriodicity = GetColumnValue(dr, "Periodicity")
            If Val(sPeriodicity) = 1 Then
                sPeriodicity = "D"
            ElseIf Val(sPeriodicity) = 2 Then
                sPeriodicity = "W"
            Else
                sPeriodicity = "D"
            End If
        End If
        dr.Close()
    End Sub

    ''' <summary>
    ''' Insert-or-update for the same stop-loss row, matched by code, file and portfolio. A new row
    ''' gets an empty SecurityName; an update changes only the five value columns. Periodicity,
    ''' portfolio id and TimeTargetDays go in unquoted, so they must be numeric text.
    ''' </summary>
    Public Sub SaveToSLTable(ByVal sPortfolioID As String, ByVal sStockCode As String, ByVal sFilePath As String, ByRef dSL As Double, ByRef dTarget As Double, ByVal sRemarks As String, ByVal sPeriodicity As String, ByVal TimeTargetDays As String)
        Dim sSQL As String
        Dim sFields As String = ""
        Dim sValues As String = ""

        Dim dr As OleDbDataReader
        Dim bA As Boolean = False

        sSQL = "SELECT * FROM StopLossTarget WHERE StockCode = " + EncloseStrInQuotes(sStockCode)
        sSQL = sSQL + " AND SecurityFilename = " + EncloseStrInQuotes(sFilePath)
        sSQL = sSQL + " AND PortfolioID = " + sPortfolioID
        dr = OleDBLibrary.GetDataReader(sSQL, gsConStr, Nothing, 0)
        If dr.Read() Then
            bA = True
        Else
            bA = False
        End If
        dr.Close()
        If bA = False Then
            BuildSQLForInsert(sFields, sValues, "StockCode", EncloseStrInQuotes(sStockCode))
            BuildSQLForInsert(sFields, sValues, "SecurityFilename", EncloseStrInQuotes(sFilePath))
            BuildSQLForInsert(sFields, sValues, "SecurityName", EncloseStrInQuotes(""))
            BuildSQLForInsert(sFields, sValues, "StopLoss", dSL.ToString)
            BuildSQLForInsert(sFields, sValues, "Target", dTarget.ToString)
            BuildSQLForInsert(sFields, sValues, "StockRemarks", EncloseStrInQuotes(sRemarks))
            BuildSQLForInsert(sFields, sValues, "Periodicity", sPeriodicity)
            BuildSQLForInsert(sFields, sValues, "PortfolioID", sPortfolioID)
            BuildSQLForInsert(sFields, sValues, "TimeTargetDays", TimeTargetDays)
            sSQL = " insert into StopLossTarget " + sFields + " VALUES " + sValues
        Else
            BuildSQLForUpdate(sFields, "StopLoss", dSL.ToString)
            BuildSQLForUpdate(sFields, "Target", dTarget.ToString)
            BuildSQLForUpdate(sFields, "StockRemarks", EncloseStrInQuotes(sRemarks))
            BuildSQLForUpdate(sFields, "Periodicity", sPeriodicity)
            BuildSQLForUpdate(sFields, "TimeTargetDays", TimeTargetDays)
            sSQL = " UPDATE StopLossTarget " + sFields + " WHERE StockCode = " + EncloseStrInQuotes(sStockCode)
            sSQL = sSQL + " AND SecurityFilename = " + EncloseStrInQuotes(sFilePath)
            sSQL = sSQL + " AND PortfolioID = " + sPortfolioID
        End If
        OleDBLibrary.FireSQL(sSQL, Nothing, gsConStr, -1, -1)
    End Sub

    ''' <summary>
    ''' Plays the bell sound from the settings folder when the flag is True; False does nothing.
    ''' </summary>
    Public Sub Bajao(ByVal bBajao As Boolean)
        If bBajao Then
            Dim sSoundFile As String
            sSoundFile = gsINIPath + "boxing_bell.wav"
            PlaySound(sSoundFile, 0, SND_FILENAME)
        End If
    End Sub

    ''' <summary>
    ''' Copies a list view to the clipboard as CSV text. Only columns with nonzero width are copied,
    ''' so hidden columns are left out of both the header and the rows. Example: columns Code (80),
    ''' Note (0) and Price (60) give the header "Code","Price". Every value is trimmed and quoted.
    ''' </summary>
    Public Sub CopyListToClipboard(ByRef lvList As ListView)
        Dim sLine As String = ""
        Dim i As Integer

        'Clear the clipboard, otherwise the copied is appended into the existing clipboard items
        Clipboard.Clear()

        For Each h As ColumnHeader In lvList.Columns
            If h.Width <> 0 Then
                If Not sLine = "" Then sLine = sLine + ","
                sLine = sLine + """" + h.Text + """"
            End If
        Next

        sLine = sLine & Environment.NewLine

        For Each dr As ListViewItem In lvList.Items
            Dim bFirstCol As Boolean = True
            For i = 0 To dr.SubItems.Count - 1
                ' A subitem is kept or dropped by the width of the column at the same index,
                ' keeping each row aligned with the header line.
                If lvList.Columns(i).Width <> 0 Then
                    If Not bFirstCol Then sLine = sLine + ","
                    bFirstCol = False
                    If dr.SubItems(i).Text.Contains(",") Then

                        sLine = sLine + """" + Trim(dr.SubItems(i).Text) + """"

                    Else

                        sLine = sLine + """" + Trim(dr.SubItems(i).Text) + """"

                    End If
                End If

            Next
            sLine = sLine & Environment.NewLine
        Next
        If Not sLine = "" Then
            ' The CSV data format is set as a UTF-8 memory stream; passing True to SetDataObject
            ' keeps the data on the clipboard after the application exits.
            Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(sLine)
            Dim ms As New System.IO.MemoryStream(bytes)
            Dim data As New DataObject
            data.SetData(Global.System.Windows.Forms.DataFormats.CommaSeparatedValue, ms)
            Clipboard.SetDataObject(data, True)
        End If


    End Sub

    ''' <summary>
    ''' Modal version of OpenChart. It skips the check for an already open chart, does not set an
    ''' MDI parent (a modal dialog cannot be an MDI child), takes the chart interval from the file
    ''' instead of forcing 1, and blocks in ShowDialog until the chart is closed. The periodicity
    ''' rules are the same as in OpenChart.
    ''' </summary>
    Public Sub OpenChartModal(ByVal sStockFilename As String, ByVal sSecSymbol As String, ByVal bShowStat As Boolean, _
    ByVal bAskForDate As Boolean, ByVal sStockGroup As String, ByVal bGroupIsFav As Boolean, _
    Optional ByVal PeriodicityOverride As Easychart.Finance.DataProvider.MetaStockTimeFrame = Easychart.Finance.DataProvider.MetaStockTimeFrame.UnKnown, _
    Optional ByVal bInternalData As Boolean = False)

        Dim sSecurityName As String
        Dim sFirstDate As String
        Dim sLastDate As String
        Dim sTillTime As String = ""
        Dim chldChart As Object = Nothing
        Dim nPeriodicity As Easychart.Finance.DataProvider.MetaStockTimeFrame
        Dim nInterval As Single
        Dim nRetCode As Integer

        Cursor.Current = Cursors.WaitCursor

        If bInternalData Then

            nPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes


        Else
            nRetCode = Metastock.GetSecurityInformation(Nothing, sStockFilename, sSecSymbol, sSecurityName, sFirstDate, sLastDate, nPeriodicity, nInterval)
            If nRetCode = 1 Then
                MessageBox.Show("Error retrieving stock information.")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
        End If


        If GetKeyValue("PromptForDate", "") = "1" And bAskForDate And Not bInternalData Then
            Dim frmDateRangeDlg As frmDateRange
            frmDateRangeDlg = New frmDateRange
            frmDateRangeDlg.Initialise(sFirstDate, sLastDate)
            If frmDateRangeDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                frmDateRangeDlg.Dispose()
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            sFirstDate = frmDateRangeDlg.txtFirstDate.Text
            sLastDate = frmDateRangeDlg.txtLastDate.Text
            frmDateRangeDlg.Dispose()
        End If

        If bInternalData Then
            If gbSimulationMode Then
                Dim sID As String = ""
                nRetCode = Metastock.GetSecurityMasterInformation_ID(sID, sSecSymbol, sFirstDate, sLastDate, nPeriodicity, nInterval, 0, 0, "", 5, False)
                If nRetCode = 1 Then
                    MessageBox.Show("Error retrieving stock information.")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                sLastDate = Easychart.Finance.Win.InputBox.ShowInputBox("Enter till date:", sLastDate)
                sTillTime = Easychart.Finance.Win.InputBox.ShowInputBox("Enter till time:", "15:30")
            End If
            chldChart = New frmChartIntraday
        Else
            chldChart = New frmChart
        End If

        chldChart.Tag = sStockFilename

        'changes for intraday
        ''Unknown!! is for Default User Setting TimeFrame from Configuration File
        If Not PeriodicityOverride = Easychart.Finance.DataProvider.MetaStockTimeFrame.UnKnown Then
            If Not nPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes Then
                chldChart.ChartDataPeriodicity = PeriodicityOverride
            Else
                If TypeOf chldChart Is frmChart Then
                    chldChart.ChartDataPeriodicity = nPeriodicity
                End If
            End If
        Else
            If Not nPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes Then
                Select Case GetKeyValue("DCT", "")
                    Case "<Default>"
                        chldChart.ChartDataPeriodicity = nPeriodicity
                    Case "Daily"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Daily
                    Case "Weekly"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Weekly
                    Case "Monthly"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Monthly
                    Case "Quarterly"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Quarterly
                    Case "Yearly"
                        chldChart.ChartDataPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Yearly
                    Case Else
                        chldChart.ChartDataPeriodicity = nPeriodicity
                End Select
            Else
                If TypeOf chldChart Is frmChart Then
                    chldChart.ChartDataPeriodicity = nPeriodicity
                End If
            End If
        End If
        'Set the Interval
        If Not nPeriodicity = Easychart.Finance.DataProvider.MetaStockTimeFrame.Minutes Then
            ' Non-minute charts use the interval read from the file; for internal data nInterval
            ' is set only in simulation mode.
            chldChart.ChartDataInterval = nInterval
        End If
        chldChart.ShowStats(bShowStat)
        If chldChart.Initialise(sStockFilename, sSecSymbol, sFirstDate, sLastDate, sStockGroup, bGroupIsFav, sTillTime) = 0 Then
            chldChart.Location = New System.Drawing.Point(0, 0)
            AddChartFormToCollection(chldChart)
            chldChart.ShowDialog()
        Else
            chldChart.Dispose()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Suggests a share quantity as gdMaxInvestment divided by price, rounded by CInt to the
    ''' nearest whole number. Example: 100000 at 415.5 gives 240.67, so "241". An empty string is
    ''' returned for index, MCX and NCDEX paths, a budget of zero or less, and the listed index
    ''' symbols. A NaN price returns 0, which the String return type turns into "0".
    ''' </summary>
    Public Function CalcQuantity(ByVal dPrice As Double, ByVal SecuritySymbol As String, ByVal SecurityFilePath As String) As String
        If Double.IsNaN(dPrice) Then Return 0

        CalcQuantity = ""

        If SecurityFilePath.ToUpper.Contains("INDEX") Then Exit Function 'in case of index put nothing in quantity
        If SecurityFilePath.ToUpper.Contains("MCX") Then Exit Function 'in case of index put nothing in quantity
        If SecurityFilePath.ToUpper.Contains("NCDEX") Then Exit Function 'in case of index put nothing in quantity
        If gdMaxInvestment <= 0 Then Exit Function
        If SecuritySymbol = "NIFTY" Or SecuritySymbol = "BANKNIFTY" Or SecuritySymbol = "MINIFTY" Or SecuritySymbol = "CNXIT" Then Exit Function

        ' A zero price makes the division infinite, and CInt then throws OverflowException to the
        ' caller.
        CalcQuantity = CInt(gdMaxInvestment / dPrice).ToString
    End Function

    ''' <summary>
    ''' Same rules as CalcQuantity, but the budget comes from the intraday risk profile's per-stock
    ''' maximum instead of gdMaxInvestment.
    ''' </summary>
    Public Function CalcQuantityRTS(ByVal dPrice As Double, ByVal SecuritySymbol As String, ByVal SecurityFilePath As String) As String
        If Double.IsNaN(dPrice) Then Return 0

        CalcQuantityRTS = ""

        If SecurityFilePath.ToUpper.Contains("INDEX") Then Exit Function 'in case of index put nothing in quantity
        If SecurityFilePath.ToUpper.Contains("MCX") Then Exit Function 'in case of index put nothing in quantity
        If SecurityFilePath.ToUpper.Contains("NCDEX") Then Exit Function 'in case of index put nothing in quantity

        If gobjIntradayRiskProfile.gMaxInvestmentPerStock <= 0 Then Exit Function

        If SecuritySymbol = "NIFTY" Or SecuritySymbol = "BANKNIFTY" Or SecuritySymbol = "MINIFTY" Or SecuritySymbol = "CNXIT" Then Exit Function

        CalcQuantityRTS = CInt(gobjIntradayRiskProfile.gMaxInvestmentPerStock / dPrice).ToString
    End Function


    ''' <summary>
    ''' Rounds to a multiple of 100 by removing the remainder and, when bIsUpper is set, adding 100.
    ''' Examples: 1234 gives 1300 up and 1200 down; an exact 1200 gives 1300 up, because 100 is
    ''' always added. For negatives, Mod keeps the sign: -150 gives -100 down and 0 up.
    ''' </summary>
    Public Function RoundToNearest100(ByVal iNumberToRound As Integer, ByVal bIsUpper As Boolean) As Integer
        Dim nearest As Integer = 100
        RoundToNearest100 = 0
        Dim mod1 As Integer = 0
        mod1 = iNumberToRound Mod nearest
        If bIsUpper = True Then
            RoundToNearest100 = (iNumberToRound - mod1) + nearest
        Else
            RoundToNearest100 = iNumberToRound - mod1
        End If
    End Function

    ''' <summary>
    ''' Finds the last Thursday of the given month, walking back from the month's last day; Weekday
    ''' counts from Sunday as 1, so Thursday is 5. If that Thursday is already before today, the
    ''' result is instead the last Thursday of the month after the current month, whatever month was
    ''' asked for.
    ''' </summary>
    Public Function GetLastThursdayOfMonth(ByVal nYear As Integer, ByVal nMonth As Integer) As Date
        Dim dtMonth As Date = New Date(nYear, nMonth, 1)
        dtMonth = dtMonth.AddMonths(1)
        Dim dtMonthFDP As Date = dtMonth.AddDays(-1)

        While (Weekday(dtMonthFDP) <> 5)
            dtMonthFDP = dtMonthFDP.AddDays(-1)
        End While

        If dtMonthFDP.Date < Now.Date Then
            dtMonth = Now.AddMonths(1)
            ' The recursive call is for the month following today, and that month's last Thursday
            ' is always on or after today, so the recursion ends after one step.
            dtMonthFDP = GetLastThursdayOfMonth(dtMonth.Year, Now.AddMonths(1).Month)
        End If
        Return dtMonthFDP
    End Function

    ''' <summary>
    ''' Overwrites the practicals text file with one tab-separated line per CPractical, holding 30
    ''' fields followed by a trailing tab. The field order must stay identical to the positions
    ''' ReadAllPracticals expects.
    ''' </summary>
    Public Sub SaveAllPracticals(ByRef mcoll As Collection)
        Dim oWrite As System.IO.StreamWriter
        oWrite = New System.IO.StreamWriter(gsINIPath + "PracticalsDB.txt", False)
        Dim p As CPractical
        Dim sLine As String
        For Each p In mcoll
            sLine = ""

            sLine = sLine + p.PracticalDate + vbTab
            sLine = sLine + p.StockCode + vbTab
            sLine = sLine + p.StockName + vbTab
            sLine = sLine + p.StockFilename + vbTab
            sLine = sLine + p.StockClose + vbTab
            sLine = sLine + p.Periodicity + vbTab
            sLine = sLine + p.Candlestick + vbTab
            sLine = sLine + p.CP + vbTab
            sLine = sLine + p.Volume + vbTab
            sLine = sLine + p.MA + vbTab
            sLine = sLine + p.Stoc + vbTab
            sLine = sLine + p.RSI + vbTab
            sLine = sLine + p.MACD + vbTab
            sLine = sLine + p.Support1 + vbTab
            sLine = sLine + p.Support2 + vbTab
            sLine = sLine + p.Support3 + vbTab
            sLine = sLine + p.Resistance1 + vbTab
            sLine = sLine + p.Resistance2 + vbTab
            sLine = sLine + p.Resistance3 + vbTab
            sLine = sLine + p.MC + vbTab
            sLine = sLine + p.StopLoss + vbTab
            sLine = sLine + p.Target + vbTab
            sLine = sLine + p.TargetTime + vbTab
            sLine = sLine + p.Risk + vbTab
            sLine = sLine + p.Reward + vbTab
            sLine = sLine + p.RR + vbTab
            sLine = sLine + p.Verdict + vbTab
            sLine = sLine + p.CSInfo + vbTab
            sLine = sLine + p.PP + vbTab
            sLine = sLine + p.SecurityFilePath + vbTab

            oWrite.WriteLine(sLine)
        Next
        oWrite.Close()
        oWrite.Dispose()
    End Sub

    ''' <summary>
    ''' Replaces the caller's collection with the practicals read from the file; a missing file
    ''' leaves an empty collection. Each non-blank line is split on tabs, and the 1-based position
    ''' selects the property. Empty fields are skipped, so those properties keep their defaults.
    ''' </summary>
    Public Sub ReadAllPracticals(ByRef mcoll As Collection)
        If Not mcoll Is Nothing Then
            mcoll.Clear()
        End If
        mcoll = New Collection
        If My.Computer.FileSystem.FileExists(gsINIPath + "PracticalsDB.txt") Then
            Dim oRead As System.IO.StreamReader
            Try
                oRead = New System.IO.StreamReader(gsINIPath + "PracticalsDB.txt")
                Do While oRead.Peek() > 0
                    Dim linePrac As String = oRead.ReadLine()
                    If Not Trim(linePrac) = "" Then
                        Dim p As CPractical
                        p = New CPractical
                        Dim sStr As String() = linePrac.Split(vbTab)
                        Dim ncount As Integer = 1
                        For Each s As String In sStr
                            If Not s = "" Then
                                If ncount = 1 Then
                                    p.PracticalDate = sStr(ncount - 1)
                                ElseIf ncount = 2 Then
                                    p.StockCode = sStr(ncount - 1)
                                ElseIf ncount = 3 Then
                                    p.StockName = sStr(ncount - 1)
                                ElseIf ncount = 4 Then
                                    p.StockFilename = sStr(ncount - 1)
                                ElseIf ncount = 5 Then
                                    p.StockClose = sStr(ncount - 1)
                                ElseIf ncount = 6 Then
                                    p.Periodicity = sStr(ncount - 1)
                                ElseIf ncount = 7 Then
                                    p.Candlestick = sStr(ncount - 1)
                                ElseIf ncount = 8 Then
                                    p.CP = sStr(ncount - 1)
                                ElseIf ncount = 9 Then
                                    p.Volume = sStr(ncount - 1)
                                ElseIf ncount = 10 Then
                                    p.MA = sStr(ncount - 1)
                                ElseIf ncount = 11 Then
                                    p.Stoc = sStr(ncount - 1)
                                ElseIf ncount = 12 Then
                                    p.RSI = sStr(ncount - 1)
                                ElseIf ncount = 13 Then
                                    p.MACD = sStr(ncount - 1)
                                ElseIf ncount = 14 Then
                                    p.Support1 = sStr(ncount - 1)
                                ElseIf ncount = 15 Then
                                    p.Support2 = sStr(ncount - 1)
                                ElseIf ncount = 16 Then
                                    p.Support3 = sStr(ncount - 1)
                                ElseIf ncount = 17 Then
                                    p.Resistance1 = sStr(ncount - 1)
                                ElseIf ncount = 18 Then
                                    p.Resistance2 = sStr(ncount - 1)
                                ElseIf ncount = 19 Then
                                    p.Resistance3 = sStr(ncount - 1)
                                ElseIf ncount = 20 Then
                                    p.MC = sStr(ncount - 1)
                                ElseIf ncount = 21 Then
                                    p.StopLoss = sStr(ncount - 1)
                                ElseIf ncount = 22 Then
                                    p.Target = sStr(ncount - 1)
                                ElseIf ncount = 23 Then
                                    p.TargetTime = sStr(ncount - 1)
                                ElseIf ncount = 24 Then
                                    p.Risk = sStr(ncount - 1)
                                ElseIf ncount = 25 Then
                                    p.Reward = sStr(ncount - 1)
                                ElseIf ncount = 26 Then
                                    p.RR = sStr(ncount - 1)
                                ElseIf ncount = 27 Then
                                    p.Verdict = sStr(ncount - 1)
                                ElseIf ncount = 28 Then
                                    p.CSInfo = sStr(ncount - 1)
                                ElseIf ncount = 29 Then
                                    p.PP = sStr(ncount - 1)
                                ElseIf ncount = 30 Then
                                    p.SecurityFilePath = sStr(ncount - 1)
                                End If
                            End If
                            ncount = ncount + 1
                        Next
                        ' The key is "K" plus date, code and periodicity; a second line with the
                        ' same three values throws on Add, and the outer Catch then ends reading,
                        ' keeping only the practicals loaded before it.
                        mcoll.Add(p, "K" + p.PracticalDate + p.StockCode + p.Periodicity)
                    End If
                Loop
                oRead.Close()
                oRead.Dispose()
            Catch ex As Exception

            End Try
        End If

    End Sub


#Region "Fendadex Used Log"

    ''' <summary>
    ''' Request body for the usage log; Newtonsoft.Json serializes the public fields by name, so
    ''' renaming a field changes the JSON key the server receives.
    ''' </summary>
    Public Class InputParams_FendadexLog
        Public Username As String
        Public SerialNumber As String
        Public Keycode As String
        Public LicencedTo As String
        Public Version As String
        Public Action As String
    End Class

    ''' <summary>
    ''' Reply shape filled from the server's JSON; fields the server does not send keep their
    ''' empty-string defaults.
    ''' </summary>
    Public Class RetVal
        Public ErrNumber As String = ""
        Public ErrorText As String = ""
    End Class

#End Region

#Region "POST Request"
    ''' <summary>
    ''' Sends a body with the given method and content type and returns the response text. It also
    ''' sets TLS 1.2 and Expect100Continue for the whole process. The timeout is 1,200,000 ms, which
    ''' is 20 minutes. HeaderData holds tab-separated name=value pairs; a value that itself contains
    ''' "=" keeps only the part before its next "=".
    ''' </summary>
    Public Function SendRequest(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String, Optional ByVal HeaderData As String = "") As String
        Dim sData As String = ""



        Try
            System.Net.ServicePointManager.Expect100Continue = True
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(uri)
            request.Timeout = 1200000
            request.ContentType = contentType
            request.Method = method
            ' ContentLength must be set before GetRequestStream, because the length is sent with
            ' the request headers before the body is written.
            request.ContentLength = jsonDataBytes.Length
            request.UseDefaultCredentials = True 'Added 08 Aug 2019
            request.Proxy = System.Net.WebRequest.GetSystemWebProxy()


            If Not HeaderData = "" Then
                Dim arrHeader() As String = HeaderData.Split(vbTab)
                For Each hdr As String In arrHeader
                    If Not hdr = "" Then
                        Dim arrHeader1() As String = hdr.Split("=")
                        request.Headers.Add(arrHeader1(0), arrHeader1(1))
                    End If
                Next
            End If


            Using stream = request.GetRequestStream()
                stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            End Using
            Using stream = request.GetResponse().GetResponseStream()
                Using reader As New IO.StreamReader(stream)
                    sData = reader.ReadToEnd
                End Using
            End Using

        Catch ex As System.Net.WebException

            ' A WebException that carries a response returns that body, for example an error page;
            ' one without a response returns the exception message. The caller therefore gets text
            ' in every case and has to tell errors apart by content.
            If Not ex.Response Is Nothing Then
                Using reader As New IO.StreamReader(ex.Response.GetResponseStream)
                    sData = reader.ReadToEnd
                End Using
            Else
                ''#13022020 added a check so that in case of internet interrupt we will get response if not at least we have ability to log error message at api side to servcies.
                sData = ex.Message
            End If
        Catch ex As System.Exception
            sData = ex.Message
        End Try

        Return sData
    End Function
#End Region

#Region "Fendadex Used Log"

    ''' <summary>
    ''' Posts the usage record as JSON and parses the reply into objRetVal. It returns False on an
    ''' empty reply or on any exception, including a reply that is not valid JSON, such as an error
    ''' message from SendRequest; otherwise it returns True, whatever the server put in ErrNumber.
    ''' </summary>
    Public Function FendadexUsedLogToServer(ByRef objAttachment As InputParams_FendadexLog, ByRef objRetVal As RetVal) As Boolean
        Dim bIsSuccess As Boolean = True
        Try
            Dim url As String = "http://203.0.113.10/ptapi/api/pt/app/fendadexused"
            Dim sData As String = Newtonsoft.Json.JsonConvert.SerializeObject(objAttachment)
            Dim jsonDataBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(sData)
            Dim jsonResponse As String = SendRequest(New Uri(url), jsonDataBytes, "application/json", "POST")

            If Not jsonResponse = "" Then
                objRetVal = Newtonsoft.Json.JsonConvert.DeserializeObject(Of RetVal)(jsonResponse)
            Else
                bIsSuccess = False
            End If

        Catch ex As Exception
            bIsSuccess = False
        End Try
        Return bIsSuccess
    End Function

#End Region

    ''' <summary>
    ''' Linear search for the first practical whose date, code, file name, file path and periodicity
    ''' all equal the given values; Nothing when none matches. And does not short-circuit, so all
    ''' five comparisons run for every item.
    ''' </summary>
    Public Function GetObjectFromCollection(ByRef mcollPS As Collection, ByVal sSecuritySymbol As String, _
                                            ByVal sSecurityName As String, ByVal sSecurityFilename As String, _
                                            ByVal sSecurityFilePath As String, ByVal sPeriodicity As String, _
                                            ByVal sLastDate As String) As CPractical

        For Each p As CPractical In mcollPS
            If p.PracticalDate = sLastDate And p.StockCode = sSecuritySymbol And p.StockFilename = sSecurityFilename _
                And p.SecurityFilePath = sSecurityFilePath And p.Periodicity = sPeriodicity Then
                Return p
            End If
        Next
        Return Nothing

    End Function

End Module
