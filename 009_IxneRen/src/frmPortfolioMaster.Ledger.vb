' Imports a tab-separated portfolio file into the TPMSMaster and TPMSDetail tables, re-checks
' intraday profit and loss limits after the list is refreshed, opens charts for listed securities,
' prints a per-security buy/sell ledger, and edits stop loss and target values for the selected
' row. The ledger path runs in a fixed order: Button1_Click clears collStocks, CollectLedgerData
' refills it from TPMSDetail, and the print preview form then calls PrintReportLedger, which calls
' PrintHeader once per security. lvPM, cboPortfolio, mbIntraday, collStocks and
' gobjIntradayRiskProfile are form or global state shared across these handlers.
Imports Newtonsoft.Json
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports BELRATO

Partial Public Class frmPortfolioMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expected file layout: three discarded lines, one master row (at least 9 tab fields, or 14
    ''' with the extended profile fields), two rows that are skipped, then one detail row per
    ''' transaction with at least 14 fields plus up to 5 optional ones. Every row is parsed before
    ''' any database change, so a short row that throws leaves the tables untouched.
    ''' </summary>
    Private Sub cmdLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoad.Click
        Dim oMaster As New CPMSMaster
        Dim oDetail As New CPMSDetail
        Dim oTranColl As New Collection
        Dim sArray() As String
        Dim sData As String
        Dim bFirstLine As Boolean
        Dim i As Integer
        Dim sSerID As String
        Dim oReader As System.IO.StreamReader
        Dim sPortfolioID As String

        If OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        oReader = New System.IO.StreamReader(OpenFileDialog1.FileName)
        ' The Finally closes the file even when a short row raises an index error. That error
        ' still propagates out of the handler, so no delete or insert below runs.
        Try
        ' These three reads discard the header lines unconditionally, whatever their content,
        ' before any row is parsed.
        sData = oReader.ReadLine
        sData = oReader.ReadLine
        sData = oReader.ReadLine

        bFirstLine = True
        i = 0
        Do While Not oReader.EndOfStream
            sData = oReader.ReadLine
            sData = sData.Trim

            ' Blank lines jump past the Erase and do not advance the skip counter i, so blank
            ' lines anywhere do not shift which rows count as master, skipped or detail.
            If sData = "" Then
                GoTo lbl_READ_NEXT_RECORD
            End If

            sArray = sData.Split(vbTab)
            ' Only the first non-blank row after the header becomes the master. bFirstLine is then
            ' cleared, so every later row takes the detail branch.
            If bFirstLine Then
                oMaster.sPortfolioName = sArray(0)
                oMaster.sBrokeragePercent = sArray(1)
                oMaster.sSTTPercent = sArray(2)
                oMaster.sFuturesPortfolio = sArray(3)
                oMaster.sServiceTax = sArray(4)
                oMaster.sStampCharges = sArray(5)
                oMaster.sTransCharges = sArray(6)
                oMaster.sPortfolioID = sArray(7)
                oMaster.sIntraday = sArray(8)

                ' The extended fields are read only when the row has at least 14 fields. A master
                ' row with 10 to 13 fields keeps only the first nine.
                If sArray.Length > 13 Then
                    oMaster.TotalInvestment = sArray(9)
                    oMaster.ProfileTimeFrame = sArray(10)
                    oMaster.TotalStocks = sArray(11)

                    oMaster.ProfitBooking1 = sArray(12)
                    oMaster.ProfitBooking2 = sArray(13)
                End If

                bFirstLine = False
            Else
                ' i counts non-blank rows after the master. With i at 0 and then 1, two rows are
                ' skipped and i reaches 2. For example master, heading, sub-heading, trade, trade
                ' gives two details.
                If i > 1 Then
                    ' A fresh object per row is required. Reusing one instance would fill
                    ' oTranColl with the same reference, and every entry would hold the last row's
                    ' values.
                    oDetail = New CPMSDetail
                    oDetail.sSerID = Trim$(sArray(0))
                    oDetail.sSymbol = Trim$(sArray(1))
                    oDetail.sFilePath = Trim$(sArray(2))
                    oDetail.sQuantity = Trim$(sArray(3))
                    oDetail.sRate = Trim$(sArray(4))
                    oDetail.sBrokerage = Trim$(sArray(5))
                    oDetail.sSTT = Trim$(sArray(6))
                    oDetail.sOtherTaxes = Trim$(sArray(7))
                    oDetail.sActionType = Trim$(sArray(8))
                    oDetail.sActionDate = Trim$(sArray(9))
                    oDetail.sServiceTax = Trim$(sArray(10))
                    oDetail.sStampCharges = Trim$(sArray(11))
                    oDetail.sTransCharges = Trim$(sArray(12))
                    oDetail.sPortfolioID = Trim$(sArray(13))

                    ' These defaults give empty strings when the optional columns are missing, so
                    ' the Val calls and SaveToSLTable below still get defined values.
                    oDetail.sStopLoss = ""
                    oDetail.sTargetPrice = ""
                    oDetail.StockRemarks = ""
                    oDetail.Periodicity = ""
                    oDetail.TimeTargetDays = ""

                    ' Assignment stops at the first missing index, and earlier fields keep their
                    ' values. For example, a 16-field row sets stop loss and target but leaves
                    ' remarks, periodicity and time target days empty.
                    Try
                        oDetail.sStopLoss = Trim$(sArray(14))
                        oDetail.sTargetPrice = Trim$(sArray(15))
                        oDetail.StockRemarks = Trim$(sArray(16))
                        oDetail.Periodicity = Trim$(sArray(17))
                        oDetail.TimeTargetDays = Trim$(sArray(18))
                    Catch ex As Exception
                        Debug.Print("a")
                    End Try

                    oTranColl.Add(oDetail)
                Else
                    i = i + 1
                End If
            End If

            Erase sArray
lbl_READ_NEXT_RECORD:
        Loop

        Finally
            oReader.Close()
        End Try

        Dim sMasterPortID As String
        'Check whether the portfolio exists. If it does, ask user whethr he wants to overwrite it
        If Trim$(oMaster.sPortfolioName) <> "" Then
            Dim sSQL As String
            Dim rsData As OleDbDataReader

            sSQL = "SELECT PortfolioID, PortfolioName FROM TPMSMaster Where PortfolioName = " & DataLibrary.EncloseStrInQuotes(oMaster.sPortfolioName)
            rsData = OleDBLibrary.GetDataReader(sSQL, gsConStr)
            If rsData.HasRows Then
                ' The user is prompted once for each stored portfolio with this name. Answering No
                ' to any prompt aborts the whole import. If every answer is Yes, sMasterPortID
                ' ends up holding the ID from the last row read.
                Do While rsData.Read
                    sMasterPortID = DataLibrary.GetColumnValue(rsData, "PortfolioID")
                    If MsgBox("Another portfolio with the name - " & oMaster.sPortfolioName & ", already exists! Do you want to overwrite the data in this portfolio?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        rsData.Close()
                        Exit Sub
                    End If
                Loop
                rsData.Close()

                If Trim$(sMasterPortID) <> "" Then
                    'Delete the data
                    sSQL = "DELETE FROM TPMSMaster WHERE PortfolioID = " & sMasterPortID
                    ' The master and then the detail rows are deleted by the numeric ID, which is
                    ' concatenated without quotes. This happens before the new master is inserted,
                    ' so the import replaces the old data instead of appending to it.
                    OleDBLibrary.FireSQL(sSQL, , gsConStr)

                    sSQL = "DELETE FROM TPMSDetail WHERE PortfolioID = " & sMasterPortID
                    OleDBLibrary.FireSQL(sSQL, , gsConStr)
                End If
            Else
                rsData.Close()
            End If
        End If

        'Insert the master
        oMaster.InsertRecord()

        'Insert the detail
        For Each oDetail In oTranColl
            ' Each detail gets the master's PortfolioID as it stands after InsertRecord, replacing
            ' the ID read from column 13 of the file.
            oDetail.sPortfolioID = oMaster.sPortfolioID
            oDetail.InsertRecord()

            Dim sSymbol As String
            Dim sFilePath As String
            Dim dSL As Double
            Dim dTarget As Double

            sPortfolioID = oMaster.sPortfolioID
            sSymbol = oDetail.sSymbol
            sFilePath = oDetail.sFilePath
            ' Val returns 0 for the empty defaults, so a row without stop loss or target columns
            ' saves 0 for both.
            dSL = Val(oDetail.sStopLoss)
            dTarget = Val(oDetail.sTargetPrice)

            'Save the stop loss information
            General.SaveToSLTable(sPortfolioID, sSymbol, sFilePath, dSL, dTarget, oDetail.StockRemarks, oDetail.Periodicity, oDetail.TimeTargetDays)
        Next

        ' The form is reloaded in its current intraday or delivery mode so the imported portfolio
        ' appears before the confirmation message.
        Call Initialise(mbIntraday)

        MsgBox("Delivery data imported from file: " & OpenFileDialog1.FileName, vbOKOnly, LicensedTo)
    End Sub

    ''' <summary>
    ''' Runs the risk checks only when an intraday profile exists. It first refreshes the list so
    ''' lblRealisedPLTotal is current, then adds warnings to the main form's risk list. The profit
    ''' and loss limit checks fire only while some position is open. Unrealised profit and loss is
    ''' fixed at 0, so only the realised total is compared.
    ''' </summary>
    Public Sub IntraFileChangedNotification()
        Dim dRealPL As Double
        Dim dUnrealPL As Double
        Dim sClosed As String = ""
        Dim bOpenTrans As Boolean

        If gobjIntradayRiskProfile.bProfileExist = False Then
            Exit Sub
        End If

        ShowPortfolioDetails()

        bOpenTrans = False
        For Each lvItem As ListViewItem In lvPM.Items
            ' A row counts as an open position only when the numeric value of its second column is
            ' positive. Zero or non-numeric text (Val gives 0) counts as closed.
            If Val(lvItem.SubItems(1).Text) > 0D Then
                bOpenTrans = True
                Exit For
            End If
        Next

        dRealPL = Val(lblRealisedPLTotal.Text)
        dUnrealPL = 0

        ' A limit of 0 or less disables its check. Example: with dMaxLoss 5000, a realised total
        ' of -5200 gives -5200 < -5000, so the loss warning is added while a position is open.
        If gobjIntradayRiskProfile.dMaxLoss > 0 Then
            If bOpenTrans And (dRealPL + dUnrealPL < -gobjIntradayRiskProfile.dMaxLoss) Then
                gfrmMain.AddToRiskMgmtList("With reference to your intraday profile, your loss now exceeds the maximum loss that you can accept in a day. Kindly take appropriate action.")
            End If
        End If
        If gobjIntradayRiskProfile.dMaxProfit > 0 Then
            If bOpenTrans And (dRealPL + dUnrealPL > gobjIntradayRiskProfile.dMaxProfit) Then
                gfrmMain.AddToRiskMgmtList("With reference to your intraday profile, your profit now exceeds the maximum profit that you wish to make in a day. Kindly take appropriate action.")
            End If
        End If

        ' sClosed is reused for both calls. Each message shows whatever sClosed holds after its
        ' own check returns.
        If gobjIntradayRiskProfile.StopLossTriggered(sClosed) Then
            gfrmMain.AddToRiskMgmtList("Stop loss triggered for the scrips: " & sClosed & ". Kindly take appropriate action.")
        End If

        If gobjIntradayRiskProfile.TargetReached(sClosed) Then
            gfrmMain.AddToRiskMgmtList("Target reached for the scrips: " & sClosed & ". Kindly take appropriate action.")
        End If
    End Sub

    ''' <summary>
    ''' Same limit checks as IntraFileChangedNotification, but without the open-position condition,
    ''' because these messages advise against trading at all. When bVerbose is set, the same text is
    ''' also shown in a message box before it is added to the risk list.
    ''' </summary>
    Public Sub IntraFileChangedNotification_PLErrorOnAddTrans(ByVal bVerbose As Boolean)
        Dim dRealPL As Double
        Dim dUnrealPL As Double
        Dim sClosed As String = ""
        Dim sMsg As String

        If gobjIntradayRiskProfile.bProfileExist = False Then
            Exit Sub
        End If

        ShowPortfolioDetails()

        dRealPL = Val(lblRealisedPLTotal.Text)
        dUnrealPL = 0

        If gobjIntradayRiskProfile.dMaxLoss > 0 Then
            ' Example: with dMaxLoss 3000 and a realised total of -3000, the strict comparison is
            ' false, so no warning is raised until the loss passes the limit.
            If (dRealPL + dUnrealPL < -gobjIntradayRiskProfile.dMaxLoss) Then
                sMsg = "With reference to your intraday profile, your loss already exceeds the maximum loss that you can accept in a day. It is recommended that you do not trade."
                If bVerbose Then
                    MsgBox(sMsg, MsgBoxStyle.Information, LicensedTo)
                End If

                gfrmMain.AddToRiskMgmtList(sMsg)
            End If
        End If
        If gobjIntradayRiskProfile.dMaxProfit > 0 Then
            If (dRealPL + dUnrealPL > gobjIntradayRiskProfile.dMaxProfit) Then
                sMsg = "With reference to your intraday profile, your profit already exceeds the maximum profit that you wish to make in a day. It is recommended that you do not trade."
                If bVerbose Then
                    MsgBox(sMsg, MsgBoxStyle.Information, LicensedTo)
                End If

                gfrmMain.AddToRiskMgmtList(sMsg)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each item's Tag holds caret-separated fields. In intraday mode only the first field is
    ''' passed, as the second argument, with a minute time frame. Otherwise the first two fields are
    ''' passed with a daily time frame. Rows with an empty Tag are skipped.
    ''' </summary>
    Private Sub cmdOpenAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenAll.Click
        Dim lviVars As ListViewItem = ListViewLibrary.GetListViewSelectedItem(lvPM)
        For Each lvItem As ListViewItem In lvPM.Items
            If lvItem.Tag <> "" Then
                Dim sArray() As Object
                sArray = Split(lvItem.Tag, "^")
                If mbIntraday = True Then
                    OpenChart("", sArray(0), True, True, "", False, MetaStockTimeFrame.Minutes, True)
                Else
                    OpenChart(sArray(0), sArray(1), True, True, "", False, MetaStockTimeFrame.Day, False)
                End If
            End If
        Next
    End Sub

    Private Sub cmdCopy2Clip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy2Clip.Click
        Call CopyListToClipboard(lvPM)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes the form when it is shown modally and tells the caller it
        ' was cancelled.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmPortfolioMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' collStocks must be cleared first. Otherwise entries from the previous report would be
    ''' printed again, and re-adding their keys would make CollectLedgerData fail.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        collStocks.Clear()

        If CollectLedgerData() = False Then Exit Sub

        Dim frmPP As New frmPrintPreviewNET
        ' The preview form receives PrintReportLedger as a delegate and runs it to lay out the
        ' pages, so collStocks must be filled before ShowDialog.
        frmPP.InitialiseForm(New General.myMethodDelegate(AddressOf PrintReportLedger))
        Cursor.Current = Cursors.Default
        frmPP.ShowDialog()
        frmPP = Nothing
    End Sub

    ''' <summary>
    ''' Groups the selected portfolio's transactions into one CLedgerMain per Symbol and FilePath
    ''' pair, keyed in collStocks as "Symbol#FilePath". Each transaction is a CLedgerStock placed in
    ''' collBuy when ActionType is "1" and in collSell otherwise. Returns False when there are no
    ''' rows, or when a new group's key already exists; in that second case it keeps reading the
    ''' remaining rows.
    ''' </summary>
    Private Function CollectLedgerData() As Boolean
        CollectLedgerData = True

        Dim rsData As OleDbDataReader
        Dim sSQL As String = ""
        Dim sCurSymbol As String = ""
        Dim sData As String = ""

        sSQL = "SELECT * FROM TPMSDetail WHERE PortfolioID = " & cboPortfolio.SelectedValue
        ' The ordering keeps each security's rows contiguous, so a change in the combined key
        ' marks a new group. Within a group it also keeps buys and sells in date order, then in
        ' SerID order.
        sSQL = sSQL & " ORDER BY Symbol, FilePath, ActionDate, SerID"

        rsData = OleDBLibrary.GetDataReader(sSQL, gsConStr)
        ' The first Read separates the empty case. The Do ... Loop While then handles every later
        ' row, so the first row is never skipped.
        If rsData.Read Then
            Dim oMain As CLedgerMain = Nothing
            Dim oStock As CLedgerStock

            Do
                sData = DataLibrary.GetColumnValue(rsData, "Symbol") & "#" & DataLibrary.GetColumnValue(rsData, "FilePath")
                If sCurSymbol = "" Then
                    sCurSymbol = sData

                    oMain = New CLedgerMain
                    oMain.Symbol = DataLibrary.GetColumnValue(rsData, "Symbol")
                    oMain.FilePath = DataLibrary.GetColumnValue(rsData, "FilePath")
                    ' The security name shown in the ledger header is filled only through this
                    ' lookup. The other arguments are placeholders.
                    Call GetSecurityMasterInformation(oMain.FilePath, oMain.Name, oMain.Symbol, "", "", 0, 0, 0, 0, "")

                    oStock = New CLedgerStock
                    oStock.ActionDate = DataLibrary.GetColumnValue(rsData, "ActionDate")
                    ' Val turns a missing or non-numeric quantity or rate into 0, so such rows
                    ' print as zero instead of failing.
                    oStock.Qty = Val(DataLibrary.GetColumnValue(rsData, "Quantity"))
                    oStock.Rate = Val(DataLibrary.GetColumnValue(rsData, "Rate"))
                    If DataLibrary.GetColumnValue(rsData, "ActionType") = "1" Then
                        oStock.bBuy = True
                        oMain.collBuy.Add(oStock)
                    Else
                        oStock.bBuy = False
                        oMain.collSell.Add(oStock)
                    End If

                    collStocks.Add(oMain, sCurSymbol)
                Else
                    If sCurSymbol = sData Then
                        'Add to the scrip
                        oStock = New CLedgerStock
                        oStock.ActionDate = DataLibrary.GetColumnValue(rsData, "ActionDate")
                        oStock.Qty = Val(DataLibrary.GetColumnValue(rsData, "Quantity"))
                        oStock.Rate = Val(DataLibrary.GetColumnValue(rsData, "Rate"))
                        If DataLibrary.GetColumnValue(rsData, "ActionType") = "1" Then
                            oStock.bBuy = True
                            oMain.collBuy.Add(oStock)
                        Else
                            oStock.bBuy = False
                            oMain.collSell.Add(oStock)
                        End If
                    Else
                        'New symbol
                        sCurSymbol = sData

                        oMain = New CLedgerMain
                        oMain.Symbol = DataLibrary.GetColumnValue(rsData, "Symbol")
                        oMain.FilePath = DataLibrary.GetColumnValue(rsData, "FilePath")
                        Call GetSecurityMasterInformation(oMain.FilePath, oMain.Name, oMain.Symbol, "", "", 0, 0, 0, 0, "")

                        oStock = New CLedgerStock
                        oStock.ActionDate = DataLibrary.GetColumnValue(rsData, "ActionDate")
                        oStock.Qty = Val(DataLibrary.GetColumnValue(rsData, "Quantity"))
                        oStock.Rate = Val(DataLibrary.GetColumnValue(rsData, "Rate"))
                        If DataLibrary.GetColumnValue(rsData, "ActionType") = "1" Then
                            oStock.bBuy = True
                            oMain.collBuy.Add(oStock)
                        Else
                            oStock.bBuy = False
                            oMain.collSell.Add(oStock)
                        End If

                        Try
                            ' Collection keys compare without regard to case, so symbols that
                            ' differ only in case collide here. The error is caught, the group is
                            ' dropped and the result becomes False.
                            collStocks.Add(oMain, sCurSymbol)
                        Catch ex As Exception
                            CollectLedgerData = False
                        End Try
                    End If
                End If
            Loop While rsData.Read
        Else
            CollectLedgerData = False
            MsgBox("No data to display")
        End If
        rsData.Close()
    End Function

    ''' <summary>
    ''' Starts a new page when the header (about 10 text lines) plus the longer of the buy and sell
    ''' lists will not fit below Y. Example: with 4 buys and 6 sells, 16 lines are reserved. Y is
    ''' passed ByRef and is left just below the column headings. Purchase columns sit between x 1
    ''' and 9, and sale columns between x 10 and 19.
    ''' </summary>
    Private Sub PrintHeader(ByRef pp As PrintPreviewNET, ByRef obj As CLedgerMain, ByRef Y As Single)
        Dim sngMaxCount As Integer

        sngMaxCount = obj.collBuy.Count
        If obj.collSell.Count > sngMaxCount Then
            sngMaxCount = obj.collSell.Count
        End If

        If Y + (pp.TextHeight * (sngMaxCount + 10)) > gsngPortraitPageHeight Then
            Y = 1
            pp.NewPage()
        End If

        pp.FontBold = True
        pp.DrawText(1, Y, "Portfolio: " & cboPortfolio.Text)
        Y = Y + pp.TextHeight
        Y = Y + pp.TextHeight

        pp.DrawLine(1, Y - 0.2, 20, Y - 0.2, 0.1)

        pp.DrawText(1, Y, "Ledger for: " & obj.Symbol & " - " & obj.Name & " (" & obj.FilePath & ")")
        Y = Y + pp.TextHeight
        Y = Y + pp.TextHeight
        pp.FontItalics = True
        pp.DrawText(1, Y, "Purchase")
        pp.DrawText(10, Y, "Sale")
        pp.FontItalics = False

        Y = Y + pp.TextHeight
        pp.ObjectAlign = PageItem.enmTextAlignment.enmLeft
        pp.DrawText(1, Y, "Date")
        pp.ObjectAlign = PageItem.enmTextAlignment.enmRight
        pp.DrawText(5, Y, "Quantity")
        pp.DrawText(7, Y, "Rate")
        pp.DrawText(9, Y, "Total")

        pp.ObjectAlign = PageItem.enmTextAlignment.enmLeft

        pp.ObjectAlign = PageItem.enmTextAlignment.enmLeft
        pp.DrawText(10, Y, "Date")
        pp.ObjectAlign = PageItem.enmTextAlignment.enmRight
        pp.DrawText(14, Y, "Quantity")
        pp.DrawText(17, Y, "Rate")
        pp.DrawText(19, Y, "Total")

        pp.ObjectAlign = PageItem.enmTextAlignment.enmLeft

        Y = Y + pp.TextHeight
        Y = Y + pp.TextHeight
        pp.FontBold = False
    End Sub

    ''' <summary>
    ''' Prints each security's buys and sells side by side. Row n pairs the nth buy with the nth
    ''' sell in date order; this is not a matched trade. After the rows come the quantity and value
    ''' totals, the net quantity, and, only when the quantities balance, the net profit or loss.
    ''' </summary>
    Private Sub PrintReportLedger(ByRef Preview As Object)
        Const PORTRAIT_LEFTSTART As Single = 1
        ' The offset 9 moves sale entries to x 10, matching the "Sale" column heading in
        ' PrintHeader.
        Const PORTRAIT_RIGHTSTART As Single = 9
        Dim pp As PrintPreviewNET = CType(Preview, PrintPreviewNET)
        Dim obj As CLedgerMain
        Dim stk As CLedgerStock
        Dim sngY As Single
        Dim lngCount As Integer
        Dim lngCtr As Integer
        Dim lngBuyCount As Integer = 1
        Dim lngSellCount As Integer = 1
        ' Although the names start with sng, the quantity totals are Integers, so each fractional
        ' quantity is rounded as it is added. The two Double totals sum quantity times rate, which
        ' is trade value, not rate.
        Dim sngBuyTotalQty As Integer = 0
        Dim sngSellTotalQty As Integer = 0
        Dim sngBuyTotalRate As Double = 0.0
        Dim sngSellTotalRate As Double = 0.0

        pp.StartDoc()
        pp.PaperSize = PrintPreviewNET.enmPaperSize.enmA4
        pp.Orientation = PrintPreviewNET.enmPageOrientation.enmPortrait

        sngY = 1
        For Each obj In collStocks
            lngBuyCount = 1
            lngSellCount = 1
            sngBuyTotalQty = 0
            sngSellTotalQty = 0
            sngBuyTotalRate = 0
            sngSellTotalRate = 0

            Call PrintHeader(pp, obj, sngY)

            lngCount = obj.collBuy.Count
            If obj.collSell.Count > lngCount Then
                lngCount = obj.collSell.Count
            End If

            ' The loop runs for the longer of the two lists. The bounds checks leave blank cells
            ' on the shorter side.
            For lngCtr = 1 To lngCount
                If lngBuyCount <= obj.collBuy.Count Then
                    stk = obj.collBuy.Item(lngBuyCount)
                    pp.ObjectAlign = PageItem.enmTextAlignment.enmLeft
                    pp.DrawText(PORTRAIT_LEFTSTART, sngY, stk.ActionDate)
                    pp.ObjectAlign = PageItem.enmTextAlignment.enmRight
                    pp.DrawText(PORTRAIT_LEFTSTART + 4, sngY, "" & stk.Qty)
                    pp.DrawText(PORTRAIT_LEFTSTART + 6, sngY, "" & stk.Rate)
                    pp.DrawText(PORTRAIT_LEFTSTART + 8, sngY, Format(stk.Qty * stk.Rate, "0.00"))

                    pp.ObjectAlign = PageItem.enmTextAlignment.enmLeft

                    lngBuyCount = lngBuyCount + 1
                    sngBuyTotalQty = sngBuyTotalQty + stk.Qty
                    sngBuyTotalRate += stk.Qty * stk.Rate
                End If

                If lngSellCount <= obj.collSell.Count Then
                    stk = obj.collSell.Item(lngSellCount)
                    pp.ObjectAlign = PageItem.enmTextAlignment.enmLeft
                    pp.DrawText(PORTRAIT_LEFTSTART + PORTRAIT_RIGHTSTART, sngY, stk.ActionDate)
                    pp.ObjectAlign = PageItem.enmTextAlignment.enmRight
                    pp.DrawText(PORTRAIT_LEFTSTART + 13, sngY, "" & stk.Qty)
                    pp.DrawText(PORTRAIT_LEFTSTART + 16, sngY, "" & stk.Rate)
                    pp.DrawText(PORTRAIT_LEFTSTART + 18, sngY, Format(stk.Qty * stk.Rate, "0.00"))

                    pp.ObjectAlign = PageItem.enmTextAlignment.enmLeft

                    lngSellCount = lngSellCount + 1
                    sngSellTotalQty = sngSellTotalQty + stk.Qty
                    sngSellTotalRate += stk.Qty * stk.Rate
                End If

                sngY = sngY + pp.TextHeight
                ' After every printed row, a new page starts once Y passes the portrait page
                ' height, so long lists continue from the top of the next page.
                If sngY > gsngPortraitPageHeight Then
                    pp.NewPage()
                    sngY = 1
                End If
            Next

            sngY = sngY + pp.TextHeight
            If sngY > gsngPortraitPageHeight Then
                pp.NewPage()
                sngY = 1
            End If

            pp.DrawText(PORTRAIT_LEFTSTART, sngY, "Total")
            pp.ObjectAlign = PageItem.enmTextAlignment.enmRight
            pp.DrawText(PORTRAIT_LEFTSTART + 8, sngY, Format(sngBuyTotalRate, "0.00"))
            pp.DrawText(PORTRAIT_LEFTSTART + PORTRAIT_RIGHTSTART + 9, sngY, Format(sngSellTotalRate, "0.00"))
            pp.DrawText(PORTRAIT_LEFTSTART + 4, sngY, Format(sngBuyTotalQty, "0"))
            pp.DrawText(PORTRAIT_LEFTSTART + PORTRAIT_RIGHTSTART + 4, sngY, Format(sngSellTotalQty, "0"))

            sngY = sngY + pp.TextHeight
            sngY = sngY + pp.TextHeight

            If sngY > gsngPortraitPageHeight Then
                pp.NewPage()
                sngY = 1
            End If

            pp.ObjectAlign = PageItem.enmTextAlignment.enmLeft
            pp.FontBold = True
            ' The sign shows the direction. Example: 15 bought and 10 sold prints "+5", 10 bought
            ' and 15 sold prints "-5", and equal totals print "0".
            If sngBuyTotalQty > sngSellTotalQty Then
                pp.DrawText(PORTRAIT_LEFTSTART, sngY, "Net Quantity: +" & Math.Abs(sngSellTotalQty - sngBuyTotalQty))
            ElseIf sngBuyTotalQty < sngSellTotalQty Then
                pp.DrawText(PORTRAIT_LEFTSTART, sngY, "Net Quantity: -" & Math.Abs(sngSellTotalQty - sngBuyTotalQty))
            ElseIf sngBuyTotalQty = sngSellTotalQty Then
                pp.DrawText(PORTRAIT_LEFTSTART, sngY, "Net Quantity: " & Math.Abs(sngSellTotalQty - sngBuyTotalQty))
            End If

            sngY = sngY + pp.TextHeight
            If sngY > gsngPortraitPageHeight Then
                pp.NewPage()
                sngY = 1
            End If

            ' Profit or loss is printed only for a fully closed position. Example: 10 bought at
            ' 100 (1000) and 10 sold at 110 (1100) prints 100.00.
            If sngBuyTotalQty = sngSellTotalQty Then
                pp.DrawText(PORTRAIT_LEFTSTART, sngY, "Net Profit/Loss: " & Format(sngSellTotalRate - sngBuyTotalRate, "0.00"))
            End If

            pp.FontBold = False

            sngY = sngY + pp.TextHeight
            sngY = sngY + pp.TextHeight
        Next

        pp.EndDoc()
        ' The preview opens on the first page after the document is closed.
        pp.PreviewPage(1)
    End Sub

    ''' <summary>
    ''' Needs a selected row with non-empty text. The dialog is filled from that row's columns, and
    ''' on OK the edited values are written back into the same row. Stop loss and target are written
    ''' as Val formatted to "0.00", so empty input becomes "0.00". Any periodicity other than Weekly
    ''' is treated as Daily. For options portfolios, the stop loss and target boxes are disabled.
    ''' </summary>
    Private Sub cmdSetSLTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetSLTarget.Click
        Dim frmSLTarget As frmSetSLTarget
        Dim lv As ListViewItem

        frmSLTarget = New frmSetSLTarget

        lv = ListViewLibrary.GetListViewSelectedItem(lvPM)
        If lv Is Nothing Then Exit Sub
        If lv.Text = "" Then Exit Sub

        frmSLTarget.msCode = lv.SubItems(colSym.Index).Text
        frmSLTarget.txtSecName.Text = lv.SubItems(colSym.Index).Text & " : " & lv.Text
        frmSLTarget.txtSecName.Tag = lv.Tag
        frmSLTarget.txtStopLoss.Text = lv.SubItems(colSL.Index).Text
        frmSLTarget.txtTarget.Text = lv.SubItems(colTarget.Index).Text
        frmSLTarget.txtRemarks.Text = lv.SubItems(colRemarks.Index).Text

        If lv.SubItems(colPeriodicity.Index).Text = "Daily" Then
            frmSLTarget.rbDaily.Checked = True
        ElseIf lv.SubItems(colPeriodicity.Index).Text = "Weekly" Then
            frmSLTarget.rbWeekly.Checked = True
        Else
            frmSLTarget.rbDaily.Checked = True
        End If

        If bPortIsOptions Then
            frmSLTarget.txtTarget.Enabled = False
            frmSLTarget.txtStopLoss.Enabled = False
        End If

        If frmSLTarget.ShowDialog = Windows.Forms.DialogResult.OK Then
            lv.SubItems(colSL.Index).Text = Format(Val(frmSLTarget.txtStopLoss.Text), "0.00")
            lv.SubItems(colTarget.Index).Text = Format(Val(frmSLTarget.txtTarget.Text), "0.00")
            lv.SubItems(colRemarks.Index).Text = frmSLTarget.txtRemarks.Text

            If frmSLTarget.rbDaily.Checked Then
                lv.SubItems(colPeriodicity.Index).Text = "Daily"
            ElseIf frmSLTarget.rbWeekly.Checked Then
                lv.SubItems(colPeriodicity.Index).Text = "Weekly"
            Else
                lv.SubItems(colPeriodicity.Index).Text = "Daily"
            End If

            ' The row's icon is refreshed so it reflects the new stop loss and target values.
            SetListIcon(lv)
        End If
        frmSLTarget.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the previous close and the last-changed date for a security. dClose is passed
    ''' straight through to GetSecurityMasterInformation, so the caller gets whatever that lookup
    ''' stores there. The last-changed text is then converted from the internal date format into
    ''' dtLastDate.
    ''' </summary>
    Private Sub GetPrevCloseForSecurity(ByVal sSecurityFilePath As String, ByVal sSymbol As String, ByRef dClose As Double, ByRef dtLastDate As DateTime)
        Dim sName As String
        Dim sSector As String
        Dim sLastChanged As String
        Dim eTimeFrame As Easychart.Finance.DataProvider.MetaStockTimeFrame
        Dim lNoOfDecimals As Short
        Dim dSplitFromFactor As Double
        Dim sISIN As String

        sName = ""
        sSector = ""
        sLastChanged = ""
        sISIN = ""
        Call GetSecurityMasterInformation(sSecurityFilePath, sName, sSymbol, sSector, sLastChanged, eTimeFrame, lNoOfDecimals, dClose, dSplitFromFactor, sISIN)
        dtLastDate = DateLibrary.ConvertDateInternalToVB(sLastChanged)
    End Sub
End Class
