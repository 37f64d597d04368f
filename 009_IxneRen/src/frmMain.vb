Imports System.Data.OleDb
Imports System.IO
Imports BELRATO

''' <summary>
''' The main MDI window: it hosts the charts and the other child windows, carries the menus and the
''' toolbar, and is told by the intraday download windows when new ticks have arrived.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' The Stock Action window (VolumeBreakout), refreshed after each intraday download.
    ''' </summary>
    Public mfrmStockAction As VolumeBreakout
    Private mfrmEventViewer As frmEventViewer
    Private msLastMessageTime As String = ""

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = LicensedTo()
        tbbComment.Enabled = False
        mnuComment.Enabled = False
    End Sub

#Region "Messages and lists"

    ''' <summary>
    ''' Shows an intraday status message. With bAddToList it is also kept in the messages list,
    ''' newest on top, preceded by sTime when one is given.
    ''' </summary>
    Public Sub WriteToIntradayMsg(ByVal sMsg As String, ByVal bAddToList As Boolean, ByVal sTime As String)
        If sTime <> "" Then sMsg = sTime & " " & sMsg
        lblIntradayMsg.Text = sMsg
        stsMain.Refresh()
        If bAddToList Then AddToList(lstIntradayMsg, tabMessages, sMsg)
    End Sub

    ''' <summary>
    ''' Warnings from the intraday risk profile.
    ''' </summary>
    Public Sub AddToRiskMgmtList(ByVal sMsg As String)
        AddToList(lstRiskMgmt, tabRiskMgmt, Format(Now, "HH:mm") & " " & sMsg)
    End Sub

    ''' <summary>
    ''' Errors met while downloading intraday data; they also go to pa.log.
    ''' </summary>
    Public Sub AddToRiskList(ByVal sMsg As String)
        General.LogString(sMsg)
        AddToList(lstRisk, tabRisk, Format(Now, "HH:mm:ss") & " " & sMsg)
    End Sub

    Private Sub AddToList(ByVal lst As ListBox, ByVal tab As TabPage, ByVal sMsg As String)
        lst.Items.Insert(0, sMsg)
        tabIntraday.Visible = True
        tabIntraday.SelectedTab = tab
    End Sub

    ''' <summary>
    ''' Fetches today's messages from the service and lists them. bAll starts again from the first
    ''' message of the day; otherwise only messages after the last one shown are added.
    ''' </summary>
    Public Sub GetIntradayMessages(ByVal bAll As Boolean)
        Dim oSrv As New IxneRen.com.briverel.www.Service
        Dim baData() As Byte, sErr As String = "", bNoData As Boolean = True
        Dim ds As DataSet
        Dim sTime As String

        If bAll Then
            msLastMessageTime = ""
            lstIntradayMsg.Items.Clear()
        End If
        Try
            baData = oSrv.GetMessagesForDate(Format(Now(), "yyyyMMdd"), "", sErr, bNoData)
            If bNoData = False Then
                ds = New DataSet
                ds.ReadXml(New StringReader(System.Text.Encoding.ASCII.GetString(General.Decompress(baData))))
                For Each dt As DataTable In ds.Tables
                    For Each dr As DataRow In dt.Rows
                        sTime = DataLibrary.GetColumnValue(dr, "MessageTime")
                        If sTime > msLastMessageTime Then
                            WriteToIntradayMsg(DataLibrary.GetColumnValue(dr, "MessageText"), True, sTime)
                            msLastMessageTime = sTime
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            AddToRiskList("GetIntradayMessages: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the corrections the service sends to the intraday ticks in id.mdb: DELETE removes
    ''' all ticks of a stock, DELTICK the tick of a stock at RefDate RefTime.
    ''' </summary>
    Public Sub ProcessCorrections()
        Dim oSrv As New IxneRen.com.briverel.www.Service
        Dim baData() As Byte, sErr As String = "", bNoData As Boolean = True
        Dim ds As DataSet
        Dim con As OleDbConnection = Nothing
        Dim cmd As OleDbCommand

        Try
            baData = oSrv.GetCorrections(sErr, bNoData)
            If bNoData = True Then Exit Sub
            ds = New DataSet
            ds.ReadXml(New StringReader(System.Text.Encoding.ASCII.GetString(General.Decompress(baData))))
            con = New OleDbConnection(gsIDConStr)
            con.Open()
            For Each dt As DataTable In ds.Tables
                For Each dr As DataRow In dt.Rows
                    cmd = Nothing
                    Select Case DataLibrary.GetColumnValue(dr, "CorrectionCommand")
                        Case "DELETE"
                            cmd = New OleDbCommand("DELETE FROM RTDATA WHERE Stock = ?", con)
                            cmd.Parameters.AddWithValue("Stock", DataLibrary.GetColumnValue(dr, "StockCode"))
                        Case "DELTICK"
                            cmd = New OleDbCommand("DELETE FROM RTDATA WHERE Stock = ? AND TickDate = ? AND TickTime = ?", con)
                            cmd.Parameters.AddWithValue("Stock", DataLibrary.GetColumnValue(dr, "StockCode"))
                            cmd.Parameters.AddWithValue("TickDate", DataLibrary.GetColumnValue(dr, "RefDate"))
                            cmd.Parameters.AddWithValue("TickTime", DataLibrary.GetColumnValue(dr, "RefTime"))
                    End Select
                    If cmd IsNot Nothing Then cmd.ExecuteNonQuery()
                Next
            Next
        Catch ex As Exception
            AddToRiskList("ProcessCorrections: " & ex.Message)
        Finally
            If con IsNot Nothing Then con.Close()
        End Try
    End Sub

#End Region

#Region "Intraday data arrived"

    ''' <summary>
    ''' Called after each download of intraday ticks: the trading-system monitors, the quote and
    ''' stock action screens and the data windows are brought up to date.
    ''' </summary>
    Public Sub FilesDownloaded(ByVal bVerbose As Boolean, ByVal bCommodity As Boolean)
        If bVerbose Then WriteToIntradayMsg("Processing downloaded data...", False, "")
        TradingSystemTickRerun(bCommodity)
        Refresh_IntradayQuoteScreen()
        If Not bCommodity Then Refresh_StockActionScreen()
        DataDownloaded(True, bCommodity)
        If bVerbose Then WriteToIntradayMsg("Ready...", False, "")
    End Sub

    ''' <summary>
    ''' Tells the open data windows (stocks or commodities) and the portfolio that the ticks changed.
    ''' bNewData (ticks just downloaded) also refreshes the open intraday charts and checks the
    ''' alerts.
    ''' </summary>
    Public Sub DataDownloaded(ByVal bNewData As Boolean, ByVal bCommodity As Boolean)
        Try
            If bCommodity Then
                If gfrmTickComm IsNot Nothing Then gfrmTickComm.IntraFileChangedNotification()
            Else
                If gfrmTick IsNot Nothing Then gfrmTick.IntraFileChangedNotification()
                If gfrmTrial IsNot Nothing Then gfrmTrial.IntraFileChangedNotification()
                If gfrmOBOS IsNot Nothing Then gfrmOBOS.IntraFileChangedNotification()
                If gfrmIDB IsNot Nothing Then gfrmIDB.IntraFileChangedNotification()
            End If
            If gfrmPM IsNot Nothing Then gfrmPM.IntraFileChangedNotification()

            If bNewData Then
                If gcolStocks IsNot Nothing Then
                    For Each frm As Object In gcolStocks
                        If TypeOf frm Is frmChartIntraday Then frm.RefreshData()
                    Next
                End If
                If General.CheckIfAlertsRaised() Then
                    WriteToIntradayMsg("An alert has been raised. See the alerts list.", True, Format(Now, "HH:mm"))
                End If
            End If
        Catch ex As Exception
            AddToRiskList("DataDownloaded: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the trading systems again on the new ticks: the two TM monitors and, once started,
    ''' the option trader (stocks only).
    ''' </summary>
    Public Sub TradingSystemTickRerun(ByVal bCommodity As Boolean)
        If bCommodity Then Exit Sub
        Try
            If gfrmTM1 IsNot Nothing Then gfrmTM1.IntraFileChangedNotification()
            If gfrmTM2 IsNot Nothing Then gfrmTM2.IntraFileChangedNotification()
            If gfrmPTOptionsTrader IsNot Nothing Then
                If gfrmPTOptionsTrader.cmdStart.Text = "Stop" Then
                    gfrmPTOptionsTrader.DataDownloaded(True)
                    gfrmPTOptionsTrader.DataDownloaded(False)
                End If
            End If
        Catch ex As Exception
            AddToRiskList("TradingSystemTickRerun: " & ex.Message)
        End Try
    End Sub

    Public Sub Refresh_IntradayQuoteScreen()
        If gfrmIntraRate IsNot Nothing Then gfrmIntraRate.IntraFileChangedNotification()
    End Sub

    Public Sub Refresh_StockActionScreen()
        If mfrmStockAction IsNot Nothing Then mfrmStockAction.Execute()
    End Sub

#End Region

#Region "Chart windows"

    ''' <summary>
    ''' While a chart shows only its zoomed main area, the options that change or save its layout
    ''' are off.
    ''' </summary>
    Public Sub DisableOptionsForZoomMode()
        SetZoomOptions(False)
    End Sub

    Public Sub EnableOptionsAfterZoomMode()
        SetZoomOptions(True)
    End Sub

    Private Sub SetZoomOptions(ByVal bEnabled As Boolean)
        For Each sKey As String In New String() {"save", "toggletm"}
            For Each item As ToolStripItem In tbMain.Items.Find(sKey, True)
                item.Enabled = bEnabled
            Next
        Next
    End Sub

    ''' <summary>
    ''' The comment button and menu are on when the stock of the active chart has a comment in the
    ''' daily recommendations.
    ''' </summary>
    Public Sub EnableDisableCommentButton(ByVal sSymbol As String, ByVal sFilePath As String)
        Dim bComment As Boolean = (GetStockComment(sSymbol) <> "")
        tbbComment.Enabled = bComment
        mnuComment.Enabled = bComment
    End Sub

    Private Function GetStockComment(ByVal sSymbol As String) As String
        Dim con As OleDbConnection = Nothing
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim sComment As String = ""

        If sSymbol = "" Then Return ""
        Try
            con = New OleDbConnection(gsConStr)
            con.Open()
            For Each sTable As String In New String() {"PTDailyReco", "PTDailyRecoComm"}
                cmd = New OleDbCommand("SELECT RecoDate, Comment FROM " & sTable & " WHERE SecurityCode = ? ORDER BY RecoDate DESC", con)
                cmd.Parameters.AddWithValue("SecurityCode", sSymbol)
                dr = cmd.ExecuteReader()
                While dr.Read
                    If DataLibrary.GetColumnValue(dr, "Comment").Trim <> "" Then
                        sComment &= DataLibrary.GetColumnValue(dr, "RecoDate") & ": " & DataLibrary.GetColumnValue(dr, "Comment") & vbCrLf
                    End If
                End While
                dr.Close()
            Next
        Catch ex As Exception
        Finally
            If con IsNot Nothing Then con.Close()
        End Try
        Return sComment
    End Function

    Private Sub mnuComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComment.Click, tbbComment.Click
        Dim frm As Object = Me.ActiveMdiChild
        If frm Is Nothing Then Exit Sub
        Try
            MessageBox.Show(GetStockComment(frm.SecuritySymbol), frm.SecuritySymbol, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Menu items other windows call"

    Public Sub mnuToolsPrepareQuickSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsPrepareQuickSearch.Click
        QuickSearch.DumpSecurities(GetKeyValue("DDLPath", ""))
    End Sub

    Public Sub mnuStockEventViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockEventViewer.Click
        If mfrmEventViewer Is Nothing OrElse mfrmEventViewer.IsDisposed Then
            mfrmEventViewer = New frmEventViewer
            mfrmEventViewer.MdiParent = Me
            mfrmEventViewer.Show()
        Else
            mfrmEventViewer.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Copies the end-of-day data from the CD to a local folder, which becomes the data path.
    ''' </summary>
    Public Sub mnuCopyDataCD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyDataCD.Click
        Dim sTarget As String = CopyDataFromCD("fendadex data", GetKeyValue("DDLPath", ""))
        If sTarget <> "" Then
            General.SetKeyValue("DDLPath", sTarget)
            General.SetKeyValue("DDLChkPath", sTarget & "\Index")
        End If
    End Sub

    ''' <summary>
    ''' Copies the pro (intraday) data from the CD to a local folder, which becomes the intraday path.
    ''' </summary>
    Public Sub CopyFendadexProDataToDisk()
        Dim sTarget As String = CopyDataFromCD("fendadex pro data", GetKeyValue("IntradayPath", ""))
        If sTarget <> "" Then General.SetKeyValue("IntradayPath", sTarget)
    End Sub

    Private Function CopyDataFromCD(ByVal sWhat As String, ByVal sTarget As String) As String
        Dim sSource As String
        Using fldBrows As New FolderBrowserDialog
            fldBrows.Description = "Select the folder of the " & sWhat & " on the CD"
            If fldBrows.ShowDialog() <> DialogResult.OK Then Return ""
            sSource = fldBrows.SelectedPath
            fldBrows.Description = "Select the local folder to copy the " & sWhat & " to"
            fldBrows.SelectedPath = sTarget
            If fldBrows.ShowDialog() <> DialogResult.OK Then Return ""
            sTarget = fldBrows.SelectedPath
        End Using
        Try
            Cursor.Current = Cursors.WaitCursor
            My.Computer.FileSystem.CopyDirectory(sSource, sTarget, True)
            Cursor.Current = Cursors.Default
            MessageBox.Show("The " & sWhat & " has been copied to " & sTarget & ".", LicensedTo(), MessageBoxButtons.OK)
            Return sTarget
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error copying the " & sWhat & ": " & ex.Message, LicensedTo(), MessageBoxButtons.OK)
            Return ""
        End Try
    End Function

#End Region

End Class
