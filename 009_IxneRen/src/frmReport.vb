' Builds and previews a landscape portfolio report for one portfolio. ReportDetail reads every
' TPMSDetail row of the portfolio in symbol order and matches opposite-side rows lot by lot,
' earliest first. It leaves two collections behind: mcollDisplay holds every row, and
' mcollSelPeriod holds the rows dated inside the form's date range, each carrying copies of the
' lots it closed. GenerateReport runs that pass and gives PrintReport to the preview form as a
' delegate; PrintReport draws one block per symbol and then the open positions listed on the
' calling form. Initialise has to run before a report is requested, because the read uses the
' portfolio ID and the print uses the calling form it stores. ReportSummary is a separate pass
' that totals each symbol into a single entry in mcollDisplay.
Imports BELRATO.CurrencyDateUnit
Imports BELRATO.DateLibrary
Imports General
Imports BELRATO
Imports System.Data.OleDb

Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dates as passed to Initialise. The period test reads the date text boxes instead, so a date
    ''' the user edits on the form after Initialise is the one that takes effect.
    ''' </summary>
    Private msFirstDate As String
    Private msLastDate As String
    ''' <summary>
    ''' Portfolio key for the query. It goes through Val when the SQL text is built, so only its
    ''' numeric value reaches the WHERE clause.
    ''' </summary>
    Private msPortfolioID As String
    ''' <summary>
    ''' Every row read for the portfolio, in query order. ReportDetail appends each row here, and
    ''' ReportSummary appends one totalled entry per symbol. GenerateReport tests its count before
    ''' opening the preview.
    ''' </summary>
    Private mcollDisplay As New Collection
    ''' <summary>
    ''' Rows whose own action date lies inside the form's range, in query order. Each carries the
    ''' lots it closed in collSell or collBuy. PrintReport walks this collection and not
    ''' mcollDisplay.
    ''' </summary>
    Private mcollSelPeriod As New Collection
    Public mbHideClosedPositions As Boolean

    ''' <summary>
    ''' Source of the Open Positions table. PrintReport reads the lvPM list view of this form, so it
    ''' has to be set through Initialise before a report is previewed.
    ''' </summary>
    Public mCallingForm As frmPortfolioMaster
    ''' <summary>
    ''' Text placed after "Portfolio Report: " in the page title that PrintHeader draws on every
    ''' page.
    ''' </summary>
    Public msPortfolioName As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the form when it was shown modally, and the caller receives
    ''' Cancel.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Runs the detail pass, optionally the summary step, and opens the print preview only when
    ''' bView is True. Both buttons on this form pass bSummary as False. The caller has to supply
    ''' empty collections first, because ReportDetail only ever appends.
    ''' </summary>
    Private Sub GenerateReport(ByVal bView As Boolean, ByVal bSummary As Boolean)

        ' Fills mcollDisplay with every row of the portfolio and mcollSelPeriod with the in-period
        ' rows. The matching inside depends on the rows arriving in the query's sort order.
        ReportDetail()

        If bSummary Then
            SummariseDetailData()
        End If

        ' The count tested is mcollDisplay, which holds every row of the portfolio whatever its
        ' date. A portfolio with no rows at all stops here, while a date range that holds no rows
        ' still goes on to the preview.
        If mcollDisplay.Count = 0 Then
            MsgBox("No data found for selected period!")
            Exit Sub
        End If

        If bView Then
            Dim objPrintPreview As New frmPrintPreviewNET
            ' The preview form calls PrintReport back through this delegate, passing itself as the
            ' Preview argument. All page drawing happens inside that callback and not here.
            objPrintPreview.InitialiseForm(New myMethodDelegate(AddressOf PrintReport))
            ' Restores the normal cursor before the modal dialog takes over the message loop.
            Windows.Forms.Cursor.Current = Cursors.Default
            objPrintPreview.ShowDialog()
            ' Released once the dialog closes. Each button assigns a new collection before its
            ' next run.
            mcollDisplay = Nothing
            objPrintPreview = Nothing
        End If
    End Sub

    Private Sub SummariseDetailData()
        Dim objCPMSDetail As New CPMSDetail
        Dim objNewCPMSDetail As New CPMSDetail

        ' Starts mcollDisplay as a new collection, so the entries ReportDetail placed there are no
        ' longer reachable through it after this call.
        mcollDisplay = New Collection()

        Dim sSymbol As String

        For Each objCPMSDetail In mcollSelPeriod
            If Trim(sSymbol) = "" Then
                sSymbol = objCPMSDetail.sSymbol
            End If
            If UCase(Trim(sSymbol)) <> UCase(Trim(objCPMSDetail.sSymbol)) Then
            Else
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws the detail report onto the preview: one block per symbol from mcollSelPeriod, then an
    ''' Open Positions table from the calling form's list view. Preview must be a
    ''' BELRATO.PrintPreviewNET.
    ''' </summary>
    Private Sub PrintReport(ByRef Preview As Object)
        ' Vertical position of the next line on the current page, in the preview's units.
        ' PrintHeader resets it to the top of the page, and each printed line adds TextHeight to
        ' it.
        Dim sngHeight As Single
        Dim sHeader As String
        ' Chooses the layout: True draws the detail blocks under the detail headings, and False
        ' draws one line per row under the summary headings. PrintHeader receives the same flag,
        ' so the headings always match the rows.
        Dim bDetail As Boolean
        ' Last symbol whose heading was drawn. A new heading is drawn only when a row's trimmed
        ' symbol differs from it, so rows of one symbol share a single heading.
        Dim sCurSymbol As String
        Dim CurItem As CPMSDetail
        Dim CurSub As CPMSDetail
        ' Symbol for which sSymFullName was last looked up. It lets GetPrevClose run once per run
        ' of equal symbols instead of once per row.
        Dim sCurSymFullName As String
        Dim collCurrentTrans As New Collection

        bDetail = True

        sHeader = "Portfolio Report: " & msPortfolioName
        Dim objPreview As BELRATO.PrintPreviewNET
        ' Narrows the late-bound argument to the concrete preview type so its drawing members can
        ' be called directly.
        objPreview = Preview

        Dim nRow As Integer
        Dim sSymFullName As String

        sSymFullName = ""
        sCurSymFullName = ""

        ' Orientation and footer are configured before StartDoc opens the document, and every page
        ' drawn after that shares these settings.
        objPreview.Orientation = PrintPreviewNET.enmPageOrientation.Landscape
        objPreview.SetPageFooterFont()
        objPreview.SetPageFooterLocation(1, gsngLandscapeFooterY)
        objPreview.SetPageFooter("Page: /@@CURPAGE@@/ of /@@TOTPAGE@@/")
        objPreview.StartDoc()

        ' Prints the period rows only. Rows dated outside the range appear only as the lots that
        ' an in-period row closed.
        collCurrentTrans = mcollSelPeriod

        ' No title or column headings are drawn when the period holds no rows. In that case the
        ' Open Positions table begins on the first page.
        If collCurrentTrans.Count > 0 Then
            PrintHeader(objPreview, sngHeight, sHeader, bDetail)
        End If

        For Each CurItem In collCurrentTrans
            ' A row that would start below the usable page height first moves to a new page with a
            ' fresh header, because PrintHeader also resets sngHeight to the top.
            If sngHeight > gsngLandscapePageHeight Then
                objPreview.NewPage()
                PrintHeader(objPreview, sngHeight, sHeader, bDetail)
            End If
            ' The display name is looked up only when the symbol changes. It then stays in
            ' sSymFullName for the following rows, including rows that are skipped further down.
            If sCurSymFullName = CurItem.sSymbol Then
            Else
                ' sSymFullName is checked right after this call, so an empty result falls back to
                ' the bare symbol. The headings use that fallback to decide whether the file path
                ' is shown.
                GetPrevClose(CurItem.sFilePath, CurItem.sSymbol, sSymFullName)
                If sSymFullName = "" Then
                    sSymFullName = CurItem.sSymbol
                End If
                sCurSymFullName = CurItem.sSymbol

            End If
            ' Summary layout. Each row prints on one line, and the symbol appears only on the
            ' first row of its run.
            If Not bDetail Then
                objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                If Trim(sCurSymbol) = Trim(CurItem.sSymbol) Then
                Else
                    ' When the name lookup fell back to the symbol itself, the path is left out.
                    ' Otherwise the row's file path follows, with gsMainPath removed from it.
                    objPreview.DrawText(1, sngHeight, CurItem.sSymbol & IIf(sSymFullName = CurItem.sSymbol, "", " - " & Replace(CurItem.sFilePath, gsMainPath, "")))
                    sCurSymbol = CurItem.sSymbol
                End If
                ''Number formatting at print statements.
                objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                ' Numeric columns are right-aligned at fixed x positions, so values end flush
                ' against the same edge on every line.
                objPreview.DrawText(7.8, sngHeight, CurItem.sOrgQuantity)
                objPreview.DrawText(10.6, sngHeight, CurItem.sRate)
                objPreview.DrawText(13.3, sngHeight, CurItem.sBrokerage)
                objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                objPreview.DrawText(16.1, sngHeight, CurItem.sSTT)
                objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                ' Row value is quantity times rate. Example: 10 shares at 105 prints 1050.00.
                objPreview.DrawText(19.3, sngHeight, Format(Val(CurItem.sQuantity) * Val(CurItem.sRate), "0.00"))
                objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                ' Quantity times the value held in sBrokerage, which ReportSummary fills with the
                ' previous close for its entries.
                objPreview.DrawText(22.1, sngHeight, Format(Val(CurItem.sQuantity) * Val(CurItem.sBrokerage), "0.00"))
                objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                objPreview.DrawText(25, sngHeight, Format(Val(CurItem.sOtherTaxes), "0.00"))
                objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                'PRINT PROFIT_LOSS HERE.
                objPreview.DrawText(28.3, sngHeight, Format(Val(CurItem.sQuantity) * (Val(CurItem.sBrokerage) - Val(CurItem.sRate)), "0.00"))
                objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                sngHeight = sngHeight + objPreview.TextHeight()

            Else
                ' The detail layout has two cases. A row that closed lots while inside the period
                ' has collSell or collBuy filled and prints as a block with those lots. Any other
                ' row is treated as an open remainder in the Else branch further down.
                If CurItem.collSell.Count > 0 Or CurItem.collBuy.Count > 0 Then
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                    If Trim(sCurSymbol) = Trim(CurItem.sSymbol) Then
                    Else
                        ' Keeps a symbol heading from being left alone at the foot of a page. If
                        ' fewer than four text lines remain, the block starts on a new page under
                        ' a fresh header.
                        If sngHeight + (4 * objPreview.TextHeight()) > gsngLandscapePageHeight Then
                            objPreview.NewPage()
                            PrintHeader(objPreview, sngHeight, sHeader, bDetail)
                        End If
                        objPreview.FontBold = True
                        ' One line advance above the heading and two below it leave a blank line
                        ' on each side of the bold symbol name.
                        sngHeight += objPreview.TextHeight()
                        objPreview.DrawText(1, sngHeight, sSymFullName & IIf(sSymFullName = CurItem.sSymbol, "", " - " & Replace(CurItem.sFilePath, gsMainPath, "")))
                        sCurSymbol = CurItem.sSymbol
                        sngHeight += objPreview.TextHeight()
                        sngHeight += objPreview.TextHeight()
                        objPreview.FontBold = False
                    End If
                    ' A row whose collSell is filled prints first and is followed by the lots it
                    ' closed. A row whose collBuy is filled is printed after its lots, in the Else
                    ' branch.
                    If CurItem.collSell.Count > 0 Then
                        ' Row line: date, quantity and side marker, then rate and charges in the
                        ' same columns that its sub-entries use.
                        objPreview.DrawText(1, sngHeight, CurItem.sActionDate)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(5.8, sngHeight, CurItem.sQuantity)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                        ' sActionType "1" prints Cr, and any other value prints Dr.
                        If CurItem.sActionType = "1" Then
                            objPreview.DrawText(6.5, sngHeight, "Cr")
                        Else
                            objPreview.DrawText(6.5, sngHeight, "Dr")
                        End If

                        ''Number formatting at print statements.
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(9.2, sngHeight, Format(Val(CurItem.sRate), "0.00"))
                        ' The charge columns print the stored strings as they are. Rate, other
                        ' taxes and P/L go through Format with two decimals.
                        objPreview.DrawText(11.3, sngHeight, CurItem.sBrokerage)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(14.1, sngHeight, CurItem.sSTT)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(16.3, sngHeight, CurItem.sServiceTax)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(18.1, sngHeight, CurItem.sStampCharges)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(21.1, sngHeight, CurItem.sTransCharges)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(24, sngHeight, Format(Val(CurItem.sOtherTaxes), "0.00"))
                        ' The P/L column shows the row's stored sPLForPeriod, formatted to two
                        ' decimals.
                        objPreview.DrawText(26.3, sngHeight, Format(Val(CurItem.sPLForPeriod), "0.00"))
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                        sngHeight += objPreview.TextHeight()
                        'Print if any sub-transactions are there.
                        For Each CurSub In CurItem.collSell
                            objPreview.DrawText(1, sngHeight, CurSub.sActionDate)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(5.8, sngHeight, CurSub.sQuantity)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                            If CurSub.sActionType = "1" Then
                                objPreview.DrawText(6.5, sngHeight, "Cr")
                            Else
                                objPreview.DrawText(6.5, sngHeight, "Dr")
                            End If

                            ''Number formatting at print statements.
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(9.2, sngHeight, Format(Val(CurSub.sRate), "0.00"))
                            objPreview.DrawText(11.3, sngHeight, CurSub.sBrokerage)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(14.1, sngHeight, CurSub.sSTT)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(16.3, sngHeight, CurSub.sServiceTax)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(18.1, sngHeight, CurSub.sStampCharges)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(21.1, sngHeight, CurSub.sTransCharges)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(24, sngHeight, Format(Val(CurSub.sOtherTaxes), "0.00"))
                            ' A copy's sPLForPeriod is the lot's running total at the moment of
                            ' the copy, so it includes any earlier closes of the same lot.
                            objPreview.DrawText(26.3, sngHeight, Format(Val(CurSub.sPLForPeriod), "0.00"))
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                            sngHeight += objPreview.TextHeight()
                        Next
                    Else
                        ' Sub-entries of a row whose collBuy is filled: the lots of the other side
                        ' that this row closed while inside the period.
                        For Each CurSub In CurItem.collBuy
                            objPreview.DrawText(1, sngHeight, CurSub.sActionDate)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(5.8, sngHeight, CurSub.sQuantity)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                            If CurSub.sActionType = "1" Then
                                objPreview.DrawText(6.5, sngHeight, "Cr")
                            Else
                                objPreview.DrawText(6.5, sngHeight, "Dr")
                            End If

                            ''Number formatting at print statements.
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(9.2, sngHeight, Format(Val(CurSub.sRate), "0.00"))
                            objPreview.DrawText(11.3, sngHeight, CurSub.sBrokerage)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(14.1, sngHeight, CurSub.sSTT)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(16.3, sngHeight, CurSub.sServiceTax)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(18.1, sngHeight, CurSub.sStampCharges)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(21.1, sngHeight, CurSub.sTransCharges)
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                            objPreview.DrawText(24, sngHeight, Format(Val(CurSub.sOtherTaxes), "0.00"))
                            ' Here the P/L is derived from the copy instead of read from it:
                            ' matched quantity times (net sell price minus net buy price).
                            ' Example: 20 matched at 117 and 105 prints 240.00.
                            objPreview.DrawText(26.3, sngHeight, Format(Val(CurSub.sQuantity) * (Val(CurSub.sSellPrice) - Val(CurSub.sBuyPrice)), "0.00"))
                            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                            sngHeight += objPreview.TextHeight()
                        Next
                        ' The closing row itself is printed after the lots it closed.
                        objPreview.DrawText(1, sngHeight, CurItem.sActionDate)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(5.8, sngHeight, CurItem.sQuantity)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                        If CurItem.sActionType = "1" Then
                            objPreview.DrawText(6.5, sngHeight, "Cr")
                        Else
                            objPreview.DrawText(6.5, sngHeight, "Dr")
                        End If

                        ''Number formatting at print statements.
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(9.2, sngHeight, Format(Val(CurItem.sRate), "0.00"))
                        objPreview.DrawText(11.3, sngHeight, CurItem.sBrokerage)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(14.1, sngHeight, CurItem.sSTT)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(16.3, sngHeight, CurItem.sServiceTax)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(18.1, sngHeight, CurItem.sStampCharges)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(21.1, sngHeight, CurItem.sTransCharges)
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                        objPreview.DrawText(24, sngHeight, Format(Val(CurItem.sOtherTaxes), "0.00"))
                        objPreview.DrawText(26.3, sngHeight, Format(Val(CurItem.sPLForPeriod), "0.00"))
                        objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                        sngHeight += objPreview.TextHeight()
                    End If
                Else
                    ' Open remainder. sBuyQty and sSellQty were written back from the matching lot
                    ' when ReportDetail finished the row's group. A row that ends fully closed
                    ' therefore gives a difference of zero or less and is skipped.
                    If (CurItem.sActionType = "1") Then
                        If Val(CurItem.sBuyQty) - Val(CurItem.sSellQty) <= 0 Then
                            ' Continue For skips the row before sCurSymbol is updated. The next
                            ' printed row of the same symbol therefore still draws the heading.
                            Continue For
                        End If
                    Else
                        If Val(CurItem.sSellQty) - Val(CurItem.sBuyQty) <= 0 Then
                            Continue For
                        End If
                    End If
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                    If Trim(sCurSymbol) = Trim(CurItem.sSymbol) Then
                    Else
                        ' The same four-line rule applies before this heading as in the block
                        ' above.
                        If sngHeight + (4 * objPreview.TextHeight()) > gsngLandscapePageHeight Then
                            objPreview.NewPage()
                            PrintHeader(objPreview, sngHeight, sHeader, bDetail)
                        End If
                        objPreview.FontBold = True
                        sngHeight += objPreview.TextHeight()
                        ' Unlike the heading for matched rows, this heading always appends the
                        ' file path, even when the name lookup fell back to the symbol.
                        objPreview.DrawText(1, sngHeight, sSymFullName & " - " & Replace(CurItem.sFilePath, gsMainPath, ""))
                        sCurSymbol = CurItem.sSymbol
                        sngHeight += objPreview.TextHeight()
                        sngHeight += objPreview.TextHeight()
                        objPreview.FontBold = False
                    End If

                    objPreview.DrawText(1, sngHeight, CurItem.sActionDate)
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                    If CurItem.sActionType = "1" Then
                        ' Either side shows only the quantity still open. Example: sBuyQty 100
                        ' and sSellQty 60 prints 40.
                        objPreview.DrawText(5.8, sngHeight, Val(CurItem.sBuyQty) - Val(CurItem.sSellQty))
                    Else
                        objPreview.DrawText(5.8, sngHeight, Val(CurItem.sSellQty) - Val(CurItem.sBuyQty))
                    End If
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                    If CurItem.sActionType = "1" Then
                        objPreview.DrawText(6.5, sngHeight, "Cr")
                    Else
                        objPreview.DrawText(6.5, sngHeight, "Dr")
                    End If

                    ''Number formatting at print statements.
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                    ' Both branches print the same rate.
                    If CurItem.sActionType = "1" Then
                        objPreview.DrawText(9.2, sngHeight, Format(Val(CurItem.sRate), "0.00"))
                    Else
                        objPreview.DrawText(9.2, sngHeight, Format(Val(CurItem.sRate), "0.00"))
                    End If
                    objPreview.DrawText(11.3, sngHeight, CurItem.sBrokerage)
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                    objPreview.DrawText(14.1, sngHeight, CurItem.sSTT)
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                    objPreview.DrawText(16.3, sngHeight, CurItem.sServiceTax)
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                    objPreview.DrawText(18.1, sngHeight, CurItem.sStampCharges)
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                    objPreview.DrawText(21.1, sngHeight, CurItem.sTransCharges)
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
                    objPreview.DrawText(24, sngHeight, Format(Val(CurItem.sOtherTaxes), "0.00"))
                    ' The column shows 0.00 for an open remainder, because no closing row matched
                    ' it inside the period.
                    objPreview.DrawText(26.3, sngHeight, Format(Val("0"), "0.00"))
                    objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                    sngHeight += objPreview.TextHeight()

                End If
            End If
        Next CurItem

        ' The Open Positions table copies whatever the calling form's list view currently shows:
        ' the first column, then sub-items 1 and 2. It is drawn only when that list has rows.
        If mCallingForm.lvPM.Items.Count > 0 Then
            ' Restarts at the top of the page. A new page is started only when detail rows were
            ' printed above it, so an empty period puts this table on the first page.
            sngHeight = 1

            If collCurrentTrans.Count > 0 Then
                objPreview.NewPage()
            End If

            objPreview.SetFont("Arial", 12)
            objPreview.FontBold = True
            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
            objPreview.DrawText(1, sngHeight, "Open Positions")
            objPreview.DrawLine(1, sngHeight + 0.5, 29, sngHeight + 0.5, 0.2)
            sngHeight = sngHeight + 1
            objPreview.SetFont("Arial", 9)
            objPreview.DrawText(1, sngHeight, "Stock")
            objPreview.DrawText(10.6, sngHeight, "Quantity")
            objPreview.DrawText(14.3, sngHeight, "Avg. Price")
        End If


        For nRow = 0 To mCallingForm.lvPM.Items.Count - 1
            ' A page break repeats the table title, the rule and the column headings. sngHeight
            ' restarts at 1, the same top position that PrintHeader uses.
            If sngHeight > gsngLandscapePageHeight Then
                sngHeight = 1
                objPreview.NewPage()
                objPreview.SetFont("Arial", 12)
                objPreview.FontBold = True
                objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
                objPreview.DrawText(1, sngHeight, "Open Positions")
                objPreview.DrawLine(1, sngHeight + 0.5, 29, sngHeight + 0.5, 0.2)
                sngHeight = sngHeight + 1
                objPreview.SetFont("Arial", 9)
                objPreview.DrawText(1, sngHeight, "Stock")
                objPreview.DrawText(10.6, sngHeight, "Quantity")
                objPreview.DrawText(14.3, sngHeight, "Avg. Price")
            End If

            objPreview.FontBold = False
            ' The line advance comes before the text is drawn, so the first row sits one text line
            ' below the headings.
            sngHeight += objPreview.TextHeight
            objPreview.DrawText(1, sngHeight, mCallingForm.lvPM.Items.Item(nRow).Text)

            objPreview.ObjectAlign = PageItem.enmTextAlignment.RightPos
            ' Right-aligned so the values end at 12 and 16, just past the left-aligned headings
            ' that start at 10.6 and 14.3.
            objPreview.DrawText(12, sngHeight, mCallingForm.lvPM.Items.Item(nRow).SubItems(1).Text)
            objPreview.DrawText(16, sngHeight, mCallingForm.lvPM.Items.Item(nRow).SubItems(2).Text)
            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
        Next

        sngHeight += 1

        ' EndDoc closes the document before PreviewPage shows its first page.
        objPreview.EndDoc()
        objPreview.PreviewPage(1)

    End Sub

    ''' <summary>
    ''' Draws the title, a rule and the column headings at the top of the current page, and sets the
    ''' caller's Y (passed ByRef) to just below them. Both layouts start Y at 1 and leave it at 2.5:
    ''' 1 for the title, plus 1 after it, plus 0.5 after the headings.
    ''' </summary>
    Private Sub PrintHeader(ByRef Preview As Object, ByRef Y As Single, sHeader As String, bDetail As Boolean)
        Dim objPreview As BELRATO.PrintPreviewNET
        objPreview = Preview

        ' bDetail picks the set of headings. The detail headings are placed near the x positions
        ' that PrintReport uses for the matching detail columns.
        If Not bDetail Then
            ''Header for summary report.
            Y = 1

            objPreview.SetFont("Arial", 12)
            objPreview.FontBold = True
            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
            objPreview.DrawText(1, Y, sHeader)
            ' The rule is drawn half a unit below the title line and spans x 1 to 29 across the
            ' landscape page.
            objPreview.DrawLine(1, Y + 0.5, 29, Y + 0.5, 0.2)
            Y = Y + 1
            objPreview.SetFont("Arial", 9)
            objPreview.DrawText(1, Y, "Stock")
            objPreview.DrawText(6.5, Y, "Quantity")
            objPreview.DrawText(9, Y, "Avg. Price")
            objPreview.DrawText(11.5, Y, "Prev. Close")
            objPreview.DrawText(14.5, Y, "Change %")
            objPreview.DrawText(17.5, Y, "Value Cost")
            objPreview.DrawText(20, Y, "Value Market")
            objPreview.DrawText(23, Y, "Realised P/L")
            objPreview.DrawText(26, Y, "Unrealised P/L")
            objPreview.FontBold = False
            Y = Y + 0.5
        Else
            ''Header for detail report.
            Y = 1
            objPreview.SetFont("Arial", 12)
            objPreview.FontBold = True
            objPreview.ObjectAlign = PageItem.enmTextAlignment.LeftPos
            objPreview.DrawText(1, Y, sHeader)
            objPreview.DrawLine(1, Y + 0.5, 29, Y + 0.5, 0.2)
            Y = Y + 1
            objPreview.SetFont("Arial", 9)
            objPreview.DrawText(1, Y, "Stock")
            objPreview.DrawText(5, Y, "Quantity")
            objPreview.DrawText(6.5, Y, "Dr./Cr.")
            objPreview.DrawText(8, Y, "Rate")
            objPreview.DrawText(9.5, Y, "Brokerage")
            objPreview.DrawText(12.5, Y, "STT")
            objPreview.DrawText(14.5, Y, "Service tax")
            objPreview.DrawText(17, Y, "Stamp charge")
            objPreview.DrawText(20, Y, "Transaction charge")
            objPreview.DrawText(23, Y, "Other taxes")
            objPreview.DrawText(25, Y, "Profit/Loss")
            objPreview.FontBold = False
            Y = Y + 0.5
        End If
    End Sub


    ''' <summary>
    ''' Has to be called before a report is requested. ReportDetail reads msPortfolioID and
    ''' PrintReport reads mCallingForm. The dates are also copied into the text boxes, and
    ''' IsTransInSelPeriod reads them from there.
    ''' </summary>
    Public Sub Initialise(ByVal sFirstDate As String, ByVal sLastDate As String, ByVal sPortfolioID As String, ByRef sForm As Form)
        msFirstDate = sFirstDate
        txtFirstDate.Text = msFirstDate
        msLastDate = sLastDate
        txtLastDate.Text = msLastDate
        msPortfolioID = sPortfolioID
        ' sForm is declared as Form but is stored in a frmPortfolioMaster field, so the assignment
        ' converts it at run time. Passing any other form type raises an InvalidCastException at
        ' this point.
        mCallingForm = sForm
    End Sub

    ''' <summary>
    ''' Starts both collections empty so that a repeated click does not add the same rows twice,
    ''' then builds and previews the detail report.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        mcollDisplay = New Collection
        mcollSelPeriod = New Collection
        Dim bSummary As Boolean = False
        GenerateReport(True, bSummary)
    End Sub

    ''' <summary>
    ''' Runs the same pass with bView False, so no preview opens.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        mcollDisplay = New Collection
        Dim bSummary As Boolean = False
        GenerateReport(False, bSummary)
    End Sub

    ''' <summary>
    ''' Inclusive range test on the form's text boxes. It returns True when first date &lt;= action
    ''' date &lt;= last date, after each text is converted from the internal date format. A row
    ''' dated exactly on either bound compares as 0 and is included.
    ''' </summary>
    Public Function IsTransInSelPeriod(ByVal objSell As CPMSDetail) As Boolean
        If DateTime.Compare(ConvertDateInternalToVB(txtFirstDate.Text), ConvertDateInternalToVB(objSell.sActionDate)) <= 0 And DateTime.Compare(ConvertDateInternalToVB(txtLastDate.Text), ConvertDateInternalToVB(objSell.sActionDate)) >= 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds one summary entry per symbol into mcollDisplay. Rows are read in symbol order and
    ''' matched earliest first, as in ReportDetail, but they are grouped by symbol alone and not
    ''' filtered by date. When the symbol changes, the open lots of the finished symbol are totalled
    ''' into one entry, and the working state is then reset for the new symbol.
    ''' </summary>
    Private Sub ReportSummary()
        Dim rsMain As OleDbDataReader
        Dim sSQLSelect As String
        Dim sSymbol As String
        Dim objCPMSDetail As CPMSDetail
        Dim bDisplaySymDetail As Boolean
        Dim objNewCPMSDetail As New CPMSDetail
        Dim sNetRate As String
        Dim lNetQuantity As Long
        Dim lBuyNetQty As Long
        Dim lBuyQty As Long
        Dim lSellQty As Long
        Dim sPrevClose As String
        Dim lQty As Long
        Dim sPortfolioID As String
        Dim sFilePath As String
        Dim sSymFullName As String
        Dim collBUYTRANSACTIONS As New Collection
        Dim objCPMSDetailInner As New CPMSDetail
        Dim nIndex As Integer
        Dim lstockdtposquantity As Long
        Dim objCPMSDetailSell As New CPMSDetail
        Dim sOtherTaxes As String
        ' Change against the previous close. It starts as a per-share difference and is then
        ' turned into a percentage of the average price.
        Dim lddlclosedposprofitloss As Double
        Dim lBuyNetPrice As Double
        Dim lSellNetPrice As Double
        Dim lsumBuyPrice As Long
        Dim lSumSellPrice As Long
        Dim lsumClosedPositionsPL As Long
        Dim lsumOtherTaxes As Long
        Dim collSELLTRANSACTIONS As New Collection
        Dim bIsBuyPosition As Boolean
        Dim bIsBuyOrSell As Boolean
        Dim objSummaryDetail As New CPMSDetail

        lNetQuantity = 0
        lBuyNetQty = 0
        lsumBuyPrice = 0
        lSumSellPrice = 0
        lsumClosedPositionsPL = 0
        lsumOtherTaxes = 0

        bDisplaySymDetail = True

        ' The same query as ReportDetail, but without FilePath in the sort. Rows of one symbol
        ' from different paths therefore fall into one group.
        sSQLSelect = "SELECT * FROM TPMSDetail Where PortfolioID = " & Val(msPortfolioID)
        sSQLSelect += " ORDER BY Symbol, ActionDate, SerID"

        rsMain = OleDBLibrary.GetDataReader(sSQLSelect, gsConStr)

        While rsMain.Read
            objCPMSDetail = New CPMSDetail()
            objCPMSDetail.PopulateFromDataReader(rsMain)

            ' A symbol change closes the previous group. The flush below has to run before the
            ' reset further down, because that reset discards the lots being totalled.
            If Trim(sSymbol) <> objCPMSDetail.sSymbol Then
                ' bDisplaySymDetail stays True until the first row has been seen, so nothing is
                ' flushed when the first row arrives.
                If bDisplaySymDetail Then
                    bDisplaySymDetail = False
                Else
                    'print sums and totals for the transaction for the symbol we were working on.
                    lSellQty = 0
                    lBuyQty = 0
                    lQty = 0
                    sNetRate = ""
                    lstockdtposquantity = 0
                    sOtherTaxes = ""
                    ' The previous close is also stored as the entry's sBrokerage. An empty full
                    ' name falls back to the symbol.
                    sPrevClose = GetPrevClose(sFilePath, sSymbol, sSymFullName)
                    If sSymFullName = "" Then
                        sSymFullName = sSymbol
                    End If
                    ' Each open lot adds its remaining quantity |sBuyQty - sSellQty| to lQty, and
                    ' its net price times that remaining quantity to sNetRate. Every lot, open or
                    ' closed, adds its sPLForPeriod to the realised total kept in sOtherTaxes.
                    For Each objCPMSDetailInner In collSELLTRANSACTIONS
                        If Not objCPMSDetailInner.bTransComplete Then
                            'Transaction still to be adjusted.
                            lNetQuantity = lNetQuantity + 1
                            lQty = lQty + Math.Abs(Val(objCPMSDetailInner.sBuyQty) - Val(objCPMSDetailInner.sSellQty))
                            If objCPMSDetailInner.sActionType = "1" Then
                                lBuyQty = lBuyQty + Val(objCPMSDetailInner.sBuyQty)
                                sNetRate = Val(sNetRate) + Val(objCPMSDetailInner.sBuyPrice) * Math.Abs(Val(objCPMSDetailInner.sBuyQty) - Val(objCPMSDetailInner.sSellQty))
                            Else
                                lSellQty = lSellQty + Val(objCPMSDetailInner.sSellQty)
                                sNetRate = Val(sNetRate) + Val(objCPMSDetailInner.sSellPrice) * Math.Abs(Val(objCPMSDetailInner.sBuyQty) - Val(objCPMSDetailInner.sSellQty))
                            End If
                            sOtherTaxes = Val(sOtherTaxes) + Val(objCPMSDetailInner.sPLForPeriod)
                        Else
                            sOtherTaxes = Val(sOtherTaxes) + Val(objCPMSDetailInner.sPLForPeriod)
                        End If
                    Next
                    ' The entry is skipped only when nothing remains open and the
                    ' hide-closed-positions box is ticked.
                    If lQty <> 0 Then
                        bIsBuyOrSell = True
                    Else
                        If chkHideClosedPositions.Checked Then
                            bIsBuyOrSell = False
                        Else
                            bIsBuyOrSell = True
                        End If
                    End If
                    If bIsBuyOrSell Then
                        objSummaryDetail = New CPMSDetail()
                        objSummaryDetail.sPortfolioID = msPortfolioID
                        objSummaryDetail.sSymbol = sSymFullName & "( " & sSymbol & ")"
                        objSummaryDetail.sFilePath = sFilePath
                        ' The side is chosen by comparing the quantities of the open lots. A tie
                        ' counts as a sell position, which is shown with a leading minus.
                        If lBuyQty > lSellQty Then
                            bIsBuyPosition = True
                        Else
                            bIsBuyPosition = False
                        End If
                        If bIsBuyPosition Then
                            'buy position
                            objSummaryDetail.sQuantity = lQty
                        Else
                            'sell position
                            objSummaryDetail.sQuantity = "-" & lQty
                        End If

                        ' Weighted average price of the open quantity. Example: open lots of 10 at
                        ' 105 and 5 at 111 give (1050 + 555) / 15 = 107.00. With nothing open, the
                        ' sum is left as it is.
                        If lQty > 0 Then
                            sNetRate = Val(sNetRate) / lQty
                        End If

                        sNetRate = Format(Val(sNetRate), "0.00")
                        objSummaryDetail.sRate = sNetRate
                        objSummaryDetail.sBrokerage = sPrevClose

                        ' Percent change against the previous close, with the sign flipped for a
                        ' sell position. Example: a buy at 107.00 with a previous close of 113.70
                        ' gives 6.7 * 100 / 107 = 6.26 %, while a close of 100 gives (6.54 %).
                        If lQty > 0 Then
                            If bIsBuyPosition Then
                                lddlclosedposprofitloss = Val(sPrevClose) - Val(sNetRate)
                            Else
                                lddlclosedposprofitloss = Val(sNetRate) - Val(sPrevClose)
                            End If

                            If Val(sNetRate) > 0 Then
                                lddlclosedposprofitloss = (100 * lddlclosedposprofitloss) / Val(sNetRate)
                            End If
                        Else
                            lddlclosedposprofitloss = 0
                        End If

                        ' Negative values are written in parentheses without the minus sign. sSTT
                        ' carries this percentage text.
                        If lddlclosedposprofitloss < 0 Then
                            objSummaryDetail.sSTT = "(" & Format(Math.Abs(lddlclosedposprofitloss), "0.00") & " %)"
                        Else
                            objSummaryDetail.sSTT = Format(lddlclosedposprofitloss, "0.00") & " %"
                        End If

                        lsumOtherTaxes = lsumOtherTaxes + Val(sOtherTaxes)

                        ' Realised P/L uses the same parenthesis style, and sPLForPeriod receives
                        ' the same text.
                        If Val(sOtherTaxes) < 0 Then
                            objSummaryDetail.sOtherTaxes = "(" & Format(Math.Abs(Val(sOtherTaxes)), "0.00") & ")"
                        Else
                            objSummaryDetail.sOtherTaxes = Format(Val(sOtherTaxes), "0.00")
                        End If

                        objSummaryDetail.sPLForPeriod = objSummaryDetail.sOtherTaxes
                        If lQty <> 0 Then
                            mcollDisplay.Add(objSummaryDetail)
                        Else
                            If Not chkHideClosedPositions.Checked Then
                                mcollDisplay.Add(objSummaryDetail)
                            End If
                        End If
                    End If
                End If

                'Set the current symbol as the symbol item to be displayed.
                sSymbol = objCPMSDetail.sSymbol
                ' The path of the group's first row stands for the whole symbol, because only a
                ' change of symbol starts a new group here.
                sFilePath = objCPMSDetail.sFilePath

                ' Counters and lot lists restart for the new symbol, so lots never carry across
                ' symbols.
                lNetQuantity = 0
                lBuyNetQty = 0
                objNewCPMSDetail = New CPMSDetail()
                objCPMSDetailInner = New CPMSDetail()
                objCPMSDetailSell = New CPMSDetail()
                collBUYTRANSACTIONS = New Collection()
                collSELLTRANSACTIONS = New Collection()
                sOtherTaxes = ""
                sPortfolioID = ""
                sPortfolioID = objCPMSDetail.sPortfolioID

                '' Pay attention that the calculation of PL here is on a per-share basis.
                If objCPMSDetail.sActionType = "1" Then
                    ' The first row of a group has nothing to close against. It becomes an open
                    ' lot at once, priced per share with its charges spread over its quantity.
                    objCPMSDetailInner.PopulateFromDataReader(rsMain)
                    objCPMSDetailInner.sBuyQty = objCPMSDetailInner.sQuantity
                    ' The net buy price per share adds the charges. Example: rate 100 with charges
                    ' totalling 50 on 10 shares gives 105. A zero quantity divides by zero in
                    ' Double arithmetic, which gives an infinite or NaN price instead of an error.
                    objCPMSDetailInner.sBuyPrice = Val(objCPMSDetailInner.sRate) + (Val(objCPMSDetailInner.sTransCharges) + Val(objCPMSDetailInner.sStampCharges) + Val(objCPMSDetailInner.sServiceTax) + Val(objCPMSDetailInner.sBrokerage) + Val(objCPMSDetailInner.sSTT) + Val(objCPMSDetailInner.sOtherTaxes)) / Val(objCPMSDetailInner.sQuantity)
                    collBUYTRANSACTIONS.Add(objCPMSDetailInner)
                    collSELLTRANSACTIONS.Add(objCPMSDetailInner)
                Else
                    objCPMSDetailSell.PopulateFromDataReader(rsMain)
                    objCPMSDetailSell.sSellQty = objCPMSDetailSell.sQuantity
                    ' The net sell price per share subtracts the charges. Example: rate 120 with
                    ' charges totalling 30 on 10 shares gives 117.
                    objCPMSDetailSell.sSellPrice = Val(objCPMSDetailSell.sRate) - (Val(objCPMSDetailSell.sTransCharges) + Val(objCPMSDetailSell.sStampCharges) + Val(objCPMSDetailSell.sServiceTax) + Val(objCPMSDetailSell.sBrokerage) + Val(objCPMSDetailSell.sSTT) + Val(objCPMSDetailSell.sOtherTaxes)) / Val(objCPMSDetailSell.sQuantity)
                    collSELLTRANSACTIONS.Add(objCPMSDetailSell)
                End If
            Else
                ' Later rows of the group close open lots of the opposite side, scanning the list
                ' from the earliest lot.
                If objCPMSDetail.sActionType = "1" Then
                    objCPMSDetailInner = New CPMSDetail()
                    objCPMSDetailInner.PopulateFromDataReader(rsMain)
                    objCPMSDetailInner.sBuyQty = objCPMSDetailInner.sQuantity
                    objCPMSDetailInner.sBuyPrice = Val(objCPMSDetailInner.sRate) + (Val(objCPMSDetailInner.sTransCharges) + Val(objCPMSDetailInner.sStampCharges) + Val(objCPMSDetailInner.sServiceTax) + Val(objCPMSDetailInner.sBrokerage) + Val(objCPMSDetailInner.sSTT) + Val(objCPMSDetailInner.sOtherTaxes)) / Val(objCPMSDetailInner.sQuantity)
                    collBUYTRANSACTIONS.Add(objCPMSDetailInner)
                    sOtherTaxes = ""
                    lQty = 0
                    ' lSellQty holds the quantity of the incoming row that is still to be matched.
                    lSellQty = Val(objCPMSDetail.sQuantity)
                    For nIndex = 1 To collSELLTRANSACTIONS.Count
                        ' Only lots of type 2 that are not complete take part, and only while
                        ' quantity remains. lQty becomes that lot's remaining quantity.
                        If (Val(collSELLTRANSACTIONS.Item(nIndex).sActionType) = 2 And Val(lSellQty) > 0) And (collSELLTRANSACTIONS.Item(nIndex).bTransComplete = False) Then
                            lQty = Math.Abs(Val(collSELLTRANSACTIONS.Item(nIndex).sBuyQty) - Val(collSELLTRANSACTIONS.Item(nIndex).sSellQty))
                            ' The incoming row outlasts this lot. The lot is closed in full, its
                            ' remaining quantity is credited with P/L at (lot net sell price minus
                            ' this row's net buy price), and the rest of the row carries on to
                            ' later lots.
                            If Val(lSellQty) > lQty Then
                                lBuyNetPrice = Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)
                                lSellNetPrice = Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice)
                                collSELLTRANSACTIONS.Item(nIndex).sBuyPrice = CStr(lBuyNetPrice)
                                sOtherTaxes = Val(sOtherTaxes) + lQty * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod = Val(collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod) + lQty * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                lSellQty = lSellQty - lQty
                                collSELLTRANSACTIONS.Item(nIndex).sBuyQty = Val(collSELLTRANSACTIONS.Item(nIndex).sBuyQty) + lQty
                                collSELLTRANSACTIONS.Item(nIndex).sQuantity = "0"
                                collSELLTRANSACTIONS.Item(nIndex).bTransComplete = True
                            Else
                                lBuyNetPrice = Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)
                                lSellNetPrice = Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice)
                                collSELLTRANSACTIONS.Item(nIndex).sBuyPrice = CStr(lBuyNetPrice)
                                sOtherTaxes = Val(sOtherTaxes) + Val(lSellQty) * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod = Val(collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod) + lSellQty * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                collSELLTRANSACTIONS.Item(nIndex).sQuantity = Val(collSELLTRANSACTIONS.Item(nIndex).sQuantity) - lSellQty
                                collSELLTRANSACTIONS.Item(nIndex).sBuyQty = Val(collSELLTRANSACTIONS.Item(nIndex).sBuyQty) + lSellQty
                                lSellQty = 0
                            End If
                        End If
                    Next

                    ' Any unmatched quantity makes the row itself an open lot, with sBuyQty set to
                    ' the unmatched part. Example: a buy of 50 against one open sell lot of 30
                    ' leaves 20.
                    If lSellQty > 0 Then
                        objCPMSDetailInner.sBuyQty = lSellQty
                        collSELLTRANSACTIONS.Add(objCPMSDetailInner)
                    End If
                Else
                    objCPMSDetailSell = New CPMSDetail()
                    objCPMSDetailSell.PopulateFromDataReader(rsMain)
                    objCPMSDetailSell.sSellQty = objCPMSDetailSell.sQuantity
                    objCPMSDetailSell.sSellPrice = Val(objCPMSDetailSell.sRate) - (Val(objCPMSDetailSell.sTransCharges) + Val(objCPMSDetailSell.sStampCharges) + Val(objCPMSDetailSell.sServiceTax) + Val(objCPMSDetailSell.sBrokerage) + Val(objCPMSDetailSell.sSTT) + Val(objCPMSDetailSell.sOtherTaxes)) / Val(objCPMSDetailSell.sQuantity)
                    sOtherTaxes = ""
                    lQty = 0
                    ' Mirror of the buy case. lSellQty holds the incoming sell's quantity, which
                    ' is matched against open lots of type 1.
                    lSellQty = Val(objCPMSDetail.sQuantity)
                    For nIndex = 1 To collSELLTRANSACTIONS.Count
                        If (Val(collSELLTRANSACTIONS.Item(nIndex).sActionType) = 1 And Val(lSellQty) > 0) And (collSELLTRANSACTIONS.Item(nIndex).bTransComplete = False) Then
                            lQty = Math.Abs(Val(collSELLTRANSACTIONS.Item(nIndex).sBuyQty) - Val(collSELLTRANSACTIONS.Item(nIndex).sSellQty))
                            If Val(lSellQty) > lQty Then
                                lBuyNetPrice = Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice)
                                lSellNetPrice = Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)
                                collSELLTRANSACTIONS.Item(nIndex).sSellPrice = CStr(lSellNetPrice)
                                ' P/L per share is this row's net sell price minus the lot's net
                                ' buy price.
                                sOtherTaxes = Val(sOtherTaxes) + lQty * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod = Val(collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod) + lQty * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                lSellQty = lSellQty - lQty
                                collSELLTRANSACTIONS.Item(nIndex).sSellQty = Val(collSELLTRANSACTIONS.Item(nIndex).sSellQty) + lQty
                                collSELLTRANSACTIONS.Item(nIndex).sQuantity = "0"
                                collSELLTRANSACTIONS.Item(nIndex).bTransComplete = True
                            Else
                                lBuyNetPrice = Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice)
                                lSellNetPrice = Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)
                                collSELLTRANSACTIONS.Item(nIndex).sSellPrice = CStr(lSellNetPrice)
                                sOtherTaxes = Val(sOtherTaxes) + Val(lSellQty) * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod = Val(collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod) + Val(lSellQty) * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                collSELLTRANSACTIONS.Item(nIndex).sQuantity = Val(collSELLTRANSACTIONS.Item(nIndex).sQuantity) - lSellQty
                                collSELLTRANSACTIONS.Item(nIndex).sSellQty = Val(collSELLTRANSACTIONS.Item(nIndex).sSellQty) + lSellQty
                                lSellQty = 0
                            End If
                        End If
                    Next

                    ' An unmatched remainder becomes an open sell lot, with sSellQty set to that
                    ' remainder.
                    If lSellQty > 0 Then
                        objCPMSDetailSell.sSellQty = lSellQty
                        collSELLTRANSACTIONS.Add(objCPMSDetailSell)
                    End If
                End If
            End If

        End While

        ' Flushes the last symbol once the reader runs out, using the same totals as the flush
        ' inside the loop. It is skipped when no row was read. A change to one of the two flushes
        ' needs the same change in the other.
        If Not bDisplaySymDetail Then
            'print sums and totals for the transaction for the symbol we were working on.
            lSellQty = 0
            lBuyQty = 0
            lQty = 0
            sNetRate = ""
            lstockdtposquantity = 0
            sOtherTaxes = ""
            sPrevClose = GetPrevClose(sFilePath, sSymbol, sSymFullName)
            If sSymFullName = "" Then
                sSymFullName = sSymbol
            End If
            For Each objCPMSDetailInner In collSELLTRANSACTIONS
                If Not objCPMSDetailInner.bTransComplete Then
                    'Transaction still to be adjusted.
                    lNetQuantity = lNetQuantity + 1
                    lQty = lQty + Math.Abs(Val(objCPMSDetailInner.sBuyQty) - Val(objCPMSDetailInner.sSellQty))
                    If objCPMSDetailInner.sActionType = "1" Then
                        lBuyQty = lBuyQty + Val(objCPMSDetailInner.sBuyQty)
                        sNetRate = Val(sNetRate) + Val(objCPMSDetailInner.sBuyPrice) * Math.Abs(Val(objCPMSDetailInner.sBuyQty) - Val(objCPMSDetailInner.sSellQty))
                    Else
                        lSellQty = lSellQty + Val(objCPMSDetailInner.sSellQty)
                        sNetRate = Val(sNetRate) + Val(objCPMSDetailInner.sSellPrice) * Math.Abs(Val(objCPMSDetailInner.sBuyQty) - Val(objCPMSDetailInner.sSellQty))
                    End If
                    sOtherTaxes = Val(sOtherTaxes) + Val(objCPMSDetailInner.sPLForPeriod)
                Else
                    sOtherTaxes = Val(sOtherTaxes) + Val(objCPMSDetailInner.sPLForPeriod)
                End If
            Next
            If lQty <> 0 Then
                bIsBuyOrSell = True
            Else
                If chkHideClosedPositions.Checked Then
                    bIsBuyOrSell = False
                Else
                    bIsBuyOrSell = True
                End If
            End If
            If bIsBuyOrSell Then
                objSummaryDetail = New CPMSDetail()
                objSummaryDetail.sPortfolioID = msPortfolioID
                objSummaryDetail.sSymbol = sSymFullName & "( " & sSymbol & ")"
                objSummaryDetail.sFilePath = sFilePath
                If lBuyQty > lSellQty Then
                    bIsBuyPosition = True
                Else
                    bIsBuyPosition = False
                End If
                If bIsBuyPosition Then
                    'buy position
                    objSummaryDetail.sQuantity = lQty
                Else
                    'sell position
                    objSummaryDetail.sQuantity = "-" & lQty
                End If

                If lQty > 0 Then
                    sNetRate = Val(sNetRate) / lQty
                End If

                sNetRate = Format(Val(sNetRate), "0.00")
                objSummaryDetail.sRate = sNetRate
                objSummaryDetail.sBrokerage = sPrevClose

                If lQty > 0 Then
                    If bIsBuyPosition Then
                        lddlclosedposprofitloss = Val(sPrevClose) - Val(sNetRate)
                    Else
                        lddlclosedposprofitloss = Val(sNetRate) - Val(sPrevClose)
                    End If

                    If Val(sNetRate) > 0 Then
                        lddlclosedposprofitloss = (100 * lddlclosedposprofitloss) / Val(sNetRate)
                    End If
                Else
                    lddlclosedposprofitloss = 0
                End If

                If lddlclosedposprofitloss < 0 Then
                    objSummaryDetail.sSTT = "(" & Format(Math.Abs(lddlclosedposprofitloss), "0.00") & " %)"
                Else
                    objSummaryDetail.sSTT = Format(lddlclosedposprofitloss, "0.00") & " %"
                End If

                lsumOtherTaxes = lsumOtherTaxes + Val(sOtherTaxes)

                If Val(sOtherTaxes) < 0 Then
                    objSummaryDetail.sOtherTaxes = "(" & Format(Math.Abs(Val(sOtherTaxes)), "0.00") & ")"
                Else
                    objSummaryDetail.sOtherTaxes = Format(Val(sOtherTaxes), "0.00")
                End If

                objSummaryDetail.sPLForPeriod = objSummaryDetail.sOtherTaxes
                If lQty <> 0 Then
                    mcollDisplay.Add(objSummaryDetail)
                Else
                    If Not chkHideClosedPositions.Checked Then
                        mcollDisplay.Add(objSummaryDetail)
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reads every row of the portfolio and matches opposite sides earliest first within each
    ''' symbol-and-path group. Every row is recorded in mcollDisplay, and each in-period row also in
    ''' mcollSelPeriod. In-period rows receive copies of the lots they closed and have their
    ''' sQuantity reduced to the matched quantity. At the end of each group, the lots' final sBuyQty
    ''' and sSellQty are copied back onto the display rows, so PrintReport can tell what remains
    ''' open.
    ''' </summary>
    Private Sub ReportDetail()
        Dim rsMain As OleDbDataReader
        Dim sSQLSelect As String
        Dim sSymbol As String
        Dim objCPMSDetail As CPMSDetail
        Dim bDisplaySymDetail As Boolean
        Dim objNewCPMSDetail As New CPMSDetail
        Dim lBuyQty As Long
        Dim lSellQty As Long
        Dim lQty As Long
        Dim lSellActQuantInFirstMatch As Long
        Dim sPortfolioID As String
        Dim sFilePath As String
        Dim collBUYTRANSACTIONS As New Collection
        Dim objCPMSDetailInner As New CPMSDetail
        Dim nIndex As Integer
        Dim objCPMSDetailSell As New CPMSDetail
        Dim sOtherTaxes As String
        Dim lBuyNetPrice As Double
        Dim lSellNetPrice As Double
        Dim lBuyNetQty As Long
        Dim lSellNetQty As Long
        Dim lBuyNetRate As Long
        Dim lSellNetRate As Long
        Dim collSELLTRANSACTIONS As New Collection
        Dim nSortItemObject As New CPMSDetail
        Dim sPLForPeriod As String
        Dim objBUYTRANS As New CPMSDetail

        lBuyQty = 0
        lSellQty = 0
        lBuyNetQty = 0
        lSellNetQty = 0
        lBuyNetRate = 0
        lSellNetRate = 0

        bDisplaySymDetail = True

        sSQLSelect = "SELECT * FROM TPMSDetail Where PortfolioID = " & Val(msPortfolioID)
        ' The matching depends on this order. Lots are appended to collSELLTRANSACTIONS as they
        ' are read and always scanned from the first, so ActionDate decides which lot closes first
        ' and SerID settles ties on the same date. FilePath keeps the rows of one holding together,
        ' as a new group starts on a change of symbol or path.
        sSQLSelect += " ORDER BY Symbol, FilePath, ActionDate, SerID"

        rsMain = OleDBLibrary.GetDataReader(sSQLSelect, gsConStr)

        While rsMain.Read
            objCPMSDetail = New CPMSDetail()
            objCPMSDetail.PopulateFromDataReader(rsMain)

            ''If the symbol in the new row is different from the previous symbol or if the file path is different then
            If Trim(sSymbol) <> objCPMSDetail.sSymbol Or Trim(sFilePath) <> objCPMSDetail.sFilePath Then
                If bDisplaySymDetail Then
                    bDisplaySymDetail = False
                End If

                ' Copies each lot's final sBuyQty and sSellQty onto the first mcollDisplay row
                ' with the same sSerID. This has to happen before collSELLTRANSACTIONS is replaced
                ' below, because PrintReport's open-remainder test reads these fields.
                If collSELLTRANSACTIONS.Count > 0 Then
                    For Each objBUYTRANS In collSELLTRANSACTIONS
                        For Each nSortItemObject In mcollDisplay
                            If nSortItemObject.sSerID = objBUYTRANS.sSerID Then
                                nSortItemObject.sBuyQty = objBUYTRANS.sBuyQty
                                nSortItemObject.sSellQty = objBUYTRANS.sSellQty
                                Exit For
                            End If
                        Next
                    Next
                End If

                'Set the current symbol as the symbol item to be displayed.
                sSymbol = objCPMSDetail.sSymbol
                ' Both keys are remembered, because a change in either one starts a new group.
                sFilePath = objCPMSDetail.sFilePath

                lBuyQty = 0
                lSellQty = 0
                objNewCPMSDetail = New CPMSDetail()
                objCPMSDetailInner = New CPMSDetail()
                objCPMSDetailSell = New CPMSDetail()
                collBUYTRANSACTIONS = New Collection()
                collSELLTRANSACTIONS = New Collection()
                sOtherTaxes = ""
                sPortfolioID = ""
                sPLForPeriod = ""
                sPortfolioID = objCPMSDetail.sPortfolioID

                '' Pay attention that the calculation of PL here is on a per-share basis.
                If objCPMSDetail.sActionType = "1" Then
                    ' The first row of a group has nothing to close, so it goes straight into the
                    ' lot list as an open lot.
                    objCPMSDetailInner.PopulateFromDataReader(rsMain)
                    objCPMSDetailInner.sBuyQty = objCPMSDetailInner.sQuantity
                    ' Net buy price per share: rate plus all charges divided by quantity. Later
                    ' closes read this value back from the lot.
                    objCPMSDetailInner.sBuyPrice = Val(objCPMSDetailInner.sRate) + (Val(objCPMSDetailInner.sTransCharges) + Val(objCPMSDetailInner.sStampCharges) + Val(objCPMSDetailInner.sServiceTax) + Val(objCPMSDetailInner.sBrokerage) + Val(objCPMSDetailInner.sSTT) + Val(objCPMSDetailInner.sOtherTaxes)) / Val(objCPMSDetailInner.sQuantity)
                    collBUYTRANSACTIONS.Add(objCPMSDetailInner)
                    collSELLTRANSACTIONS.Add(objCPMSDetailInner)
                    ' The same object is the open lot, the display row and possibly the period
                    ' row. Later closes in the group therefore lower its sQuantity and set its
                    ' sBuyQty or sSellQty directly.
                    mcollDisplay.Add(objCPMSDetailInner)
                    ' Only the row's own date decides whether it joins mcollSelPeriod.
                    If IsTransInSelPeriod(objCPMSDetailInner) Then
                        mcollSelPeriod.Add(objCPMSDetailInner)
                    End If
                Else
                    objCPMSDetailSell.PopulateFromDataReader(rsMain)
                    objCPMSDetailSell.sSellQty = objCPMSDetailSell.sQuantity
                    objCPMSDetailSell.sSellPrice = Val(objCPMSDetailSell.sRate) - (Val(objCPMSDetailSell.sTransCharges) + Val(objCPMSDetailSell.sStampCharges) + Val(objCPMSDetailSell.sServiceTax) + Val(objCPMSDetailSell.sBrokerage) + Val(objCPMSDetailSell.sSTT) + Val(objCPMSDetailSell.sOtherTaxes)) / Val(objCPMSDetailSell.sQuantity)
                    collSELLTRANSACTIONS.Add(objCPMSDetailSell)
                    mcollDisplay.Add(objCPMSDetailSell)
                    If IsTransInSelPeriod(objCPMSDetailSell) Then
                        mcollSelPeriod.Add(objCPMSDetailSell)
                    End If
                End If
            Else
                ' Later rows of the group first close open lots of the opposite side, and are then
                ' kept as period rows and, if anything is left over, as new lots.
                If objCPMSDetail.sActionType = "1" Then
                    objCPMSDetailInner = New CPMSDetail()
                    objCPMSDetailInner.PopulateFromDataReader(rsMain)
                    objCPMSDetailInner.sBuyQty = objCPMSDetailInner.sQuantity
                    objCPMSDetailInner.sBuyPrice = Val(objCPMSDetailInner.sRate) + (Val(objCPMSDetailInner.sTransCharges) + Val(objCPMSDetailInner.sStampCharges) + Val(objCPMSDetailInner.sServiceTax) + Val(objCPMSDetailInner.sBrokerage) + Val(objCPMSDetailInner.sSTT) + Val(objCPMSDetailInner.sOtherTaxes)) / Val(objCPMSDetailInner.sQuantity)
                    collBUYTRANSACTIONS.Add(objCPMSDetailInner)
                    mcollDisplay.Add(objCPMSDetailInner)
                    sOtherTaxes = ""
                    lSellActQuantInFirstMatch = 0
                    ' lQty holds the incoming buy quantity that is still unmatched.
                    lQty = Val(objCPMSDetail.sQuantity)
                    For nIndex = 1 To collSELLTRANSACTIONS.Count
                        ' Only lots of type 2 that are not complete take part, and only while
                        ' quantity remains. lSellActQuantInFirstMatch is the lot's remaining
                        ' quantity, |sBuyQty - sSellQty|.
                        If (Val(collSELLTRANSACTIONS.Item(nIndex).sActionType) = 2 And Val(lQty) > 0) And (collSELLTRANSACTIONS.Item(nIndex).bTransComplete = False) Then
                            lSellActQuantInFirstMatch = Math.Abs(Val(collSELLTRANSACTIONS.Item(nIndex).sBuyQty) - Val(collSELLTRANSACTIONS.Item(nIndex).sSellQty))
                            ' The buy outlasts this lot, so the lot closes in full. Example: 50 to
                            ' match against a lot with 30 remaining credits 30 at (lot net sell
                            ' price minus this row's net buy price), marks the lot complete and
                            ' carries 20 on.
                            If Val(lQty) > lSellActQuantInFirstMatch Then
                                lBuyNetPrice = Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)
                                lSellNetPrice = Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice)
                                collSELLTRANSACTIONS.Item(nIndex).sBuyPrice = CStr(lBuyNetPrice)
                                ' The period total counts only closes made by a row inside the
                                ' range, whatever the lot's own date.
                                If IsTransInSelPeriod(objCPMSDetail) Then
                                    sPLForPeriod = Val(sPLForPeriod) + lSellActQuantInFirstMatch * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                End If
                                sOtherTaxes = Val(sOtherTaxes) + lSellActQuantInFirstMatch * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                ' The lot's own sPLForPeriod accumulates every close, whether or
                                ' not it falls in the period. PrintReport shows these running
                                ' totals through the copies taken below.
                                collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod = Val(collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod) + lSellActQuantInFirstMatch * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                lQty = lQty - lSellActQuantInFirstMatch
                                collSELLTRANSACTIONS.Item(nIndex).sBuyQty = Val(collSELLTRANSACTIONS.Item(nIndex).sBuyQty) + lSellActQuantInFirstMatch
                                collSELLTRANSACTIONS.Item(nIndex).sQuantity = "0"
                                collSELLTRANSACTIONS.Item(nIndex).bTransComplete = True
                                ' An in-period closing row keeps a copy of the lot, with sQuantity
                                ' set to the quantity closed here. PrintReport prints these copies
                                ' beneath the row.
                                If IsTransInSelPeriod(objCPMSDetail) Then
                                    objBUYTRANS = New CPMSDetail()
                                    collSELLTRANSACTIONS.Item(nIndex).copyinto(objBUYTRANS)
                                    objBUYTRANS.sQuantity = lSellActQuantInFirstMatch
                                    objCPMSDetailInner.collSell.Add(objBUYTRANS)
                                End If
                            Else
                                ' The lot covers the rest. lQty is credited and taken off the
                                ' lot's sQuantity, and the lot is marked complete only when that
                                ' reaches 0. Example: 20 against a lot of 30 leaves 10 open.
                                lBuyNetPrice = Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)
                                lSellNetPrice = Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice)
                                collSELLTRANSACTIONS.Item(nIndex).sBuyPrice = CStr(lBuyNetPrice)
                                If IsTransInSelPeriod(objCPMSDetail) Then
                                    sPLForPeriod = Val(sPLForPeriod) + Val(lQty) * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                End If
                                sOtherTaxes = Val(sOtherTaxes) + Val(lQty) * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod = Val(collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod) + lQty * (Val(collSELLTRANSACTIONS.Item(nIndex).sSellPrice) - (Val(objCPMSDetail.sRate) + (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)))
                                collSELLTRANSACTIONS.Item(nIndex).sQuantity = Val(collSELLTRANSACTIONS.Item(nIndex).sQuantity) - lQty
                                collSELLTRANSACTIONS.Item(nIndex).sBuyQty = Val(collSELLTRANSACTIONS.Item(nIndex).sBuyQty) + lQty
                                If Val(collSELLTRANSACTIONS.Item(nIndex).sQuantity) = 0 Then
                                    collSELLTRANSACTIONS.Item(nIndex).bTransComplete = True
                                End If
                                If IsTransInSelPeriod(objCPMSDetail) Then
                                    objBUYTRANS = New CPMSDetail()
                                    collSELLTRANSACTIONS.Item(nIndex).copyinto(objBUYTRANS)
                                    objBUYTRANS.sQuantity = lQty
                                    objCPMSDetailInner.collSell.Add(objBUYTRANS)
                                End If
                                ' All of the incoming quantity is used, so every later lot fails
                                ' the lQty > 0 test.
                                lQty = 0
                            End If
                        End If
                    Next

                    ' An in-period row shows only the quantity it matched. Example: a buy of 50
                    ' with 20 left over shows 30.
                    If IsTransInSelPeriod(objCPMSDetailInner) Then
                        objCPMSDetailInner.sQuantity = Val(objCPMSDetailInner.sQuantity) - lQty
                        mcollSelPeriod.Add(objCPMSDetailInner)
                    End If
                    ' The leftover becomes a new open lot. It is a copy of the row whose sQuantity
                    ' and sBuyQty equal the leftover, with an empty collBuy. It is appended after
                    ' the older lots, and its shared sSerID lets the write-back find the display
                    ' row.
                    If lQty > 0 Then
                        objBUYTRANS = New CPMSDetail()
                        objCPMSDetailInner.CopyInto(objBUYTRANS)
                        objBUYTRANS.sQuantity = lQty
                        objBUYTRANS.sBuyQty = lQty
                        objBUYTRANS.collBuy = New Collection()
                        collSELLTRANSACTIONS.Add(objBUYTRANS)
                    End If
                Else
                    objCPMSDetailSell = New CPMSDetail()
                    objCPMSDetailSell.PopulateFromDataReader(rsMain)
                    objCPMSDetailSell.sSellQty = objCPMSDetailSell.sQuantity
                    ' Net sell price per share: rate minus all charges divided by quantity.
                    objCPMSDetailSell.sSellPrice = Val(objCPMSDetailSell.sRate) - (Val(objCPMSDetailSell.sTransCharges) + Val(objCPMSDetailSell.sStampCharges) + Val(objCPMSDetailSell.sServiceTax) + Val(objCPMSDetailSell.sBrokerage) + Val(objCPMSDetailSell.sSTT) + Val(objCPMSDetailSell.sOtherTaxes)) / Val(objCPMSDetailSell.sQuantity)
                    mcollDisplay.Add(objCPMSDetailSell)
                    sOtherTaxes = ""
                    lSellActQuantInFirstMatch = 0
                    ' Mirror of the buy case. lQty is the incoming sell's quantity, which is
                    ' matched against open lots of type 1.
                    lQty = Val(objCPMSDetail.sQuantity)
                    For nIndex = 1 To collSELLTRANSACTIONS.Count
                        If (Val(collSELLTRANSACTIONS.Item(nIndex).sActionType) = 1 And Val(lQty) > 0) And (collSELLTRANSACTIONS.Item(nIndex).bTransComplete = False) Then
                            lSellActQuantInFirstMatch = Math.Abs(Val(collSELLTRANSACTIONS.Item(nIndex).sBuyQty) - Val(collSELLTRANSACTIONS.Item(nIndex).sSellQty))
                            If Val(lQty) > lSellActQuantInFirstMatch Then
                                lBuyNetPrice = Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice)
                                lSellNetPrice = Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)
                                collSELLTRANSACTIONS.Item(nIndex).sSellPrice = CStr(lSellNetPrice)
                                If IsTransInSelPeriod(objCPMSDetail) Then
                                    ' P/L per share for a sell that closes a buy lot is this row's
                                    ' net sell price minus the lot's net buy price.
                                    sPLForPeriod = Val(sPLForPeriod) + lSellActQuantInFirstMatch * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                End If
                                sOtherTaxes = Val(sOtherTaxes) + lSellActQuantInFirstMatch * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod = Val(collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod) + lSellActQuantInFirstMatch * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                lQty = lQty - lSellActQuantInFirstMatch
                                collSELLTRANSACTIONS.Item(nIndex).sSellQty = Val(collSELLTRANSACTIONS.Item(nIndex).sSellQty) + lSellActQuantInFirstMatch
                                collSELLTRANSACTIONS.Item(nIndex).sQuantity = "0"
                                collSELLTRANSACTIONS.Item(nIndex).bTransComplete = True
                                If IsTransInSelPeriod(objCPMSDetail) Then
                                    objBUYTRANS = New CPMSDetail()
                                    collSELLTRANSACTIONS.Item(nIndex).copyinto(objBUYTRANS)
                                    objBUYTRANS.sQuantity = lSellActQuantInFirstMatch
                                    ' Closed buy lots go into the sell row's collBuy, so
                                    ' PrintReport prints them before the row.
                                    objCPMSDetailSell.collBuy.Add(objBUYTRANS)
                                End If
                            Else
                                lBuyNetPrice = Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice)
                                lSellNetPrice = Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity)
                                collSELLTRANSACTIONS.Item(nIndex).sSellPrice = CStr(lSellNetPrice)
                                If IsTransInSelPeriod(objCPMSDetail) Then
                                    sPLForPeriod = Val(sPLForPeriod) + Val(lQty) * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                End If
                                sOtherTaxes = Val(sOtherTaxes) + Val(lQty) * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod = Val(collSELLTRANSACTIONS.Item(nIndex).sPLForPeriod) + Val(lQty) * (Val(objCPMSDetail.sRate) - (Val(objCPMSDetail.sTransCharges) + Val(objCPMSDetail.sStampCharges) + Val(objCPMSDetail.sServiceTax) + Val(objCPMSDetail.sSTT) + Val(objCPMSDetail.sOtherTaxes) + Val(objCPMSDetail.sBrokerage)) / Val(objCPMSDetail.sQuantity) - Val(collSELLTRANSACTIONS.Item(nIndex).sBuyPrice))
                                collSELLTRANSACTIONS.Item(nIndex).sQuantity = Val(collSELLTRANSACTIONS.Item(nIndex).sQuantity) - lQty
                                collSELLTRANSACTIONS.Item(nIndex).sSellQty = Val(collSELLTRANSACTIONS.Item(nIndex).sSellQty) + lQty
                                If Val(collSELLTRANSACTIONS.Item(nIndex).sQuantity) = 0 Then
                                    collSELLTRANSACTIONS.Item(nIndex).bTransComplete = True
                                End If
                                If IsTransInSelPeriod(objCPMSDetail) Then
                                    objBUYTRANS = New CPMSDetail()
                                    collSELLTRANSACTIONS.Item(nIndex).copyinto(objBUYTRANS)
                                    objBUYTRANS.sQuantity = lQty
                                    objCPMSDetailSell.collBuy.Add(objBUYTRANS)
                                End If
                                lQty = 0
                            End If
                        End If
                    Next

                    ' Same matched-quantity rule as for buys: the sell row shows only the part it
                    ' closed.
                    If IsTransInSelPeriod(objCPMSDetailSell) Then
                        objCPMSDetailSell.sQuantity = Val(objCPMSDetailSell.sQuantity) - lQty
                        mcollSelPeriod.Add(objCPMSDetailSell)
                    End If
                    ' The unmatched sell quantity becomes a new open lot, with sQuantity and
                    ' sSellQty equal to the leftover.
                    If lQty > 0 Then
                        objBUYTRANS = New CPMSDetail()
                        objCPMSDetailSell.CopyInto(objBUYTRANS)
                        objBUYTRANS.sQuantity = lQty
                        objBUYTRANS.sSellQty = lQty
                        objBUYTRANS.collBuy = New Collection()
                        collSELLTRANSACTIONS.Add(objBUYTRANS)
                    End If
                End If
            End If

        End While

        ' Write-back for the final group. No further boundary row arrives to trigger it inside the
        ' loop.
        If collSELLTRANSACTIONS.Count > 0 Then
            For Each objBUYTRANS In collSELLTRANSACTIONS
                For Each nSortItemObject In mcollDisplay
                    If nSortItemObject.sSerID = objBUYTRANS.sSerID Then
                        nSortItemObject.sBuyQty = objBUYTRANS.sBuyQty
                        nSortItemObject.sSellQty = objBUYTRANS.sSellQty
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub
End Class
