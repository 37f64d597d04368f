Imports System.Windows.Forms

' The main window behind the licence check on a fresh application folder: each menu group opens one of its windows with
' the data it loads. Module Main and General are Friend, so their globals are reached by reflection.
Public Class MenuTests
    Implements IDisposable

    Private ReadOnly msApp As String
    Private ReadOnly msConStr As String
    Private Shared ReadOnly mMain As Type = GetType(IxneRen.frmMain).Assembly.GetType("IxneRen.Main")
    Private mfrmMain As IxneRen.frmMain

    Public Sub New()
        msApp = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(msApp)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pa.pad"), msApp & "pa.pad")
        msConStr = JetConStr(msApp & "pa.pad")
        mMain.GetField("gsINIPath").SetValue(Nothing, msApp)
        mMain.GetField("gsConStr").SetValue(Nothing, msConStr)
        mMain.GetField("gbAdminMode").SetValue(Nothing, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mfrmMain IsNot Nothing Then mfrmMain.Dispose()
        mMain.GetField("gfrmMain").SetValue(Nothing, Nothing)
        Directory.Delete(msApp, True)
    End Sub

    Private Shared Sub Run(sName As String)
        mMain.GetMethod(sName, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
    End Sub

    Private Sub Sql(sSQL As String)
        BELRATO.OLEDBLibrary.FireSQL(sSQL, , msConStr)
    End Sub

    Private Function Item(sName As String, Optional items As ToolStripItemCollection = Nothing) As ToolStripItem
        For Each it As ToolStripItem In If(items, mfrmMain.MainMenuStrip.Items)
            If it.Name = sName Then Return it
            If TypeOf it Is ToolStripMenuItem Then
                Dim found As ToolStripItem = Item(sName, CType(it, ToolStripMenuItem).DropDownItems)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    ' Clicks an item and reads the dialog it shows (a message box gives its text); the dialog is then cancelled unless
    ' the reading closed it.
    Private Shared Function Dialog(item As ToolStripItem, read As Func(Of Form, String)) As String
        Dim sRead As String = Nothing
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If frm.Modal AndAlso frm.Visible Then
                                         tmr.Stop()
                                         Dim fMsg As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                         sRead = If(fMsg IsNot Nothing, CStr(fMsg.GetValue(frm)), read(frm))
                                         If frm.DialogResult = DialogResult.None Then frm.DialogResult = DialogResult.Cancel
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        item.PerformClick()
        tmr.Dispose()
        Return sRead
    End Function

    <Fact>
    Public Sub EachMenuGroupOpensItsWindowWithItsData()
        ' What Sub Main leaves in pa.pad and the globals before frmMain: the built-in scanners, today's intraday portfolio.
        For Each sName As String In {"AddEODSCanner_Stocastics", "AddEODSCanner_52W_HL"}
            Run(sName)
        Next
        Run("CreateIDPortfolio")
        Dim w As New METALIBLib.MLWriter
        w.CreateDirectoryEx(msApp & "data/NSE", False)
        w.AppendSecurity("RELIANCE", "RELIANCE INDUSTRIES", METALIBLib.PERIODICITY.PERIOD_DAILY)
        For i As Integer = 0 To 29
            w.AppendDataRec(CInt(Format(#1/1/2024#.AddDays(i), "yyyyMMdd")), 0, 2500 + i, 2510 + i, 2490 + i, 2505 + i, 1000, 0)
        Next
        w.CloseSecurity()
        w.CloseDirectory()
        Sql("INSERT INTO QuickSearch (Exchange, StockName, StockCode, FilePath) VALUES ('NSE', 'RELIANCE INDUSTRIES', 'RELIANCE', '" & msApp & "data\NSE')")
        Sql("INSERT INTO StockComment (StockCode, SecurityFilename, Comment) VALUES ('RELIANCE', 'NSE', 'Bonus 1:1.')")
        Sql("INSERT INTO StockDelivery (StockCode, TradeDate) VALUES ('RELIANCE', '2024-01-30')")
        Sql("INSERT INTO Alerts (StockCode, StockName, FilePath, Condition1, Price1) VALUES ('TCS', 'TATA CONSULTANCY', 'x', '>=', 4000)")
        Sql("INSERT INTO PTDailyReco (SecurityCode, SecurityPath, RecoDate, RecoCmp, Comment) VALUES ('INFY', 'NSE', '20240105', 1510, 'Cup')")
        Sql("INSERT INTO KeyValue ([Key], KeyValue) VALUES ('LT', 'ACME TRADERS')")
        Sql("INSERT INTO KeyValue ([Key], KeyValue) VALUES ('dwOpen', '0')")

        mfrmMain = New IxneRen.frmMain
        mMain.GetField("gfrmMain").SetValue(Nothing, mfrmMain)
        mfrmMain.Show()
        Application.DoEvents()

        ' Scanner: the built-in scanners in their order, then the fixed items; Admin is hidden outside admin mode.
        Dim scanner As ToolStripMenuItem = Item("mnuScanner")
        Assert.Equal("Overbought stocks;Oversold stocks;52 Week High;52 Week Low;",
                     String.Concat(scanner.DropDownItems.Cast(Of ToolStripItem).TakeWhile(Function(i) TypeOf i IsNot ToolStripSeparator).Select(Function(i) i.Text & ";")))
        Assert.False(Item("mnuAdmin").Available)
        Assert.Equal("TCS", Dialog(Item("mnuAlerts"), Function(f) CType(Ctl(f, "lvAlerts"), ListView).Items(0).Text))

        ' File: the search lists QuickSearch's exchanges and stocks; its choice opens as a chart window.
        Assert.Equal("NSE RELIANCE", Dialog(Item("mnuFileOpenSearch"),
                                            Function(f)
                                                CType(Ctl(f, "txtSearch"), TextBox).Text = "REL"
                                                CType(Ctl(f, "cmdSearch"), Button).PerformClick()
                                                Dim lv As ListView = Ctl(f, "lvResult")
                                                lv.Items(0).Selected = True
                                                CType(Ctl(f, "cmdOpen"), Button).PerformClick()
                                                Return CType(Ctl(f, "cboExchange"), ComboBox).Text & " " & lv.Items(0).Text
                                            End Function))
        Assert.IsType(Of IxneRen.frmChart)(mfrmMain.ActiveMdiChild)

        ' Chart: the comment the data updater keeps for the stock, and its delivery data.
        Dim tbMain As ToolStrip = mfrmMain.Controls("tbMain")
        Assert.True(tbMain.Items("stockcomment").Enabled)
        Assert.Equal("Bonus 1:1.", Dialog(tbMain.Items("stockcomment"), Nothing))
        Assert.Equal("1", Dialog(Item("mnuDeliveryData"), Function(f) CType(Ctl(f, "dgDelivery"), DataGridView).Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow).ToString()))

        ' Portfolio: the intraday tracker with today's portfolio.
        Assert.Equal(Format(Now, "dd.MM.yyyy"), Dialog(Item("mnuPortfolioTrackerID"), Function(f) CType(Ctl(f, "cboPortfolio"), ComboBox).Text))

        ' Intraday: the data window settings as saved.
        Assert.Equal("False True", Dialog(Item("mnuDataWindowSettings"), Function(f) CType(Ctl(f, "chkOpen"), CheckBox).Checked & " " & CType(Ctl(f, "chkHigh"), CheckBox).Checked))

        ' Assist: the probable pattern list of stocks.
        Assert.Equal("05.01.2024 INFY", Dialog(Item("mnuPTRecoStocks"), Function(f) CType(Ctl(f, "ListView1"), ListView).Items(0).Text & " " & CType(Ctl(f, "ListView1"), ListView).Items(0).SubItems(1).Text))

        ' Tools: compacting keeps the data in pa.pad and the old file as pabak.pad.
        Assert.Equal("The database has been compacted.", Dialog(Item("mnuCompactDB"), Nothing))
        Assert.True(File.Exists(msApp & "pabak.pad"))
        Assert.Equal(1, BELRATO.OLEDBLibrary.GetDataTable("SELECT * FROM KeyValue WHERE [Key] = 'LT'", "T", msConStr).Rows.Count)

        ' Help: the licence information.
        Assert.StartsWith("Licensed to: ACME TRADERS", Dialog(Item("mnuHelpLicence"), Nothing))
    End Sub
End Class
