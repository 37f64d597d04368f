Imports System.Windows.Forms

' The admin jobs that publish to the vendor's SQL Server, behind the licence check in admin mode: the server's catalogs
' are the SqlClient stand-in's SQLite files in the folder SQLSERVER_FOLDER names, the SMS gateway is VendorServer through
' http_proxy, which keeps what is sent to it. Module Main is Friend, so its globals are set by reflection.
Public Class AdminJobTests
    Implements IDisposable

    ''' <summary>
    ''' Built from a fresh random name under the temp folder and ending in "/", so every path below
    ''' is made by plain concatenation; Dispose deletes the whole tree.
    ''' </summary>
    Private ReadOnly msRoot As String
    ''' <summary>
    ''' Handed to Main as the new server's connection and also queried directly by the tests. Its
    ''' catalog name is what the dump test swaps to reach MarketData.
    ''' </summary>
    Private ReadOnly msRemote As String
    Private ReadOnly mServer As Process
    ''' <summary>
    ''' Shared by every test in the class, so each constructor sets again every global it depends on
    ''' rather than relying on an earlier test.
    ''' </summary>
    Private Shared ReadOnly mMain As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.Main")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own copies of the catalogs,
    ''' pa.pad and server.
    ''' </summary>
    Public Sub New()
        msRoot = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(msRoot & "SqlServer")
        ' The tests write to copies of both catalogs, so the copies under the test output folder
        ' stay unchanged from run to run.
        For Each sFile As String In {"remote_data.db", "MarketData.db"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer", sFile), msRoot & "SqlServer/" & sFile)
        Next
        Environment.SetEnvironmentVariable("SQLSERVER_FOLDER", msRoot & "SqlServer")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pa.pad"), msRoot & "pa.pad")
        mMain.GetField("gsConStr").SetValue(Nothing, JetConStr(msRoot & "pa.pad"))
        msRemote = "Data Source=203.0.113.10\SQLEXPRESS;Initial Catalog=remote_data;User Id=sa;Password=YOUR_SQL_PASSWORD;"
        mMain.GetField("gsINIPath").SetValue(Nothing, msRoot)
        mMain.GetField("gsPTNewServercon").SetValue(Nothing, msRemote)
        ' Admin mode is needed to reach the publishing forms. The flag stays set on the shared
        ' module after this test ends.
        mMain.GetField("gbAdminMode").SetValue(Nothing, True)

        ' The pick test counts the "/send.aspx?" lines of received.txt, so that file must start
        ' absent or empty.
        mServer = StartVendorServer(msRoot & "site", msRoot & "received.txt", 0)
    End Sub

    ''' <summary>
    ''' The server is stopped before the folder is deleted, because its files sit inside msRoot.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mServer.Kill()
        mServer.Dispose()
        Directory.Delete(msRoot, True)
    End Sub

    ' Clicks a button of a shown form; each message box it raises is answered Yes/OK and its text returned, and a
    ' registration dialog it opens registers sMobile.
    Private Shared Function Click(frm As Form, sButton As String, Optional sMobile As String = "") As List(Of String)
        Dim msgs As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread. While PerformClick below is blocked inside
        ' a modal message loop, these ticks are the only code that runs.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 ' Iterates over a snapshot, because setting DialogResult closes a
                                 ' form and changes OpenForms during the loop.
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     ' Message boxes are found by their private msgbox_text field.
                                     ' Their text is kept in the order the boxes appear.
                                     Dim fMsg As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                     If fMsg IsNot Nothing AndAlso f.Visible Then
                                         msgs.Add(CStr(fMsg.GetValue(f)))
                                         f.DialogResult = DialogResult.Yes
                                     ElseIf TypeOf f Is IxneRen.frmRegisterIDSP AndAlso f.Modal AndAlso sMobile <> "" Then
                                         CType(Ctl(f, "txtMobile"), Control).Text = sMobile
                                         ' Cleared so that later ticks do not fill in and submit
                                         ' the same dialog a second time.
                                         sMobile = ""
                                         ' Queued with BeginInvoke so the click runs after this
                                         ' tick returns, not nested inside the timer handler.
                                         f.BeginInvoke(Sub() CType(Ctl(f, "cmdRegister"), Button).PerformClick())
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        ' Returns only after the button's handler finishes, so every box it raised has already
        ' been answered.
        CType(Ctl(frm, sButton), Button).PerformClick()
        ' Stops the timer so it cannot answer forms raised by later steps.
        tmr.Dispose()
        Return msgs
    End Function

    ''' <summary>
    ''' Fields are joined with commas and rows with " | ", and an empty table gives "". DBNull
    ''' prints as empty, which yields the trailing ",,,," in the expected pick row.
    ''' </summary>
    Private Shared Function Rows(sSQL As String, sConStr As String) As String
        Return String.Join(" | ", BELRATO.SQLDbLibrary.GetDataTable(sSQL, "T", sConStr).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    <Fact>
    Public Sub PickIsPublishedTextedToEachRegisteredNumberAndEditedAgain()
        ' Numbers reach MobileNumbers through the registry page: a user registers 9800000009, takes it off again and
        ' registers 9800000001; the admin adds 9800000002. A blank number, which the page never sends, is skipped.
        BELRATO.OLEDBLibrary.FireSQL("INSERT INTO KeyValue ([Key], KeyValue) VALUES ('UN', 'ravi')", Nothing, CStr(mMain.GetField("gsConStr").GetValue(Nothing)))
        ' The middle pass sets no text, so cmdRegister submits whatever the new form loads into
        ' the box.
        For Each sMobile As String In {"9800000009", "", "9800000001"}
            Using frm As New IxneRen.frmRegisterIDSP
                frm.Show()
                If sMobile <> "" Then CType(Ctl(frm, "txtMobile"), Control).Text = sMobile
                Click(frm, "cmdRegister")
            End Using
        Next
        ' Goes straight into the server's catalog, bypassing the page.
        BELRATO.SQLDbLibrary.FireSQL("INSERT INTO MobileNumbers (MobileNumber, Username) VALUES ('', 'blank')", Nothing, msRemote)
        Using frm As New IxneRen.frmRegisteredMobileNumbers
            frm.Show()
            ' Passing a number lets the timer fill and submit the registration dialog that
            ' cmdRegister opens.
            Click(frm, "cmdRegister", "9800000002")
            ' Each entry reads number,username. 9800000009 is gone, and the admin's number carries
            ' the same user as the KeyValue UN row.
            Assert.Equal({"9800000001,ravi", ",blank", "9800000002,ravi"}, CType(Ctl(frm, "lvMobiles"), ListView).Items.Cast(Of ListViewItem).Select(Function(it) it.Text & "," & it.SubItems(1).Text))
        End Using

        Using frm As New IxneRen.frmUpdateIntraStockPicksDetail
            frm.Init("")
            frm.Show()
            ' Typed as dd.MM.yyyy; the saved row holds it as yyyyMMdd.
            CType(Ctl(frm, "txtRecoDate"), Control).Text = "05.03.2024"
            CType(Ctl(frm, "txtTime"), Control).Text = "10:15"
            CType(Ctl(frm, "txtPriceRange"), Control).Text = "5000-5010"
            CType(Ctl(frm, "txtStopLoss"), Control).Text = "4980"
            CType(Ctl(frm, "rbBuy"), RadioButton).Checked = True
            For Each sBox As String In {"chkSendSMS", "chkStock", "chkView", "chkPriceRange"}
                CType(Ctl(frm, sBox), CheckBox).Checked = True
            Next
            Assert.Equal({"Sent to clients."}, Click(frm, "cmdSave"))
        End Using
        ' Expected fields: id 1, the date, the time, the instrument, the view, the range, the stop
        ' loss, then empty nulls.
        Assert.Equal("1,20240305,10:15,Nifty Future (Near Month),Buy Invitation,5000-5010,4980,,,,",
                     Rows("SELECT * FROM IntraCashPicks", msRemote))
        ' One SMS a registered number; the blank one is skipped.
        Dim sends As String() = File.ReadAllLines(msRoot & "received.txt").Where(Function(s) s.Contains("/send.aspx?")).ToArray()
        ' Two sends: 9800000009 was taken off and the blank number is skipped.
        Assert.Equal(2, sends.Length)
        For Each sNumber As String In {"9800000001", "9800000002"}
            ' The message travels URL-encoded, with spaces as %20 and the fields joined by "=" and
            ' ".".
            Assert.Contains(sends, Function(s) s.Contains("/send.aspx?") AndAlso s.Contains("numbers=" & sNumber & "&message=Nifty%20Future%20(Near%20Month)=BUY.Price%20Range=5000-5010."))
        Next

        ' Opened for editing, the pick shows its view as saved, so it can be saved again without an SMS.
        Using frm As New IxneRen.frmUpdateIntraStockPicksDetail
            ' Opens the pick saved above, whose id is 1.
            frm.Init("1")
            frm.Show()
            Assert.True(CType(Ctl(frm, "rbBuy"), RadioButton).Checked)
            CType(Ctl(frm, "txtStopLoss"), Control).Text = "4990"
            Assert.Equal({"Sent to clients."}, Click(frm, "cmdSave"))
        End Using
        Assert.Equal("BUY,4990", Rows("SELECT StockView, StopLoss FROM IntraCashPicks", msRemote))
        ' Still two, so saving the edit sent no SMS.
        Assert.Equal(2, File.ReadAllLines(msRoot & "received.txt").Count(Function(s) s.Contains("/send.aspx?")))

        ' With the server's catalog out of reach, a new pick is not reported as sent and the form stays open.
        File.Delete(msRoot & "SqlServer/remote_data.db")
        Using frm As New IxneRen.frmUpdateIntraStockPicksDetail
            frm.Init("")
            frm.Show()
            CType(Ctl(frm, "txtRecoDate"), Control).Text = "06.03.2024"
            CType(Ctl(frm, "rbSell"), RadioButton).Checked = True
            Assert.Contains("The login failed.", Assert.Single(Click(frm, "cmdSave")))
            ' None means the form did not close itself after the failure.
            Assert.Equal(DialogResult.None, frm.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub DumpWritesEveryCandleOrOnlyTheLastOfEachSecurityToMarketData()
        ' Builds a price folder of two securities with three daily bars each. For i = 3 the bar is
        ' open 103, high 113, low 93, close 108 and volume 3000, which is the last candle in
        ' sLast.
        Dim w As New METALIBLib.MLWriter
        w.CreateDirectoryEx(msRoot & "data/Cash", False)
        For Each sSymbol As String In {"ACC", "INFY"}
            w.AppendSecurity(sSymbol, sSymbol & " Ltd", METALIBLib.PERIODICITY.PERIOD_DAILY)
            For i As Integer = 1 To 3
                w.AppendDataRec(20240300 + i, 0, 100 + i, 110 + i, 90 + i, 105 + i, 1000 * i, 0)
            Next
            w.CloseSecurity()
        Next
        w.CloseDirectory()
        ' MarketData sits on the same server and differs only by catalog name.
        Dim sMarketData As String = msRemote.Replace("remote_data", "MarketData")

        For Each bLast As Boolean In {False, True}
            ' Emptied on each pass so the second mode's rows are not added to the first's.
            BELRATO.SQLDbLibrary.FireSQL("DELETE FROM StockData", Nothing, sMarketData)
            Using frm As New IxneRen.frmDBDumpData
                frm.Show()
                CType(Ctl(frm, "txtPath"), Control).Text = msRoot & "data"
                CType(Ctl(frm, "txtSubFolders"), Control).Text = "Cash,"
                CType(Ctl(frm, "txtSegment"), Control).Text = "NSE"
                CType(Ctl(frm, "txtSubSegment"), Control).Text = "EQ"
                CType(Ctl(frm, "chkLast"), CheckBox).Checked = bLast
                Assert.Equal({"Done"}, Click(frm, "cmdProcess"))
            End Using
            ' Both sides format the date with the current culture: {0} here, and the DataRow value
            ' through String.Join.
            Dim sLast As String = String.Format("ACC,ACC Ltd,NSE,EQ,{0},103,113,93,108,3000,0 | INFY,INFY Ltd,NSE,EQ,{0},103,113,93,108,3000,0", #3/3/2024#)
            Dim sRows As String = Rows("SELECT * FROM StockData ORDER BY StockSymbol, CandleDate", sMarketData)
            If bLast Then
                Assert.Equal(sLast, sRows)
            Else
                ' Every candle mode gives 2 securities × 3 bars = 6 rows, so splitting on "|"
                ' gives 6 pieces.
                Assert.Equal(6, sRows.Split("|"c).Length)
                ' Ordered by symbol and then date, the last row is INFY's third bar.
                Assert.EndsWith(sLast.Split("|"c)(1).Trim(), sRows)
            End If
        Next
    End Sub
End Class
