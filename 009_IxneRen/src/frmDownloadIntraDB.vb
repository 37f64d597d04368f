' Downloads five-minute intraday price ticks from a web service into the RTDATA table, and reports
' progress in status list boxes, newest line first. Load checks the licences and shows the last
' saved download date and time. Start first catches up on the day's missed slots, then arms
' Timer1, which calls ThreadHandler for one slot 25 seconds after each five-minute boundary. Stop
' sets mbStop, which every download loop checks. The history button replaces whole days through
' StartDownloadFullDay and then reloads the last tick time from the database. The last slot
' fetched is kept in the IDLastDate and IDLastTime keys, so the next start resumes from there.
Imports System.IO
Imports System.Net
Imports IxneRen.com.briverel.www
Imports System.Text


Public Class frmDownloadIntraDB
    ''' <summary>
    ''' Set once the ten-minute no-data alarm in Timer1_Tick has been raised, so it is shown only
    ''' once. A successful slot in ThreadHandler clears it again.
    ''' </summary>
    Private mbDataStopped As Boolean = False
    ''' <summary>
    ''' Checked by StartDownload, ThreadHandler and Timer1_Tick; cmdStop_Click sets it and the start
    ''' and test handlers clear it.
    ''' </summary>
    Private mbStop As Boolean = False
    ''' <summary>
    ''' TickTime of the last row stored by StartDownload, which ThreadHandler shows as the last
    ''' downloaded time.
    ''' </summary>
    Private msLastTickTime As String
    ''' <summary>
    ''' Filled only in Load, inside a licence-check branch, and sent with every service request as
    ''' part of the slash-joined request line.
    ''' </summary>
    Private msSerialNr As String, msKeyCode As String, msUsername As String

    ''' <summary>
    ''' Nothing here is Date.MinValue; Timer1_Tick treats that as no download scheduled yet.
    ''' </summary>
    Private dtNext As Date = Nothing

    ''' <summary>
    ''' Closing by the user is cancelled, so the form and its timer stay alive; cmdClose only hides
    ''' it.
    ''' </summary>
    Private Sub frmDownloadIntra_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If
    End Sub

    Private Sub frmDownloadIntra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sLastDate As String, sLastTime As String
        Dim bAvailable As Boolean, bAvailableForex As Boolean

        ' Admin mode shows the buttons that run FilesDownloaded or one tick by hand.
        If gbAdminMode = True Then
            cmdCallFileDownloaded.Visible = True
            cmdNextTick.Visible = True
        End If


        If General.GetKeyValue("IntradayActive", "") = "1" Then
            gfrmMain.WriteToIntradayMsg("Licence Check Intraday...", False, "")

            msSerialNr = BELRATO.SecurityLibrary.GenerateSerialNumber()
            msKeyCode = General.GetKeyValue("PK", "")
            msUsername = General.GetKeyValue("UN", "")

            ' A failed check only ends the application when the availability flag also comes back
            ' False. When the check fails but the flag is True, nothing is changed and loading
            ' goes on.
            If Main.LicenceIsValidForIntraday(msSerialNr, msKeyCode, General.GetKeyValue("UN", "").Trim(), bAvailable) = False Then
                If bAvailable = False Then
                    MessageBox.Show(Main.sExpMsg, General.LicensedTo(), MessageBoxButtons.OK)
                    Cursor.Current = Cursors.Default
                    General.SetKeyValue("IntradayActive", "0")
                    End
                End If
            Else
                General.SetKeyValue("IntradayActive", "1")
            End If
        End If

        If General.GetKeyValue("ForexActive", "") = "1" Then
            gfrmMain.WriteToIntradayMsg("Licence Check Forex...", False, "")

            msSerialNr = BELRATO.SecurityLibrary.GenerateSerialNumber()
            msKeyCode = General.GetKeyValue("PK", "")
            msUsername = General.GetKeyValue("UN", "")

            If Main.LicenceIsValidForIntradayForex(msSerialNr, msKeyCode, General.GetKeyValue("UN", "").Trim(), bAvailableForex) = False Then
                If bAvailableForex = False Then
                    MessageBox.Show(Main.sExpMsg, General.LicensedTo(), MessageBoxButtons.OK)
                    Cursor.Current = Cursors.Default
                    General.SetKeyValue("ForexActive", "0")
                    End
                End If
            Else
                General.SetKeyValue("ForexActive", "1")
            End If
        End If

        ' GetTimings has to run before gsBeforeFirstIntraTickTime is read below for the warning
        ' label and the default time.
        Call General.GetTimings()

        lblTimeWarn.Text = Replace(lblTimeWarn.Text, "@@@@", General.gsBeforeFirstIntraTickTime)


        sLastDate = General.GetKeyValue("IDLastDate", "")
        ' With no saved date, the download starts today at the time before the first tick; a saved
        ' date without a time falls back to that same time.
        If sLastDate = "" Then
            sLastDate = Format(Now, "dd.MM.yyyy")
            sLastTime = General.gsBeforeFirstIntraTickTime
        Else
            sLastTime = General.GetKeyValue("IDLastTime", "")
            If sLastTime = "" Then
                sLastTime = General.gsBeforeFirstIntraTickTime
            End If
        End If

        txtLastDownloadDate.Text = sLastDate
        txtLastDownloadTime.Text = sLastTime

        txtDownloadDateFrom.Text = sLastDate
        txtDownloadDateTo.Text = sLastDate

        gfrmMain.WriteToIntradayMsg("Retrieving Messages...", False, "")

        gfrmMain.GetIntradayMessages(True)

        gfrmMain.WriteToIntradayMsg("Processing Corrections for Intraday data...", False, "")

        gfrmMain.ProcessCorrections()

        gfrmMain.WriteToIntradayMsg("Ready...", False, "")
    End Sub

    Private Sub cmdStartDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartDownload.Click
        ' The timer is held off so a tick cannot start a download while the catch-up loop below is
        ' running.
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

        ' The resume point is the last stored slot plus five minutes. For example, 09:15 becomes
        ' 09:20.
        Dim dt As Date = BELRATO.DateLibrary.ConvertDateInternalToVB(txtLastDownloadDate.Text, txtLastDownloadTime.Text)

        dt = dt.AddMinutes(5)

        ' Catching up happens only when the saved date is today and the next slot is already over;
        ' otherwise it goes straight to the timer setup.
        If Now.Date = dt.Date And Now.TimeOfDay > dt.TimeOfDay Then
            AddToStatusListbox("Downloading for: " + txtLastDownloadDate.Text)
            Application.DoEvents()

            Dim dtTemp As Date, nCount As Integer
            Dim dtCurrent As Date = New Date(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, 0)

            ' Counts five-minute steps from the resume point to 09:55 and adds one. For example,
            ' 09:20 gives 35 / 5 + 1 = 8, so the loop runs at most 73 times, up to 80. Because of
            ' Math.Abs, a point after 09:55 also gives a positive count: 10:35 gives 9.
            nCount = CInt(Math.Abs(DateDiff(DateInterval.Minute, dt, New Date(Now.Year, Now.Month, Now.Day, 9, 55, 0)) / 5))
            nCount = nCount + 1

            mbStop = False
            For ctr As Integer = nCount To 80
                dtTemp = dtCurrent

                If dtTemp > Now Then Exit For

                ' Each catch-up slot is fetched once. Any failure, including no data yet, ends the
                ' catch-up and leaves the saved time at the last good slot.
                If Not StartDownload(False, 1, dtTemp, txtLastDownloadDate.Text) Then Exit For

                If dtTemp.TimeOfDay > Now.TimeOfDay Then Exit For

                txtLastDownloadTime.Text = Format(dtTemp, "HH:mm")
                ' The time is saved after every slot, so an interruption resumes from the last
                ' stored one.
                SetKeyValue("IDLastDate", txtLastDownloadDate.Text)
                SetKeyValue("IDLastTime", txtLastDownloadTime.Text)

                Try
                Catch ex As Exception
                    gfrmMain.AddToRiskList("cmdStartDownload_Click: " + ex.Message)
                End Try

                ' This compares "HH:mm" strings, which sort like times because they are
                ' zero-padded 24-hour values. After the last trading slot the download is stopped
                ' and the timer is left running.
                If txtLastDownloadTime.Text > gsLastIntraTickTime Then
                    AddToStatusListbox("Downloading for: " + txtLastDownloadDate.Text + " over")
                    Application.DoEvents()

                    cmdStop_Click(Nothing, Nothing)
                    Timer1.Enabled = True
                    Exit Sub
                End If
                dtCurrent = dtCurrent.AddMinutes(5)
            Next
        End If

        '####################################################################################
        '### Refresh the following:
        '###  Last Tick Screen (Intraday Action Viewer)
        '###  Stock Action Viewer
        Call gfrmMain.TradingSystemTickRerun(False)

        gfrmMain.Refresh_IntradayQuoteScreen()
        gfrmMain.Refresh_StockActionScreen()
        gfrmMain.DataDownloaded(True, False)
        '####################################################################################


        AddToStatusListbox("Intraday data download started: " + Format(Now, "dd.MM.yyyy HH:mm:ss"))

        Application.DoEvents()

        Dim nTickGo As Integer
        nTickGo = GetTimeToGo()

        dtNext = Now.AddSeconds(nTickGo / 1000)

        ' The comparison is done on zero-padded strings. With a last tick time of 15:30, a next
        ' run after 15:30:25 means the session is over, so the download stops instead of
        ' scheduling.
        If Format(dtNext, "HH:mm:ss") > (gsLastIntraTickTime + ":25") Then
            cmdStop_Click(Nothing, Nothing)
        Else
            AddToStatusListbox("Next download at: " + Format(dtNext, "HH:mm:ss"))

            Timer1.Enabled = True

            Call gfrmMain.mnuStockEventViewer_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns milliseconds until 25 seconds past the next five-minute boundary. At 10:07:40 it
    ''' gives 3*60000 + 25000 - 40000 = 165000, which is 10:10:25. On a boundary minute the result
    ''' is a full five minutes ahead: at 10:10:10 it gives 10:15:25.
    ''' </summary>
    Private Function GetTimeToGo() As Integer
        Dim nTickGo As Integer

        nTickGo = 5 - (Now.Minute Mod 5)
        nTickGo = nTickGo * 60 * 1000 + 25000
        nTickGo = nTickGo - Now.Second * 1000

        Return nTickGo
    End Function

    ''' <summary>
    ''' Handles one scheduled slot on the calling thread; Timer1_Tick and the next-tick button both
    ''' call it. The nLine breadcrumbs are reported with any unexpected exception, as "TH2:
    ''' n-message", to show how far it got.
    ''' </summary>
    Private Sub ThreadHandler(ByVal bTillEndData As Boolean)
        Dim nLine As Integer = 0
        Try
            Dim bData As Boolean
            Dim dtCurrentProcess As Date
            Dim dt As Date, dtTemp As Date, nCount As Integer, nTemp As Integer, ctr As Integer
            Dim nGo As Integer

            nLine = 0

            ' A stop requested between timer ticks makes this a no-op, so nothing is saved or
            ' rescheduled.
            If mbStop = True Then Exit Sub

            bData = False

            dt = BELRATO.DateLibrary.ConvertDateInternalToVB(txtLastDownloadDate.Text, txtLastDownloadTime.Text)

            dtCurrentProcess = New Date(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, 0)
            ctr = 0

            ' nCount is only used as the loop bounds, which are the same value, so the body runs
            ' once for the slot after the saved time.
            nCount = CInt(Math.Abs(DateDiff(DateInterval.Minute, dt, New Date(Now.Year, Now.Month, Now.Day, 9, 55, 0)) / 5))
            nCount = nCount + 1

            For nTemp = nCount To nCount
                dtTemp = dtCurrentProcess

                If dtTemp > Now Then Exit For

                ' The slot fetched is the saved time plus five minutes. For example, a saved 10:05
                ' requests 10:10.
                dtTemp = dtTemp.AddMinutes(5)

                bData = False
                AddToStatusListbox("Downloading for: " + Format(dtTemp, "HH:mm"))
                Application.DoEvents()
                ' This allows up to 15 attempts (ctr 0..14) 5 seconds apart for one slot, with
                ' DoEvents between them keeping the form responsive. Stop ends the attempts.
                While ctr <= 14 And mbStop = False
                    Application.DoEvents()
                    ' ctr counts the attempts and is passed to StartDownload as its count
                    ' argument. It is not reset between attempts, so the fifteen tries are shared
                    ' across the whole call.
                    bData = StartDownload(bTillEndData, ctr, dtTemp, txtLastDownloadDate.Text)
                    If bData = False Then
                        ctr = ctr + 1
                        Threading.Thread.Sleep(5000)
                    Else
                        mbDataStopped = False
                        ' When rows came back, the saved time moves to the last row's TickTime;
                        ' otherwise it moves to the slot time.
                        If msLastTickTime <> "" Then
                            AddToStatusListbox("Last tick: " + msLastTickTime)
                            nLine = 1
                            txtLastDownloadTime.Text = msLastTickTime
                        Else
                            txtLastDownloadTime.Text = Format(dtTemp, "HH:mm")
                        End If
                        nLine = 2
                        Exit While
                    End If
                End While

                nLine = 3
                Try
                    nLine = 4
                    ' FilesDownloaded runs after every attempt cycle, whether or not data arrived.
                    ' Its own errors go to the risk list so saving and rescheduling still run.
                    gfrmMain.FilesDownloaded(False, False)
                Catch ex As Exception
                    gfrmMain.AddToRiskList("TH1: " + ex.Message)
                End Try
                nLine = 5
                ' After fifteen failed attempts or a stop, the saved time is not advanced. The
                ' next timer run asks for the same slot again.
                If bData = False Then
                    Exit For
                End If
                nLine = 6
                If txtLastDownloadTime.Text > gsLastIntraTickTime Then
                    nLine = 7
                    cmdStop_Click(Nothing, Nothing)
                    Exit Sub
                End If
                nLine = 8
                dtCurrentProcess = dtCurrentProcess.AddMinutes(5)
            Next

            nLine = 9
            SetKeyValue("IDLastDate", txtLastDownloadDate.Text)
            nLine = 10
            SetKeyValue("IDLastTime", txtLastDownloadTime.Text)

            nLine = 11
            nGo = GetTimeToGo()
            nLine = 12
            dtNext = Now.AddSeconds(nGo / 1000)
            nLine = 13
            ' Here only "HH:mm" is compared, unlike the ":25" check in Start. A next run whose
            ' minute is past the last tick time ends the session.
            If Format(dtNext, "HH:mm") > gsLastIntraTickTime Then
                nLine = 14
                cmdStop_Click(Nothing, Nothing)
                Exit Sub
            End If
            nLine = 15
            AddToStatusListbox("Next download at: " + Format(dtNext, "HH:mm:ss"))
        Catch tae As Threading.ThreadAbortException
            AddToStatusListbox("*** Downloading module terminated ***")
        Catch ex As Exception
            gfrmMain.AddToRiskList("TH2: " + nLine.ToString + "-" + ex.Message)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Runs of consecutive "No data for:" messages are folded into one line. The top entry gets " *
    ''' " added for each repeat and keeps its first time, so only the first message of a run is
    ''' inserted.
    ''' </summary>
    Private Sub UpdateStatusListboxForNoData(ByVal sStr As String, Optional ByVal lst As ListBox = Nothing)
        Dim skip As Boolean
        Dim sTempX As String

        ' Every exception is swallowed, so a status line can never break a download loop.
        Try
            skip = False
            If lst Is Nothing Then
                lst = lstStatus
            End If

            If lst.Items.Count = 0 Then
                lst.Items.Add(sStr)
            Else
                sTempX = CStr(lst.Items(0))
                If sTempX.StartsWith("No data for:") = True Then
                    sTempX = sTempX + " * "
                    lst.Items(0) = sTempX
                Else
                    lst.Items.Insert(0, sStr)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes to lstStatus unless another list box is passed. New lines go at index 0, so the
    ''' newest is always on top.
    ''' </summary>
    Private Sub AddToStatusListbox(ByVal sStr As String, Optional ByVal lst As ListBox = Nothing)
        Dim skip As Boolean

        skip = False
        If lst Is Nothing Then
            lst = lstStatus
        End If
        If lst.Items.Count = 0 Then
            lst.Items.Add(sStr)
        Else
            lst.Items.Insert(0, sStr)
        End If
    End Sub

    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        AddToStatusListbox("Intraday data download stopped: " + Format(Now, "dd.MM.yyyy HH:mm:ss"))

        Application.DoEvents()

        cmdStartDownload.Enabled = True
        cmdStop.Enabled = False
        cmdClose.Enabled = True

        ' mbStop is set after the controls are re-enabled. Loops already running see it on their
        ' next check, and StartDownload refuses new requests.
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
            gfrmMain.AddToRiskList("KT: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches one five-minute slot and stores its rows. It returns False when stopped, when the
    ''' service reports no data, when any row insert fails, or on any exception. The retry logic in
    ''' ThreadHandler depends on that False.
    ''' </summary>
    Private Function StartDownload(ByVal bTillEnd As Boolean, ByVal nCount As Integer, ByVal dtDatetime As Date, ByVal sDloadDate As String) As Boolean
        Dim bData As Boolean
        Dim st As IxneRen.com.briverel.www.Service
        Dim b() As Byte, sLine As String, b2() As Byte

        bData = False

        If mbStop = True Then
            Exit Function
        End If

        bData = True

        st = New IxneRen.com.briverel.www.Service

        sLine = ""

        Dim bCheckSerial As Boolean = True
        ' dt is the slot's date and time built from the download date string; the request and the
        ' stored TickDate both use it.
        Dim dt As Date = BELRATO.DateLibrary.ConvertDateInternalToVB(sDloadDate, Format(dtDatetime, "HH:mm"))
        Dim dt2 As Date = BELRATO.DateLibrary.ConvertDateInternalToVB(sDloadDate, gsBeforeFirstIntraTickTime)
        Dim nTickCount As Integer = CInt(Math.Abs(DateDiff(DateInterval.Minute, dt, dt2) / 5))
        Try
            nTickCount = nTickCount + 1

            Dim sTime As String = Format(dt, "HHmm") + "00"

            ' The request line is "dd.MM.yyyy HH:mm:ss/serial/key/user", built from the fields set
            ' in Load.
            sLine = Format(dt, "dd.MM.yyyy HH:mm:ss") + "/" + _
                  msSerialNr + "/" + _
                  msKeyCode + "/" + _
                  msUsername

            ' Turns off the HTTP 100-Continue handshake for requests made after this point.
            ServicePointManager.Expect100Continue = False

            b = st.GetDataPB(Format(dt, "yyyyMMdd"), Format(dt, "HH:mm"), sLine, bCheckSerial, bTillEnd)

            ' The service call sets bCheckSerial, and a False value after the call means the
            ' payload holds data. The payload is decompressed, decoded as UTF-8 and read as
            ' DataSet XML.
            If bCheckSerial = False Then
                Application.DoEvents()

                b2 = General.Decompress(b)

                Dim ds As New DataSet
                Dim dr As DataRow

                ds.ReadXml(New StringReader(Encoding.UTF8.GetString(b2)))

                Dim dtb As DataTable
                For Each dtb In ds.Tables
                    For Each dr In dtb.Rows
                        ' msLastTickTime is overwritten per row, so it ends as the TickTime of the
                        ' last row of the last table.
                        msLastTickTime = BELRATO.DataLibrary.GetColumnValue(dr, "TickTime")
                        lblStock.Text = BELRATO.DataLibrary.GetColumnValue(dr, "Stock")
                        lblStock.Refresh()

                        Application.DoEvents()

                        ' Every row is stored under the requested slot's date and its own TickTime.
                        ' The stock code is passed as both code and name.
                        If Not UpdateStockData(BELRATO.DataLibrary.GetColumnValue(dr, "Stock"), _
                                        BELRATO.DataLibrary.GetColumnValue(dr, "Stock"), _
                                        Val(Format(dt, "yyyyMMdd")), _
                                        msLastTickTime, _
                                        Val(BELRATO.DataLibrary.GetColumnValue(dr, "Openrate")), _
                                        Val(BELRATO.DataLibrary.GetColumnValue(dr, "Highrate")), _
                                        Val(BELRATO.DataLibrary.GetColumnValue(dr, "Lowrate")), _
                                        Val(BELRATO.DataLibrary.GetColumnValue(dr, "Closerate")), _
                                        Val(BELRATO.DataLibrary.GetColumnValue(dr, "StockVolume")), _
                                        0, _
                                        Val(BELRATO.DataLibrary.GetColumnValue(dr, "OptionDataYN"))) Then bData = False
                    Next
                Next

                ' One beep per slot that returned data, even if some inserts failed.
                Beep()
            Else
                UpdateStatusListboxForNoData("No data for: " + Format(dt, "HH:mm"))
                Application.DoEvents()

                ' No data is reported as a failure, so the caller retries or stops advancing.
                bData = False
            End If

        Catch ex As Exception
            bData = False
            AddToStatusListbox(ex.Message)
        End Try
        st = Nothing

        Return bData
    End Function

    ''' <summary>
    ''' Inserts one tick row into RTDATA. BuildSQLForInsert adds each field and value in turn to the
    ''' two lists. Strings are quoted with EncloseStrInQuotes, numbers use ToString, and CommodityYN
    ''' is always 0.
    ''' </summary>
    Private Function UpdateStockData(ByVal sStockCode As String, _
                                    ByVal sStockName As String, _
                                    ByVal lDate As Long, _
                                    ByVal sTime As String, _
                                    ByVal dOpen As Single, _
                                    ByVal dHigh As Single, _
                                    ByVal dLow As Single, _
                                    ByVal dClose As Single, _
                                    ByVal dVolume As Single, _
                                    ByVal dOI As Single, _
                                    ByVal nOptionDataYN As Integer) As Boolean
        Dim bSuccess As Boolean
        Dim sSQL As String
        Dim sSQLFields As String, sSQLValues As String, sField As String

        bSuccess = False

        sStockCode = sStockCode.Trim
        sStockName = sStockName.Trim

        sSQLFields = ""
        sSQLValues = ""

        sField = "TickDate"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, lDate.ToString)
        sField = "TickTime"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, BELRATO.DataLibrary.EncloseStrInQuotes(sTime))
        sField = "Stock"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, BELRATO.DataLibrary.EncloseStrInQuotes(sStockCode))
        sField = "OPENRATE"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, dOpen.ToString)
        sField = "HIGHRATE"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, dHigh.ToString)
        sField = "LOWRATE"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, dLow.ToString)
        sField = "CLOSERATE"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, dClose.ToString)
        sField = "StockVolume"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, dVolume.ToString)
        sField = "CommodityYN"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, "0")
        sField = "OptionYN"
        BELRATO.DataLibrary.BuildSQLForInsert(sSQLFields, sSQLValues, sField, nOptionDataYN.ToString)

        ' The SQL text is only built here; nothing is executed until the Try below.
        sSQL = "INSERT INTO RTDATA" + sSQLFields + " VALUES " + sSQLValues

        Try
            ' An insert error gives False, so the caller retries the slot.
            BELRATO.OleDBLibrary.FireSQL(sSQL, Nothing, gsIDConStr, -1, -1)
            bSuccess = True
        Catch ex As Exception
        End Try

        Return bSuccess
    End Function

    ''' <summary>
    ''' Fetches the first three slots of today, 09:55, 10:00 and 10:05, for the last download date
    ''' in the text box. The results are ignored and nothing is saved to the keys.
    ''' </summary>
    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Dim ctr As Integer, dtTemp As Date
        Dim dtCurrent As Date = New Date(Now.Year, Now.Month, Now.Day, 9, 55, 0)

        mbStop = False
        For ctr = 1 To 3
            dtTemp = dtCurrent.AddMinutes((ctr - 1) * 5)
            txtLastDownloadTime.Text = Format(dtTemp, "HH:mm")

            Call StartDownload(False, 1, dtTemp, txtLastDownloadDate.Text)
        Next

        MsgBox("Done")
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim dt As Date

        ' The timer is stopped while the handler runs, because ThreadHandler pumps messages with
        ' DoEvents and sleeps. Without this a new tick could start another download inside the
        ' current one. It restarts at the end.
        Timer1.Stop()
        lblTime.Text = Format(Now, "HH:mm:ss")

        ' The scheduled slot runs only once dtNext is set, the download is not stopped, and the
        ' due time has come.
        If dtNext <> Nothing And mbStop = False And Now >= dtNext Then
            ThreadHandler(True)
        End If

        ' While a live download is running, a gap of ten minutes or more between now and the last
        ' downloaded time raises the alarm once. For example, a last time of 10:05 triggers it
        ' from 10:15.
        If mbDataStopped = False And cmdStop.Enabled = True Then
            dt = BELRATO.DateLibrary.ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), txtLastDownloadTime.Text)
            ' The last time is combined with today's date, so the gap is measured as if the last
            ' download were today.
            If Math.Abs(DateDiff(DateInterval.Minute, dt, Now)) >= 10 Then
                mbDataStopped = True
                Call Bajao(True)
                Call Bajao(True)
                Call Bajao(True)
                Call Bajao(True)
                Call Bajao(True)
                MsgBox("ATTENTION: " + vbNewLine + _
                        "DATA DOWNLOAD HAS STOPPED." + vbNewLine + _
                        "Click on Stop and Start again.")
            End If
        End If
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Downloads whole days from the From date to the To date, both included, one day at a time.
    ''' Each day replaces its stored rows through StartDownloadFullDay.
    ''' </summary>
    Private Sub cmdDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownload.Click
        Dim ds As DateTime, de As DateTime, dt As DateTime


        If txtDownloadDateFrom.Text = "" Or _
            txtDownloadDateTo.Text = "" Then
            MsgBox("Enter both from and to date!")
            Exit Sub
        End If

        cmdClose.Enabled = False

        ' The panel is disabled so the live download cannot be started during the history run.
        Panel1.Enabled = False

        lstStatusHist.Items.Clear()
        lblStockHist.Text = ""

        ' Both dates go through the same text-to-date conversion with an empty time, so the loop
        ' steps whole days.
        ds = BELRATO.DateLibrary.ConvertDateInternalToVB(txtDownloadDateFrom.Text, "")
        de = BELRATO.DateLibrary.ConvertDateInternalToVB(txtDownloadDateTo.Text, "")

        AddToStatusListbox("Started: " + Format(Now, "HH:mm:ss"), lstStatusHist)
        Application.DoEvents()

        dt = ds
        Do While dt <= de
            AddToStatusListbox("Downloading for: " + Format(dt, "dd.MM.yyyy"), lstStatusHist)
            Application.DoEvents()

            Call StartDownloadFullDay(Format(dt, "dd.MM.yyyy"), gsBeforeFirstIntraTickTime)

            dt = dt.AddDays(1)
        Loop

        AddToStatusListbox("Ended: " + Format(Now, "HH:mm:ss"), lstStatusHist)
        Application.DoEvents()

        ' FilesDownloaded runs once after all days rather than once per day.
        gfrmMain.FilesDownloaded(False, False)

        Panel1.Enabled = True
        cmdClose.Enabled = True

        pbar.Value = 0
        lblStockHist.Text = ""

        ' The saved resume point is reset to the newest stored tick, so a later live start goes on
        ' from the downloaded history.
        SetLastUpdatedDateTime()

    End Sub


    ''' <summary>
    ''' Asks GetLastTickInformation_ID for the last stored tick of the NIFTY series and copies its
    ''' date and time into both the keys and the text boxes. The other out values are not used here.
    ''' </summary>
    Private Sub SetLastUpdatedDateTime()
        Dim sTickDate As String, sTickTime As String, sStockCom As String
        Dim dLA As Double, dLV As Double, bLAuto As Boolean
        Dim dDA As Double, dDV As Double, bDAuto As Boolean
        Dim dWA As Double, sWV As String = "", nWType As Integer = 5
        Dim dWOI_A As Double = -1, dWOI_V As Double = -1, dWOI_D As Double = -1

        sStockCom = "NIFTY"
        Call GetLastTickInformation_ID(sStockCom, sTickDate, sTickTime, dLA, dLV, bLAuto, dDA, dDV, bDAuto, dWA, sWV, nWType, dWOI_A, dWOI_V, dWOI_D)

        General.SetKeyValue("IDLastDate", sTickDate)
        General.SetKeyValue("IDLastTime", sTickTime)

        txtLastDownloadDate.Text = sTickDate
        txtLastDownloadTime.Text = sTickTime
    End Sub

    ''' <summary>
    ''' Replaces one day's ticks from sStartTime onward, with the till-end flag set, in a single
    ''' request. It deletes the day's non-commodity rows, then bulk-inserts the returned rows. bData
    ''' is never set True, so callers cannot tell success from failure by the result.
    ''' </summary>
    Private Function StartDownloadFullDay(ByVal sDloadDate As String, ByVal sStartTime As String) As Boolean
        Dim bData As Boolean
        Dim st As IxneRen.com.briverel.www.Service
        Dim b() As Byte, sLine As String, b2() As Byte

        ServicePointManager.Expect100Continue = False

        bData = False

        st = New IxneRen.com.briverel.www.Service

        sLine = ""

        Dim bCheckSerial As Boolean = True

        Dim dt As Date = BELRATO.DateLibrary.ConvertDateInternalToVB(sDloadDate, "")

        Try
            sLine = Format(dt, "dd.MM.yyyy HH:mm:ss") + "/" + _
                  msSerialNr + "/" + _
                  msKeyCode + "/" + _
                  msUsername

            ' Unlike StartDownload, the start time is passed straight through as a string, and the
            ' till-end flag is always True.
            b = st.GetDataPB(Format(dt, "yyyyMMdd"), sStartTime, sLine, bCheckSerial, True)

            If bCheckSerial = False Then
                Application.DoEvents()

                b2 = General.Decompress(b)

                Dim ds As New DataSet

                ds.ReadXml(New StringReader(Encoding.UTF8.GetString(b2)))

                For Each dtb As DataTable In ds.Tables
                    '----------
                    Dim sTempSQL As String, myadapter As New OleDbDataAdapter

                    ' The day's non-commodity rows are deleted before the bulk insert, so
                    ' downloading a day again replaces it.
                    sTempSQL = "DELETE FROM RTDATA WHERE TickDate = " + BELRATO.DataLibrary.EncloseStrInQuotes(Format(dt, "yyyyMMdd")) + " AND (CommodityYN = 0 OR CommodityYN IS NULL)"
                    BELRATO.OleDBLibrary.FireSQL(sTempSQL, Nothing, gsIDConStr, -1, -1)

                    Dim cn As New OleDbConnection(gsIDConStr)

                    cn.Open()
                    ' OleDb parameters are matched by position, not by name. The Add calls below
                    ' must stay in the same order as the columns in this statement.
                    Dim cmd As New OleDbCommand("insert into RTDATA (TickDate, TickTime, Stock, OPENRATE, HIGHRATE, LOWRATE, CLOSERATE, StockVolume, CommodityYN, OptionYN) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", cn)

                    cmd.Parameters.Add("TickDate", OleDbType.Char, 8, "TickDate")
                    cmd.Parameters.Add("TickTime", OleDbType.Char, 5, "TickTime")
                    cmd.Parameters.Add("Stock", OleDbType.Char, 50, "Stock")
                    cmd.Parameters.Add("OPENRATE", OleDbType.Double, 8, "OPENRATE")
                    cmd.Parameters.Add("HIGHRATE", OleDbType.Double, 8, "HIGHRATE")
                    cmd.Parameters.Add("LOWRATE", OleDbType.Double, 8, "LOWRATE")
                    cmd.Parameters.Add("CLOSERATE", OleDbType.Double, 8, "CLOSERATE")
                    cmd.Parameters.Add("StockVolume", OleDbType.Double, 8, "StockVolume")
                    cmd.Parameters.Add("CommodityYN", OleDbType.SmallInt, 2, "CommodityYN")
                    ' The OptionYN column takes its value from the source column OptionDataYN in
                    ' the downloaded data.
                    cmd.Parameters.Add("OptionYN", OleDbType.SmallInt, 2, "OptionDataYN")
                    myadapter.InsertCommand = cmd
                    Try
                        ' The adapter inserts every Added row of the DataSet table named RTDATA;
                        ' rows loaded by ReadXml count as Added. The finally block closes the
                        ' connection even if an insert fails.
                        myadapter.Update(ds, "RTDATA")
                    Finally
                        cn.Close()
                    End Try
                    ' The delete and bulk insert run on the first pass only; later tables in the
                    ' DataSet are not visited.
                    Exit For
                    '----------

                Next

            Else
                ' A no-data day gets its own line in the history list, not the folded form used
                ' for live slots.
                AddToStatusListbox("No data for: " + sDloadDate, lstStatusHist)
                Application.DoEvents()

                bData = False
            End If

        Catch ex As Exception
            bData = False
            AddToStatusListbox(ex.Message, lstStatusHist)
        End Try
        st = Nothing

        Return bData
    End Function

    Private Sub cmdCallFileDownloaded_Click(sender As Object, e As EventArgs) Handles cmdCallFileDownloaded.Click
        gfrmMain.FilesDownloaded(False, False)
    End Sub

    ''' <summary>
    ''' Runs one scheduled slot at once, without waiting for Timer1, and passes False for the
    ''' till-end flag where Timer1_Tick passes True.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles cmdNextTick.Click
        ThreadHandler(False)
    End Sub
End Class
