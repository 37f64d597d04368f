' Downloads intraday commodity bars from a web service into the RTDATA table, either live in
' five-minute slots or for whole past days. Load runs a once-a-day licence check and restores the
' resume point (the last downloaded date and time) from stored keys. Start catches up on missed
' slots through StartDownload, then arms Timer1, whose ticks call ThreadHandler at 25 seconds past
' each five-minute boundary; StartDownload inserts rows one by one through UpdateStockData. The
' resume point lives in the two "last download" text boxes and the IDLastDateComm/IDLastTimeComm
' keys, and mbStop is the shared flag that Stop sets to end the loops. Everything runs on the UI
' thread, kept responsive with DoEvents.
Imports BELRATO.SecurityLibrary
Imports BELRATO.DateLibrary
Imports BELRATO.DataLibrary
Imports BELRATO.OleDBLibrary
Imports System.Net
Imports System.Text
Public Class frmDownloadIntraDBCommodities
    ''' <summary>
    ''' Only a user close is cancelled, so the form is hidden through cmdClose instead and its timer
    ''' and resume point survive; other close reasons go through.
    ''' </summary>
    Private Sub frmDownloadIntra_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (e.CloseReason = CloseReason.UserClosing) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Latch for the stall alarm in Timer1_Tick, so the alarm fires once; a successful download in
    ''' ThreadHandler clears it.
    ''' </summary>
    Private mbDataStopped As Boolean = False
    ''' <summary>
    ''' Set by cmdStop_Click and cleared by Start and Test; StartDownload returns False at once and
    ''' ThreadHandler and Timer1_Tick skip downloading while it is set.
    ''' </summary>
    Private mbStop As Boolean = False

    Private Sub frmDownloadIntra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sDt As String
        Dim sTime As String
        Dim sLicence As String

        ' LicenceCheck holds the date of the last passed check as dd.MM.yyyy, so the licence
        ' service is asked again only on a new day or after the feature was marked inactive.
        sLicence = GetKeyValue("LicenceCheck", "")

        If gbAdminMode Then
            cmdCallFileDownloaded.Visible = True
            cmdNextTick.Visible = True
        End If

        If sLicence <> Format(Now, "dd.MM.yyyy") Or GetKeyValue("CommodityIntradayActive", "") = "0" Then
            gfrmMain.WriteToIntradayMsg("Licence Check...", False, "")
            msSerialNr = GenerateSerialNumber()
            msKeyCode = GetKeyValue("PK", "")
            msUsername = GetKeyValue("UN", "")
            Dim bIsLicense As Boolean
            If Not LicenceIsValidForIntradayCommodities(msSerialNr, msKeyCode, GetKeyValue("UN", "").Trim, bIsLicense) Then
                If bIsLicense Then
                Else
                    MessageBox.Show(sExpMsg, LicensedTo, MessageBoxButtons.OK)
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' After the feature is marked inactive, End terminates the whole application,
                    ' not just this form.
                    SetKeyValue("CommodityIntradayActive", "0")
                    End
                End If
            Else
                SetKeyValue("CommodityIntradayActive", "1")
                SetKeyValue("LicenceCheck", Format(Now, "dd.MM.yyyy"))
            End If
        End If

        GetTimings()
        ' The label text carries the placeholder "@@@@", replaced by the time before the first
        ' commodity tick.
        lblTimeWarn.Text = Replace(lblTimeWarn.Text, "@@@@", gsBeforeFirstIntraTickTimeCommodities)

        ' With no stored date the resume point becomes today at the before-first-tick time, so the
        ' first slot fetched is the one five minutes after it.
        sDt = GetKeyValue("IDLastDateComm", "")
        If sDt = "" Then
            sDt = Format(Now, "dd.MM.yyyy")
            sTime = gsBeforeFirstIntraTickTimeCommodities
        Else
            sTime = GetKeyValue("IDLastTimeComm", "")
            If sTime = "" Then
                sTime = gsBeforeFirstIntraTickTimeCommodities
            End If
        End If

        txtLastDownloadDate.Text = sDt
        txtLastDownloadTime.Text = sTime

        txtDownloadDateFrom.Text = sDt
        txtDownloadDateTo.Text = sDt

        gfrmMain.WriteToIntradayMsg("Retrieving Messages...", False, "")
        gfrmMain.GetIntradayMessages(True)

        gfrmMain.WriteToIntradayMsg("Processing Corrections for Intraday data...", False, "")

        gfrmMain.ProcessCorrections()

        gfrmMain.WriteToIntradayMsg("Ready...", False, "")
    End Sub

    ''' <summary>
    ''' TickTime of the last row StartDownload processed; ThreadHandler uses it as the new resume
    ''' time in place of the slot time.
    ''' </summary>
    Private msLastTickTime As String

    ''' <summary>
    ''' Assigned in Load's licence branch and joined into the request token sT in both download
    ''' functions.
    ''' </summary>
    Private msSerialNr As String
    Private msKeyCode As String
    Private msUsername As String

    Private Sub cmdStartDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartDownload.Click
        Dim dt As Date
        Dim nTimeToGo As Integer
        Dim nMinutes As Integer
        Timer1.Enabled = False
        cmdStartDownload.Enabled = False
        cmdStop.Enabled = True
        cmdClose.Enabled = False

        mbStop = False

        txtLastDownloadDate.Enabled = False
        txtLastDownloadTime.Enabled = False
        txtDownloadDateFrom.Enabled = False
        cmdDownload.Enabled = False
        txtDownloadDateTo.Enabled = False

        ' Resume point plus five minutes is the first slot not yet downloaded.
        dt = ConvertDateInternalToVB(txtLastDownloadDate.Text, txtLastDownloadTime.Text)
        dt = dt.AddMinutes(5)
        ' Catch-up runs only when that slot is today and already past; otherwise the code goes
        ' straight to scheduling the timer.
        If Now.Date = dt.Date And Now.TimeOfDay > dt.TimeOfDay Then
            AddToStatusListbox("Downloading for: " & txtLastDownloadDate.Text)
            Application.DoEvents()
            Dim i As Integer
            Dim dtTemp As Date
            Dim dtTemp2 As Date
            dtTemp = New Date(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, 0)
            ' Slot index counted from 09:55: for a resume point of 10:00, dt is 10:05, the gap is
            ' 10 minutes, 10 / 5 = 2, plus 1 gives 3, so the loop can run at most 78 slots up to
            ' its bound of 80.
            nMinutes = Math.Abs(DateDiff(DateInterval.Minute, dt, New Date(Now.Year, Now.Month, Now.Day, 9, 55, 0))) / 5
            nMinutes = nMinutes + 1
            mbStop = False
            For i = nMinutes To 80
                dtTemp2 = dtTemp
                ' A slot still in the future ends catch-up; it will be fetched by the timer.
                If dtTemp2 > Now Then
                    Exit For
                End If
                If Not StartDownload(False, 1, dtTemp2, txtLastDownloadDate.Text) Then
                    Exit For
                End If
                If dtTemp2.TimeOfDay > Now.TimeOfDay Then
                    Exit For
                End If
                txtLastDownloadTime.Text = Format(dtTemp2, "HH:mm")
                ' The keys are saved after every slot, so a restart resumes right after the last
                ' stored one.
                SetKeyValue("IDLastDateComm", txtLastDownloadDate.Text)
                SetKeyValue("IDLastTimeComm", txtLastDownloadTime.Text)
                Try
                Catch ex As Exception
                    gfrmMain.AddToRiskList("cmdStartDownload_Click: " & ex.Message)
                End Try
                ' Zero-padded HH:mm strings compare in time order, so this is a plain time
                ' comparison against the last tick time.
                If txtLastDownloadTime.Text > gsLastIntraTickTimeCommodities Then
                    AddToStatusListbox("Downloading for: " & txtLastDownloadDate.Text & " over")
                    Application.DoEvents()

                    cmdStop_Click(Nothing, Nothing)
                    Timer1.Enabled = True
                    Exit Sub
                End If
                dtTemp = dtTemp.AddMinutes(5)
            Next i
        End If
        ' These main-form calls run whether or not any catch-up slot was downloaded.
        gfrmMain.TradingSystemTickRerun(True)
        gfrmMain.Refresh_IntradayQuoteScreen()
        gfrmMain.DataDownloaded(True, True)

        AddToStatusListbox("Intraday data download started: " & Format(Now, "dd.MM.yyyy HH:mm:ss"))
        Application.DoEvents()

        nTimeToGo = GetTimeToGo()
        dtNext = Now.AddSeconds(nTimeToGo / 1000)
        ' ":25" is appended because runs fire 25 seconds after a boundary; if the last tick time
        ' were 17:00, a next run at 17:00:25 still goes ahead but 17:05:25 stops the session.
        If Format(dtNext, "HH:mm:ss") > gsLastIntraTickTimeCommodities & ":25" Then
            cmdStop_Click(Nothing, Nothing)
        Else
            AddToStatusListbox("Next download at: " & Format(dtNext, "HH:mm:ss"))
            Timer1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Milliseconds until 25 seconds past the next five-minute boundary: at 10:03:40 it gives (5 -
    ''' 3) * 60000 + 25000 - 40000 = 105000, i.e. 10:05:25; at 10:05:10 it gives 315000, i.e.
    ''' 10:10:25. Milliseconds of Now are ignored.
    ''' </summary>
    Private Function GetTimeToGo() As Integer
        Dim nTime As Integer

        nTime = 5 - (Now.Minute Mod 5)
        nTime = nTime * 60 * 1000 + 25000
        nTime = nTime - Now.Second * 1000

        Return nTime
    End Function

    ''' <summary>
    ''' Downloads the one slot that follows the resume point and reschedules; called from
    ''' Timer1_Tick with bTillEndData True and from cmdNextTick with False, both on the UI thread.
    ''' </summary>
    Private Sub ThreadHandler(ByVal bTillEndData As Boolean)
        Dim bDone As Boolean
        Dim dt As Date
        Dim nMinutes As Integer
        Dim sStartTime As String
        Dim dt2 As Date
        Dim i As Integer
        Dim j As Integer
        Dim dtTemp As Date
        Dim dtTemp2 As Date
        Dim nStage As Integer
        Dim nTimeToGo As Integer
        Try
            nStage = 0

            If mbStop Then Exit Sub

            bDone = False

            ' dt is the resume point itself; the slot fetched is dt plus five minutes, added
            ' below.
            dt = ConvertDateInternalToVB(txtLastDownloadDate.Text, txtLastDownloadTime.Text)
            dtTemp = New Date(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, 0)

            j = 0
            nMinutes = Math.Abs(DateDiff(DateInterval.Minute, dt, New Date(Now.Year, Now.Month, Now.Day, 9, 55, 0))) / 5
            nMinutes = nMinutes + 1
            ' The loop runs exactly once; its Exit For paths fall through to saving the keys and
            ' rescheduling.
            For i = nMinutes To nMinutes
                dtTemp2 = dtTemp
                If dtTemp2 > Now Then
                    Exit For
                End If
                dtTemp2 = dtTemp2.AddMinutes(5)

                bDone = False
                AddToStatusListbox("Downloading for: " & Format(dtTemp2, "HH:mm"))
                Application.DoEvents()
                ' j is not reset inside the For, so there are at most 15 attempts per tick. Each
                ' failure sleeps 5 s on the UI thread, with DoEvents between them. Stop ends the
                ' attempts.
                Do While j < 15 And mbStop = False
                    Application.DoEvents()
                    bDone = StartDownload(bTillEndData, j, dtTemp2, txtLastDownloadDate.Text)
                    If bDone = False Then
                        j = j + 1
                        System.Threading.Thread.Sleep(5000)
                    Else
                        mbDataStopped = False
                        ' A non-empty last tick time moves the resume point to the actual last
                        ' tick rather than the slot boundary.
                        If msLastTickTime <> "" Then
                            AddToStatusListbox("Last tick: " & msLastTickTime)
                            nStage = 1
                            txtLastDownloadTime.Text = msLastTickTime
                        Else
                            txtLastDownloadTime.Text = Format(dtTemp2, "HH:mm")
                        End If
                        nStage = 2
                        Exit Do

                    End If
                Loop
                nStage = 3
                Try
                    nStage = 4
                    ' Called after the attempts whether they succeeded or not; failures here are
                    ' logged as TH1 and do not stop the run.
                    gfrmMain.FilesDownloaded(False, True)
                Catch ex As Exception
                    gfrmMain.AddToRiskList("TH1: " & ex.Message)
                End Try
                nStage = 5

                ' When all attempts failed, the resume time stays unchanged, so the same slot is
                ' asked for again at the next scheduled run.
                If bDone = False Then
                    Exit For
                End If

                nStage = 6
                If txtLastDownloadTime.Text > gsLastIntraTickTimeCommodities Then
                    nStage = 7
                    cmdStop_Click(Nothing, Nothing)
                    Exit Sub
                End If


                nStage = 8
                dtTemp = dtTemp.AddMinutes(5)
            Next i

            nStage = 9
            ' Saving both keys on every run keeps a restart in step with the text boxes.
            SetKeyValue("IDLastDateComm", txtLastDownloadDate.Text)

            nStage = 10
            SetKeyValue("IDLastTimeComm", txtLastDownloadTime.Text)

            nStage = 11
            nTimeToGo = GetTimeToGo()
            nStage = 12
            dtNext = Now.AddSeconds(nTimeToGo / 1000)

            nStage = 13
            ' Unlike Start, this compares HH:mm without the ":25" seconds suffix.
            If Format(dtNext, "HH:mm") > gsLastIntraTickTimeCommodities Then
                nStage = 14
                cmdStop_Click(Nothing, Nothing)
                Exit Sub
            End If
            nStage = 15
            AddToStatusListbox("Next download at: " & Format(dtNext, "HH:mm:ss"))
        Catch ex_thread As System.Threading.ThreadAbortException
            AddToStatusListbox("*** Downloading module terminated ***")
        Catch ex As Exception
            ' nStage is written into the log so the last step reached before the error can be
            ' seen.
            gfrmMain.AddToRiskList("TH2: " & nStage.ToString() & "-" & ex.Message)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Newest entries go to the top; when the top line is already a "No data for:" line, " * " is
    ''' appended to it and sStr is dropped, so "No data for: 10:05" becomes "No data for: 10:05 * "
    ''' and repeats do not flood the list.
    ''' </summary>
    Private Sub UpdateStatusListboxForNoData(ByVal sStr As String, Optional ByVal lst As ListBox = Nothing)
        Dim lst2 As ListBox = lstStatus
        Dim bUpdate As Boolean = False

        If lst Is Nothing = False Then lst2 = lst

        bUpdate = False

        If lst2.Items.Count = 0 Then
            lst2.Items.Add(sStr)
        Else
            Dim s As String

            s = lst2.Items(0)
            If s.StartsWith("No data for:") Then
                s = s + " * "
                lst2.Items(0) = s
            Else
                lst2.Items.Insert(0, sStr)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inserts at index 0 so the newest message is always shown first; lst picks lstStatusHist for
    ''' the history download, otherwise lstStatus.
    ''' </summary>
    Private Sub AddToStatusListbox(ByVal sStr As String, Optional ByVal lst As ListBox = Nothing)
        Dim lst2 As ListBox = lstStatus
        Dim bUpdate As Boolean = False

        If lst Is Nothing = False Then lst2 = lst

        bUpdate = False

        If lst2.Items.Count = 0 Then
            lst2.Items.Add(sStr)
        Else
            lst2.Items.Insert(0, sStr)
        End If
    End Sub

    ''' <summary>
    ''' Also called from code with Nothing arguments when the last tick time is passed; with mbStop
    ''' set, Timer1_Tick keeps running for the clock but no longer downloads, and the stall alarm is
    ''' off because cmdStop is disabled.
    ''' </summary>
    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        AddToStatusListbox("Intraday data download stopped: " & Format(Now, "dd.MM.yyyy HH:mm:ss"))
        Application.DoEvents()
        cmdStartDownload.Enabled = True
        cmdStop.Enabled = False
        cmdClose.Enabled = True

        mbStop = True

        txtLastDownloadDate.Enabled = True
        txtLastDownloadTime.Enabled = True
        txtDownloadDateFrom.Enabled = True
        cmdDownload.Enabled = True
        txtDownloadDateTo.Enabled = True


        KillThread()

    End Sub
    Public Sub KillThread()
        Try
        Catch ex As Exception
            gfrmMain.AddToRiskList("KT: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stays at the default Date until the first run is scheduled; Timer1_Tick treats that value as
    ''' "nothing scheduled".
    ''' </summary>
    Private dtNext As Date = Nothing

    'update db     
    Private Function StartDownload(ByVal bTillEnd As Boolean, ByVal nCount As Integer, ByVal dtDatetime As Date, ByVal sDloadDate As String) As Boolean
        ' Fetches one slot for sDloadDate at dtDatetime's HH:mm and inserts each returned row;
        ' returns False when stopped, when no data came back, when an exception occurs, or when
        ' any single insert failed (other rows are still written).
        Dim bRet As Boolean = False
        If mbStop = True Then
            Exit Function
        End If

        bRet = True
        Dim gsRawData() As Byte
        Dim gsExpandedRawData() As Byte

        Dim objMarket As com.briverel.www.Service
        objMarket = New com.briverel.www.Service

        Dim sT As String
        Dim bLMT As Boolean

        Dim sLocal As String
        Dim dtBeforeFirst As Date

        Dim dtStart As Date
        Dim dtStart2 As Date

        Dim nDiff As Integer

        ' bLMT starts True and is read after the service call: False means a payload came back,
        ' True means no data for the slot.
        sT = ""
        bLMT = True

        dtStart = ConvertDateInternalToVB(sDloadDate, Format(dtDatetime, "HH:mm"))

        dtBeforeFirst = ConvertDateInternalToVB(sDloadDate, gsBeforeFirstIntraTickTimeCommodities)

        nDiff = Math.Abs(DateDiff(DateInterval.Minute, dtStart, dtBeforeFirst)) / 5

        Try
            nDiff = nDiff + 1
            Dim sTime As String = Format(dtStart, "HHmm") & "00"
            sT = Format(dtStart, "dd.MM.yyyy HH:mm:ss") & "/" & msSerialNr & "/" & msKeyCode & "/" & msUsername

            ' Requests go out without the HTTP Expect: 100-continue handshake, saving a round trip
            ' per call.
            System.Net.ServicePointManager.Expect100Continue = False

            ' The service gets the date as yyyyMMdd, the slot as HH:mm, the token (slot date-time
            ' joined with serial, key and user name by "/") and the till-end flag.
            gsRawData = objMarket.GetDataPBCommodity(Format(dtStart, "yyyyMMdd"), Format(dtStart, "HH:mm"), sT, bLMT, bTillEnd)


            If bLMT = False Then
                Application.DoEvents()

                gsExpandedRawData = Decompress(gsRawData)


                Dim ds As New DataSet
                Dim dt As DataTable
                Dim dr As DataRow

                ' The payload is decompressed, decoded as UTF-8 and read as XML into a DataSet;
                ' every table and row in it is processed.
                ds.ReadXml(New IO.StringReader(System.Text.Encoding.UTF8.GetString(gsExpandedRawData)))


                Dim nTickTime As String

                For Each dt In ds.Tables

                    For Each dr In dt.Rows

                        ' Overwritten on every row, so after the loop msLastTickTime holds the
                        ' last row's TickTime.
                        nTickTime = GetColumnValue(dr, "TickTime")

                        msLastTickTime = nTickTime
                        lblStock.Text = GetColumnValue(dr, "Stock")
                        lblStock.Refresh()
                        Application.DoEvents()
                        ' Every row is stored under the requested slot's date and its own
                        ' TickTime. The stock code is passed as the name too. Val parses with
                        ' '.' as the decimal mark whatever the culture.
                        If Not UpdateStockData(GetColumnValue(dr, "Stock"), GetColumnValue(dr, "Stock"), Val(Format(dtStart, "yyyyMMdd")), nTickTime, Val(GetColumnValue(dr, "Openrate")), Val(GetColumnValue(dr, "Highrate")), Val(GetColumnValue(dr, "Lowrate")), Val(GetColumnValue(dr, "Closerate")), Val(GetColumnValue(dr, "StockVolume")), 0) Then bRet = False
                    Next
                Next
                ' One beep per slot that returned data.
                Beep()

            Else
                ' Empty slots collapse onto one status line instead of adding a line per attempt.
                UpdateStatusListboxForNoData("No data for: " & Format(dtStart, "HH:mm"))
                Application.DoEvents()
                bRet = False
            End If
        Catch exp As Exception
            ' Exceptions are shown in the status list and turn into False, which makes
            ' ThreadHandler count an attempt and retry.
            bRet = False
            AddToStatusListbox(exp.Message)
        End Try

        objMarket = Nothing
        Return bRet
    End Function

    'update db     
    Private Function UpdateStockData(ByVal sStockCode As String, ByVal sStockName As String, ByVal lDate As Long, ByVal sTime As String, ByVal dOpen As Single, ByVal dHigh As Single, ByVal dLow As Single, ByVal dClose As Single, ByVal dVolume As Single, ByVal dOI As Single) As Boolean
        Dim sSQL As String

        ' Opens a new connection per row and inserts one commodity tick; returns True only when
        ' the insert ran without an exception.
        Dim bRet As Boolean = False

        sStockCode = sStockCode.Trim
        sStockName = sStockName.Trim

        ' OleDb binds "?" placeholders by position, so the order of the parameters added below
        ' must match the column list; CommodityYN is fixed at 1 in the SQL.
        sSQL = "INSERT INTO RTDATA (TickDate, TickTime, Stock, OPENRATE, HIGHRATE, LOWRATE, CLOSERATE, StockVolume, CommodityYN) VALUES (?, ?, ?, ?, ?, ?, ?, ?, 1)"
        Try
            Using connection As New OleDbConnection(gsIDConStr)
                connection.Open()
                Using command As New OleDbCommand(sSQL, connection)
                    ' Parameter names are not used for binding; TickDate is the yyyyMMdd number
                    ' turned back into text.
                    command.Parameters.AddWithValue("TickDate", lDate.ToString)
                    command.Parameters.AddWithValue("TickTime", sTime)
                    command.Parameters.AddWithValue("Stock", sStockCode)
                    command.Parameters.AddWithValue("OPENRATE", dOpen)
                    command.Parameters.AddWithValue("HIGHRATE", dHigh)
                    command.Parameters.AddWithValue("LOWRATE", dLow)
                    command.Parameters.AddWithValue("CLOSERATE", dClose)
                    command.Parameters.AddWithValue("StockVolume", dVolume)
                    command.ExecuteNonQuery()
                    ' Any exception, from opening the connection to executing the insert, is
                    ' swallowed and leaves the result False.
                    bRet = True
                End Using
            End Using
        Catch ex As Exception
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Downloads the first three slots of the date in the box, 09:55, 10:00 and 10:05, and leaves
    ''' the last-time box at 10:05.
    ''' </summary>
    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Dim i As Integer
        Dim dt As Date = New Date(Now.Year, Now.Month, Now.Day, 9, 55, 0)
        Dim dt1 As Date
        mbStop = False
        For i = 1 To 3
            dt1 = dt.AddMinutes((i - 1) * 5)

            txtLastDownloadTime.Text = Format(dt1, "HH:mm")
            StartDownload(False, 1, dt1, txtLastDownloadDate.Text)
        Next i
        MsgBox("Done")

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped while the handler runs, because DoEvents and the five-second sleeps
        ' inside the download would otherwise let further ticks re-enter it.
        Timer1.Stop()
        lblTime.Text = Format(Now, "HH:mm:ss")
        If dtNext <> Nothing And mbStop = False Then
            If Now >= dtNext Then
                ThreadHandler(True)
            End If
        End If

        ' Stall alarm while a session runs: with a resume time of 10:05, at 10:15 the gap reaches
        ' 10 minutes and the alarm fires once; Math.Abs makes a resume time 10 minutes ahead of
        ' now fire it too.
        If mbDataStopped = False And cmdStop.Enabled Then
            Dim dt As Date
            dt = ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), txtLastDownloadTime.Text)
            If Math.Abs(DateDiff(DateInterval.Minute, dt, Now)) >= 10 Then
                mbDataStopped = True
                General.Bajao(True)
                General.Bajao(True)
                General.Bajao(True)
                General.Bajao(True)
                General.Bajao(True)
                MsgBox("ATTENTION: " & vbCrLf & "DATA DOWNLOAD HAS STOPPED." & vbCrLf & "Click on Stop and Start again.")
            End If
        End If
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Downloads whole days into the history list while Panel1 and Close are disabled, then resets
    ''' the live resume point from the database.
    ''' </summary>
    Private Sub cmdDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownload.Click
        Dim dtFrom As Date
        Dim dtTo As Date
        Dim dtTemp As Date
        If txtDownloadDateFrom.Text = "" Or txtDownloadDateTo.Text = "" Then
            MsgBox("Enter both from and to date!")
            Exit Sub
        End If

        cmdClose.Enabled = False
        Panel1.Enabled = False

        lstStatusHist.Items.Clear()
        lblStockHist.Text = ""
        dtFrom = ConvertDateInternalToVB(txtDownloadDateFrom.Text, "")
        dtTo = ConvertDateInternalToVB(txtDownloadDateTo.Text, "")
        AddToStatusListbox("Started: " & Format(Now, "HH:mm:ss"), lstStatusHist)
        Application.DoEvents()
        dtTemp = dtFrom
        ' Both ends are included; a From date after To downloads nothing.
        Do While dtTemp <= dtTo
            AddToStatusListbox("Downloading for: " & Format(dtTemp, "dd.MM.yyyy"), lstStatusHist)
            Application.DoEvents()
            StartDownloadFullDay(Format(dtTemp, "dd.MM.yyyy"), gsBeforeFirstIntraTickTimeCommodities)
            dtTemp = dtTemp.AddDays(1)
        Loop
        AddToStatusListbox("Ended: " & Format(Now, "HH:mm:ss"), lstStatusHist)
        Application.DoEvents()
        gfrmMain.FilesDownloaded(False, True)

        Panel1.Enabled = True
        cmdClose.Enabled = True

        pbar.Value = 0
        lblStockHist.Text = ""

        ' After a bulk load the resume point follows the data now stored rather than the earlier
        ' live session.
        SetLastUpdatedDateTime()

    End Sub

    Private Sub SetLastUpdatedDateTime()
        Dim sCodeName As String = "GOLD"
        Dim sDate As String
        Dim sTime As String

        Dim dOpen As Double = 0, dHigh As Double = 0, dLow As Double = 0, dClose As Double = 0, dVolume As Double = 0

        Dim dPriceDefault As Double = -1
        Dim dVolumeDefault As Double = -1
        Dim dOIDefault As Double = -1
        ' The date and time this call leaves in sDate and sTime, for the code name GOLD, become
        ' the stored keys and the text-box resume point.
        GetLastTickInformation_ID(sCodeName, sDate, sTime, dOpen, dHigh, False, dLow, dClose, False, dVolume, "", 5, dPriceDefault, dVolumeDefault, dOIDefault)
        SetKeyValue("IDLastDateComm", sDate)
        SetKeyValue("IDLastTimeComm", sTime)
        txtLastDownloadDate.Text = sDate
        txtLastDownloadTime.Text = sTime
    End Sub
    Private Function StartDownloadFullDay(ByVal sDloadDate As String, ByVal sStartTime As String) As Boolean
        ' Turns off the Expect: 100-continue handshake for the service calls, as in StartDownload.
        System.Net.ServicePointManager.Expect100Continue = False

        Dim bRet As Boolean

        Dim objMarket As com.briverel.www.Service
        objMarket = New com.briverel.www.Service

        Dim sLocal As String

        Dim gsRawData() As Byte
        Dim gsExpandedRawData() As Byte

        Dim sT As String = ""
        Dim bLMT As Boolean = True

        Dim dt As DataTable
        Dim dr As DataRow

        Dim dtStart As Date

        dtStart = ConvertDateInternalToVB(sDloadDate, "")
        Try

            sT = Format(dtStart, "dd.MM.yyyy HH:mm:ss") & "/" & msSerialNr & "/" & msKeyCode & "/" & msUsername
            ' Asks for the whole day from sStartTime onward by passing True as the till-end flag.
            gsRawData = objMarket.GetDataPBCommodity(Format(dtStart, "yyyyMMdd"), sStartTime, sT, bLMT, True)

            If bLMT = False Then
                Application.DoEvents()
                gsExpandedRawData = Decompress(gsRawData)

                Dim ds As New DataSet
                ds.ReadXml(New IO.StringReader(System.Text.Encoding.UTF8.GetString(gsExpandedRawData)))

                For Each dt In ds.Tables
                    ' The day's existing commodity rows are deleted before the new ones are
                    ' inserted, so reloading a date replaces its data instead of duplicating it.
                    FireSQL("DELETE FROM RTDATA WHERE TickDate = " & EncloseStrInQuotes(Format(dtStart, "yyyyMMdd")) & " AND CommodityYN = 1", , gsIDConStr)

                    Dim adapter As New OleDbDataAdapter()
                    Dim connection As New OleDbConnection(gsIDConStr)
                    connection.Open()
                    Dim command As New OleDbCommand("insert into RTDATA (TickDate, TickTime, Stock, OPENRATE, HIGHRATE, LOWRATE, CLOSERATE, StockVolume, CommodityYN) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", connection)
                    ' Each parameter takes its value from the DataSet column named as its last
                    ' argument, so the XML must supply TickDate, TickTime, Stock, the four rates,
                    ' StockVolume and CommodityYN.
                    command.Parameters.Add("TickDate", OleDbType.Char, 8, "TickDate")
                    command.Parameters.Add("TickTime", OleDbType.Char, 5, "TickTime")
                    command.Parameters.Add("Stock", OleDbType.Char, 20, "Stock")
                    command.Parameters.Add("OPENRATE", OleDbType.Double, 8, "OPENRATE")
                    command.Parameters.Add("HIGHRATE", OleDbType.Double, 8, "HIGHRATE")
                    command.Parameters.Add("LOWRATE", OleDbType.Double, 8, "LOWRATE")
                    command.Parameters.Add("CLOSERATE", OleDbType.Double, 8, "CLOSERATE")
                    command.Parameters.Add("StockVolume", OleDbType.Double, 8, "StockVolume")
                    command.Parameters.Add("CommodityYN", OleDbType.Integer, 8, "CommodityYN")
                    adapter.InsertCommand = command
                    Try
                        ' Update runs the insert command for each row of the DataSet table named
                        ' RTDATA that is in the Added state, which is the state of rows loaded by
                        ' ReadXml.
                        adapter.Update(ds, "RTDATA")
                    Finally
                        connection.Close()
                    End Try
                    ' Leaving after the first pass means the delete and the batch insert happen
                    ' once per day, however many tables the DataSet holds.
                    Exit For
                Next
            Else
                AddToStatusListbox("No data for: " & sDloadDate, lstStatusHist)
                Application.DoEvents()
                bRet = False
            End If

        Catch exp As Exception
            bRet = False
            AddToStatusListbox(exp.Message, lstStatusHist)
        Finally
            gsRawData = Nothing
            gsExpandedRawData = Nothing
        End Try
        objMarket = Nothing

        Return bRet
    End Function

    Private Sub cmdCallFileDownloaded_Click(sender As Object, e As EventArgs) Handles cmdCallFileDownloaded.Click
        ' This button and cmdNextTick are made visible only in admin mode by Load.
        gfrmMain.FilesDownloaded(False, True)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles cmdNextTick.Click
        ' Runs a single slot by hand with the till-end flag off, outside the timer schedule.
        ThreadHandler(False)
    End Sub
End Class
