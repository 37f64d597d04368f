' Drives the portfolio master window: selecting, adding, editing and deleting portfolios, managing
' each portfolio's stock transactions, opening charts, printing a landscape summary and exporting
' a portfolio to a text file. Most actions follow one pattern: check that a portfolio is selected
' in cboPortfolio, open a modal child form or run SQL against gsConStr, then refresh. A full
' reload goes through Initialise(mbIntraday), while a change to the transaction list goes through
' ShowPortfolioDetails, which refills lvPM. The mbIntraday flag is passed to every child form and
' decides which chart timeframe is used. Each lvPM item carries a caret-separated Tag whose first
' field is the security file path.
Imports System.IO
Imports BELRATO
Imports BELRATO.DataLibrary
Imports BELRATO.OleDBLibrary
Imports BELRATO.ListViewLibrary
Imports BELRATO.DateLibrary
Imports System.Data.OleDb
Imports Easychart.Finance.DataProvider

Partial Public Class frmPortfolioMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads the list for the current combo selection through GetData and then shows the row
    ''' count. The count is read only after GetData returns, so it reflects the refreshed list. The
    ''' combo, the hide-closed checkbox and every transaction dialog all call this method.
    ''' </summary>
    Public Sub ShowPortfolioDetails()
        ' The wait cursor stays up while GetData runs, and the cursor is set back to the default
        ' afterwards.
        Cursor.Current = Cursors.WaitCursor

        GetData()

        lblTotalStocks.Text = "Total Stocks: " & lvPM.Items.Count

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim frmNewPortfolio As New frmPortfolioMasterData
        ' An empty portfolio ID tells the data form to create a new portfolio rather than load an
        ' existing one.
        frmNewPortfolio.InitForm(mbIntraday, "")
        If frmNewPortfolio.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Only a confirmed dialog triggers a full reload, so a new portfolio appears in the
            ' combo and the list.
            Initialise(mbIntraday)
        End If
        frmNewPortfolio.Dispose()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim lRes As Long
        Dim sSQL As String

        ' SelectedIndex -1 means no portfolio is chosen, and in that case SelectedValue must not
        ' be read further down.
        If cboPortfolio.SelectedIndex = -1 Then
            MsgBox("Please select a portfolio to delete.", MsgBoxStyle.OkOnly, LicensedTo())
        Else
            ' Today's intraday portfolio, matched by name against gsTodaysPortfolioName, is
            ' protected from deletion.
            If mbIntraday And cboPortfolio.Text = gsTodaysPortfolioName Then
                MsgBox("You cannot delete today's intraday portfolio.", MsgBoxStyle.OkOnly, LicensedTo())
            Else
                lRes = MsgBox("Are you sure you wish to delete the portfolio '" & cboPortfolio.Text & "'?", MsgBoxStyle.YesNo, LicensedTo())
                If lRes = MsgBoxResult.Yes Then
                    ' The master row goes first. Detail rows are removed only when FireSQL returns
                    ' 0 for the master delete, and the form reloads only when both deletes return
                    ' 0.
                    sSQL = "DELETE FROM TPMSMaster WHERE PortfolioID = " & cboPortfolio.SelectedValue.ToString
                    If FireSQL(sSQL, Nothing, gsConStr, -1, -1) = 0 Then
                        sSQL = "DELETE FROM TPMSDetail WHERE PortfolioID = " & cboPortfolio.SelectedValue.ToString
                        If FireSQL(sSQL, Nothing, gsConStr, -1, -1) = 0 Then
                            Initialise(mbIntraday)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModify.Click
        If cboPortfolio.SelectedIndex = -1 Then
            MsgBox("Please select a portfolio to edit", MsgBoxStyle.OkOnly, LicensedTo())
        Else
            ' The chosen ID is stored in msSelectedPortfolio before the dialog opens, and
            ' cmdSave_Click sets this same field.
            msSelectedPortfolio = cboPortfolio.SelectedValue
            Dim frmNewPortfolio As New frmPortfolioMasterData
            ' Passing the existing ID makes the data form open in edit mode for that portfolio.
            frmNewPortfolio.InitForm(mbIntraday, cboPortfolio.SelectedValue.ToString)
            If frmNewPortfolio.ShowDialog = Windows.Forms.DialogResult.OK Then
                Initialise(mbIntraday)
            End If
            frmNewPortfolio.Dispose()
        End If
    End Sub

    Private Sub cmdAddPortfolioDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddPortfolioDetail.Click
        If cboPortfolio.SelectedIndex = -1 Then
            MsgBox("Please select a portfolio before you can add transactions.", MsgBoxStyle.OkOnly, LicensedTo())
        Else
            ' Trading rules are checked before a transaction is added to today's intraday
            ' portfolio, and for no other portfolio.
            If mbIntraday And cboPortfolio.Text = gsTodaysPortfolioName Then
                gobjIntradayRiskProfile.CheckRulesBeforeAddTrans(True)
            End If

            Dim frmDetail As New frmPortfolioDetail
            ' The detail form gets the portfolio ID, its name and its combo index, and False as
            ' its first argument.
            frmDetail.InitForm(False, mbIntraday, cboPortfolio.SelectedValue.ToString, cboPortfolio.Text, cboPortfolio.SelectedIndex)

            If frmDetail.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' After a confirmed entry the list is refreshed first, so PMM then works on the
                ' updated rows.
                ShowPortfolioDetails()

                PMM()
            End If
            frmDetail.Dispose()
        End If
    End Sub

    Private Sub cmdDeletePortfolioDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeletePortfolioDetail.Click
        Dim lvItem As ListViewItem
        Dim sSQL As String
        Dim lRes As Long
        Dim vSplitArr() As String

        ' Only the first selected stock is used. An item with empty text is treated as having no
        ' stock and is ignored.
        lvItem = GetListViewSelectedItem(lvPM)
        If Not lvItem Is Nothing Then
            If lvItem.Text <> "" Then
                lRes = MsgBox("Are you sure you wish to delete all transactions for the selected stock '" & lvItem.Text & "'?", MsgBoxStyle.YesNo, LicensedTo())
                If lRes = MsgBoxResult.Yes Then
                    ' The delete covers every transaction of the stock in this portfolio, matched
                    ' on portfolio ID, symbol and file path together.
                    sSQL = "DELETE FROM TPMSDetail WHERE PortfolioID = " & cboPortfolio.SelectedValue.ToString
                    sSQL = sSQL & " And Symbol = " & EncloseStrInQuotes(lvItem.SubItems(colSym.Index).Text)
                    ' The Tag holds caret-separated fields, and field 0 is the security file path
                    ' that becomes part of the delete key.
                    vSplitArr = lvItem.Tag.split("^")
                    sSQL = sSQL & " And FilePath = " & EncloseStrInQuotes(vSplitArr(0))
                    If FireSQL(sSQL, Nothing, gsConStr, -1, -1) = 0 Then
                        ShowPortfolioDetails()
                    End If
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub cmdViewPortfolioDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewPortfolioDetail.Click
        Dim lvItem As ListViewItem
        Dim frmView As New frmViewPortfolio

        ' Reached from the button and from a double click on the list, and it acts on the first
        ' selected item.
        lvItem = GetListViewSelectedItem(lvPM)
        If Not lvItem Is Nothing Then
            If lvItem.Text <> "" Then
                ' The view form receives the symbol, the portfolio ID, name and index, the row
                ' text, the intraday flag and the raw Tag. It then loads the transactions itself.
                frmView.ShowPortfolioDetails(lvItem.SubItems(colSym.Index).Text, cboPortfolio.SelectedValue.ToString, cboPortfolio.Text, cboPortfolio.SelectedIndex, lvItem.Text, mbIntraday, lvItem.Tag)
                frmView.Text = "View portfolio - " & cboPortfolio.Text
                ' The list is refreshed only when the view form closes with OK, meaning its data
                ' may have changed.
                If frmView.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ShowPortfolioDetails()
                End If
                frmView.Dispose()
            End If
        End If
    End Sub

    Private Sub cmdReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        Dim frmRepForm As New frmReport

        frmRepForm.msPortfolioName = cboPortfolio.Text

        ' The report period is the financial year from 1 April to 31 March. In month 2 of year Y
        ' the range is 01.04.(Y-1) to 31.03.Y. In month 4 or later of year Y it is 01.04.Y to
        ' 31.03.(Y+1).
        If Now.Month < 4 Then
            'financial year starts from 1st of apr this year in prvious year
            frmRepForm.Initialise("01.04." & (Now.Year - 1).ToString, "31.03." & (Now.Year).ToString, cboPortfolio.SelectedValue.ToString, Me)
        Else
            'financial year starts from 1st of apr this year in current year
            frmRepForm.Initialise("01.04." & (Now.Year).ToString, "31.03." & (Now.Year + 1).ToString, cboPortfolio.SelectedValue.ToString, Me)
        End If
        frmRepForm.ShowDialog()
        frmRepForm.Dispose()
    End Sub

    Private Sub lvPM_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvPM.ColumnClick
        ' A click on a new column starts an ascending sort, and a click on the current column
        ' flips the direction.
        If e.Column <> sortColumn Then
            sortColumn = e.Column
            lvPM.Sorting = Windows.Forms.SortOrder.Ascending
        Else
            If lvPM.Sorting = Windows.Forms.SortOrder.Ascending Then
                lvPM.Sorting = Windows.Forms.SortOrder.Descending
            Else
                lvPM.Sorting = Windows.Forms.SortOrder.Ascending
            End If
        End If
        lvPM.Sort()
        ' A comparer is built from the clicked column and the direction just chosen, so later
        ' sorts use that column and order.
        lvPM.ListViewItemSorter = New ListViewItemComparer(e.Column, lvPM.Sorting)
    End Sub

    Private Sub lvPM_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPM.DoubleClick
        ' A double click reuses the view handler, so both routes apply the same selection checks.
        cmdViewPortfolioDetail_Click(sender, e)
    End Sub

    Private Sub cboPortfolio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPortfolio.SelectedIndexChanged
        ShowPortfolioDetails()
    End Sub

    Private Sub chkHideClosedPositions_CheckedChanged(sender As Object, e As EventArgs) Handles chkHideClosedPositions.CheckedChanged
        ShowPortfolioDetails()
    End Sub

    ''' <summary>
    ''' Draws the page title, a rule under it and one row of column captions, and returns through
    ''' ByRef Y the position for the first data row. Y is reset to 1 on every call, so the header
    ''' always starts at the top of the page. It then moves by 1 to the caption row and by 0.5 below
    ''' it, ending at 2.5. bDetail chooses between the summary captions and the per-charge
    ''' transaction captions.
    ''' </summary>
    Private Sub PrintHeader(ByRef Preview As Object,
                                   ByRef Y As Single,
                                   ByVal sHeader As String,
                                   ByVal bDetail As Boolean)
        Dim pp As BELRATO.PrintPreviewNET

        ' Preview is passed as Object because the print preview delegate uses that signature, so
        ' it is cast to the concrete preview class before drawing.
        pp = CType(Preview, BELRATO.PrintPreviewNET)

        If Not bDetail Then
            Y = 1
            pp.SetFont("Arial", 12)
            pp.FontBold = True
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
            pp.DrawText(1, Y, sHeader)
            ' The rule runs from x 1 to x 29, half a unit below the title, spanning the full
            ' landscape width that the captions use.
            pp.DrawLine(1, Y + 0.5, 29, Y + 0.5, 0.2)
            Y = Y + 1
            pp.SetFont("Arial", 9)
            pp.DrawText(1, Y, "Stock")
            pp.DrawText(6.5, Y, "Quantity")
            pp.DrawText(9, Y, "Avg. Price")
            pp.DrawText(11.5, Y, "Prev. Close")
            pp.DrawText(14.5, Y, "Change %")
            pp.DrawText(17.5, Y, "Value Cost")
            pp.DrawText(20, Y, "Value Market")
            pp.DrawText(23, Y, "Realised P/L")
            pp.DrawText(26, Y, "Unrealised P/L")
            pp.FontBold = False
            Y = Y + 0.5
        Else
            Y = 1
            pp.SetFont("Arial", 12)
            pp.FontBold = True
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
            pp.DrawText(1, Y, sHeader)
            pp.DrawLine(1, Y + 0.5, 29, Y + 0.5, 0.2)
            Y = Y + 1
            pp.SetFont("Arial", 9)
            pp.DrawText(1, Y, "Stock")
            pp.DrawText(6, Y, "Quantity")
            pp.DrawText(7.5, Y, "Dr./Cr.")
            pp.DrawText(9, Y, "Rate")
            pp.DrawText(11.5, Y, "Brokerage")
            pp.DrawText(14.5, Y, "STT")
            pp.DrawText(17.5, Y, "Service tax")
            pp.DrawText(20, Y, "Stamp charge")
            pp.DrawText(23, Y, "Transaction charge")
            pp.DrawText(26, Y, "Other taxes")
            pp.FontBold = False
            Y = Y + 0.5
        End If
    End Sub

    ''' <summary>
    ''' Draws every lvPM row and then a five-line summary into the preview document. It is called
    ''' through the delegate that cmdPrint_Click passes to frmPrintPreviewNET. Because bDetail is
    ''' never changed, every header it draws uses the summary captions.
    ''' </summary>
    Private Sub PrintReport(ByRef Preview As Object)
        Dim pp As BELRATO.PrintPreviewNET
        Dim Y As Single
        Dim sHeading As String
        Dim lvItem As ListViewItem
        Dim bDetail = False

        sHeading = "Portfolio: " & cboPortfolio.Text & " as of " & Format(Now, "dd.MM.yyyy")

        pp = CType(Preview, BELRATO.PrintPreviewNET)

        ' Landscape is needed because the columns reach x 28.3, past the width of a portrait page.
        pp.Orientation = BELRATO.PrintPreviewNET.enmPageOrientation.Landscape

        pp.SetPageFooterFont()
        pp.SetPageFooterLocation(1, gsngLandscapeFooterY)
        pp.SetPageFooter("Page: /@@CURPAGE@@/ of /@@TOTPAGE@@/ - Created in Fendadex")

        ' Page setup and footer come before StartDoc, so they apply from the first page onward.
        pp.StartDoc()

        PrintHeader(pp, Y, sHeading, bDetail)
        For Each lvItem In lvPM.Items
            ' Before each row, Y is checked against the landscape page height. When it is past
            ' that limit, a new page starts and the header is redrawn, which resets Y to 2.5.
            If Y > gsngLandscapePageHeight Then
                pp.NewPage()
                PrintHeader(pp, Y, sHeading, bDetail)
            End If

            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
            ' The stock name is left aligned and given a width of 5.5, while the numeric columns
            ' that follow are right aligned at their right-hand x positions.
            pp.DrawText(1, Y, lvItem.Text, 5.5)
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
            ' SubItems 1 to 8 are read by position, not through the column objects, so changing
            ' the list's column order would shift what is printed under each caption.
            pp.DrawText(7.8, Y, lvItem.SubItems(1).Text)
            pp.DrawText(10.6, Y, lvItem.SubItems(2).Text)
            pp.DrawText(13.3, Y, lvItem.SubItems(3).Text)
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
            pp.DrawText(16.1, Y, lvItem.SubItems(4).Text)
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
            pp.DrawText(19.3, Y, lvItem.SubItems(5).Text)
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
            pp.DrawText(22.1, Y, lvItem.SubItems(6).Text)
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
            pp.DrawText(25, Y, lvItem.SubItems(7).Text)
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
            pp.DrawText(28.3, Y, lvItem.SubItems(8).Text)
            pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
            ' Each row moves Y down by the current font's text height.
            Y = Y + pp.TextHeight(Nothing)
        Next lvItem
        ' Two blank lines separate the stock rows from the summary block.
        Y = Y + pp.TextHeight(Nothing)

        Y = Y + pp.TextHeight(Nothing)

        ' The summary is drawn as five numbered lines so that the page break check runs before
        ' each one, just as it does for stock rows.
        For n = 1 To 5
            If Y > gsngLandscapePageHeight Then
                pp.NewPage()
                PrintHeader(pp, Y, sHeading, bDetail)
            End If

            Select Case n
                Case 1
                    pp.FontBold = True
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
                    pp.DrawText(1, Y, "Summary")
                Case 2
                    pp.FontBold = False
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
                    pp.DrawText(1, Y, lblValueCostTotalLbl.Text)
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
                    ' Each total is right aligned at x 15, next to its left-aligned caption label.
                    pp.DrawText(15, Y, lblValueCostTotal.Text)
                Case 3
                    pp.FontBold = False
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
                    pp.DrawText(1, Y, lblValueMarketTotalLbl.Text)
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
                    pp.DrawText(15, Y, lblValueMarketTotal.Text)
                Case 4
                    pp.FontBold = False
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
                    pp.DrawText(1, Y, lblRealisedPLTotalLbl.Text)
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
                    pp.DrawText(15, Y, lblRealisedPLTotal.Text)
                Case 5
                    pp.FontBold = False
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
                    pp.DrawText(1, Y, lblUnrealisedPLTotalLbl.Text)
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.RightText
                    pp.DrawText(15, Y, lblUnrealisedPLTotal.Text)
                    pp.ObjectAlign = BELRATO.PageItem.enmTextAlignment.LeftText
                    ' The unrealised percentage is drawn left aligned just to the right of the
                    ' unrealised total, at x 15.5.
                    pp.DrawText(15.5, Y, lblUnrealisedPLPercent.Text)
            End Select

            Y = Y + pp.TextHeight(Nothing)
        Next n

        ' EndDoc closes the document before any page can be previewed.
        pp.EndDoc()

        pp.PreviewPage(1)

        pp.PreviewPage(1)
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim frmPrintPreview As New frmPrintPreviewNET

        ' The preview form is given PrintReport as its drawing routine and calls it with its own
        ' preview object.
        frmPrintPreview.InitialiseForm(New myMethodDelegate(AddressOf PrintReport))
        Cursor.Current = Cursors.Default
        frmPrintPreview.ShowDialog()
        frmPrintPreview = Nothing
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim lvItem As ListViewItem
        Dim vSplitArr() As Object

        ' Every selected stock opens its own chart, and a stock whose Tag is empty is skipped.
        For Each lvItem In lvPM.SelectedItems
            If lvItem.Tag <> "" Then
                vSplitArr = Split(lvItem.Tag, "^")
                If mbIntraday Then
                    ' Intraday charts take only Tag field 0 as the second argument, and they use
                    ' the one-day timeframe with the final flag set to True.
                    OpenChart("", CStr(vSplitArr(0)), True, True, "", False, MetaStockTimeFrame.Day1, True)
                Else
                    ' Daily charts take Tag fields 0 and 1 as the first two arguments, with the
                    ' Day timeframe and the final flag set to False.
                    OpenChart(CStr(vSplitArr(0)), CStr(vSplitArr(1)), True, True, "", False, MetaStockTimeFrame.Day, False)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the selected portfolio to a tab-separated text file. The file holds a data directory
    ''' line, a MasterData block with a header row and the master row, then a DetailData block with
    ''' a header row and one row per transaction. Each row has the same fields in the same order as
    ''' its header.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim sSQL As String
        Dim sSQL1 As String
        Dim sMaster As String
        Dim sDetails As String
        Dim dr As OleDbDataReader
        Dim nFileNum As IO.StreamWriter
        Dim lRes As Long
        Dim sActionDate As String
        Dim sActionDateSQL As String
        Dim drChild As OleDbDataReader

        If cboPortfolio.SelectedIndex = -1 Then
            MsgBox("Please select a portfolio to save to file", MsgBoxStyle.OkOnly, LicensedTo())
            Exit Sub
        End If
        msSelectedPortfolio = cboPortfolio.SelectedValue
        ' If the dialog is cancelled the method exits before the file is created, and nothing is
        ' written.
        lRes = SaveFileDialog1.ShowDialog()
        If lRes <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        nFileNum = New IO.StreamWriter(SaveFileDialog1.FileName)
        ' The first line of the file is the customer data directory, which comes before any
        ' section marker.
        nFileNum.WriteLine(CustomerSpecificDataDir)
        nFileNum.WriteLine("MasterData")
        sMaster = "PortfolioName"
        sMaster = sMaster & vbTab & "BrokeragePercent"
        sMaster = sMaster & vbTab & "STTPercent"
        sMaster = sMaster & vbTab & "FuturesPortfolio"
        sMaster = sMaster & vbTab & "ServiceTax"
        sMaster = sMaster & vbTab & "StampCharges"
        sMaster = sMaster & vbTab & "TransCharges"
        sMaster = sMaster & vbTab & "PortfolioID"
        sMaster = sMaster & vbTab & "Intraday"
        sMaster = sMaster & vbTab & "TotalInvestment"
        ' Some headers differ from the table columns they label. TimeFrame holds ProfileTimeFrame,
        ' and L1 and L2 hold ProfitBooking1 and ProfitBooking2.
        sMaster = sMaster & vbTab & "TimeFrame"
        sMaster = sMaster & vbTab & "TotalStocks"
        sMaster = sMaster & vbTab & "L1"
        sMaster = sMaster & vbTab & "L2"
        nFileNum.WriteLine(sMaster)
        ' The query filters on PortfolioID alone, so the MasterData block holds the row for this
        ' portfolio.
        sSQL = "SELECT * FROM TPMSMaster Where PortfolioID = " & msSelectedPortfolio
        dr = GetDataReader(sSQL, gsConStr)
        Do While dr.Read
            sMaster = GetColumnValue(dr, "PortfolioName")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "BrokeragePercent")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "STTPercent")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "FuturesPortfolio")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "ServiceTax")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "StampCharges")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "TransCharges")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "PortfolioID")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "Intraday")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "TotalInvestment")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "ProfileTimeFrame")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "TotalStocks")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "ProfitBooking1")
            sMaster = sMaster & vbTab & GetColumnValue(dr, "ProfitBooking2")
            nFileNum.WriteLine(sMaster)
        Loop
        nFileNum.WriteLine("DetailData")
        sDetails = "SerID"
        sDetails = sDetails & vbTab & "Symbol"
        sDetails = sDetails & vbTab & "FilePath"
        sDetails = sDetails & vbTab & "Quantity"
        sDetails = sDetails & vbTab & "Rate"
        sDetails = sDetails & vbTab & "Brokerage"
        sDetails = sDetails & vbTab & "STT"
        sDetails = sDetails & vbTab & "OtherTaxes"
        sDetails = sDetails & vbTab & "ActionType"
        sDetails = sDetails & vbTab & "ActionDate"
        sDetails = sDetails & vbTab & "ServiceTax"
        sDetails = sDetails & vbTab & "StampCharges"
        sDetails = sDetails & vbTab & "TransCharges"
        sDetails = sDetails & vbTab & "PortfolioID"
        sDetails = sDetails & vbTab & "StopLoss"
        sDetails = sDetails & vbTab & "Target"
        sDetails = sDetails & vbTab & "StockRemarks"
        sDetails = sDetails & vbTab & "Periodicity"
        sDetails = sDetails & vbTab & "TimeTargetDays"
        nFileNum.WriteLine(sDetails)
        ' Rows are ordered by Symbol, then ActionDate, then SerID, so each stock's transactions
        ' are grouped in time order in the file.
        sSQL = "SELECT * FROM TPMSDetail Where PortfolioID = " & msSelectedPortfolio & " ORDER BY Symbol, ActionDate, SerID"
        dr = GetDataReader(sSQL, gsConStr)
        Do While dr.Read
            sDetails = GetColumnValue(dr, "SerID")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "Symbol")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "FilePath")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "Quantity")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "Rate")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "Brokerage")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "STT")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "OtherTaxes")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "ActionType")

            sActionDate = GetColumnValue(dr, "ActionDate")
            ' The stored date is converted by ConvDateTimeSQLToInternal, and the value that call
            ' writes back into sActionDateSQL is what goes into the file.
            Call ConvDateTimeSQLToInternal(sActionDate, sActionDateSQL)
            sDetails = sDetails & vbTab & sActionDateSQL

            sDetails = sDetails & vbTab & GetColumnValue(dr, "ServiceTax")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "StampCharges")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "TransCharges")
            sDetails = sDetails & vbTab & GetColumnValue(dr, "PortfolioID")

            ' For each transaction the matching stop loss and target record is looked up by
            ' symbol, file path and portfolio. Only the first matching row is used.
            sSQL1 = "SELECT * FROM StopLossTarget WHERE StockCode = " & EncloseStrInQuotes(GetColumnValue(dr, "Symbol"))
            sSQL1 = sSQL1 & " AND SecurityFilename = " & EncloseStrInQuotes(GetColumnValue(dr, "FilePath"))
            sSQL1 = sSQL1 & " AND PortfolioID = " & msSelectedPortfolio
            drChild = GetDataReader(sSQL1, gsConStr)
            If drChild.Read Then
                sDetails = sDetails & vbTab & GetColumnValue(drChild, "StopLoss")
                sDetails = sDetails & vbTab & GetColumnValue(drChild, "Target")
                sDetails = sDetails & vbTab & GetColumnValue(drChild, "StockRemarks")
                sDetails = sDetails & vbTab & GetColumnValue(drChild, "Periodicity")
                sDetails = sDetails & vbTab & GetColumnValue(drChild, "TimeTargetDays")
            Else
                ' With no stop loss record, five empty fields are appended instead, so every
                ' detail row still has 19 fields to match its header.
                sDetails = sDetails & vbTab
                sDetails = sDetails & vbTab
                sDetails = sDetails & vbTab
                sDetails = sDetails & vbTab
                sDetails = sDetails & vbTab
            End If
            ' The child reader is closed on every pass, so a new reader is opened for each
            ' transaction row.
            drChild.Close()

            nFileNum.WriteLine(sDetails)
        Loop
        dr.Close()
        ' Closing the writer flushes the lines to disk before the confirmation message shows the
        ' file name.
        nFileNum.Close()
        MsgBox("Portfolio data saved to file: " & SaveFileDialog1.FileName, MsgBoxStyle.OkOnly, LicensedTo())
    End Sub
End Class
