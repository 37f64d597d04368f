' Rebuilds the holdings list for the portfolio chosen in cboPortfolio and fills the summary labels
' under it. GetData reads every TPMSDetail row of that portfolio in symbol, file path, date order
' and treats each run of rows with the same symbol and file path as one group. Within a group,
' each new buy is matched first-in-first-out against open sells, and each new sell against open
' buys. Realised P/L is written onto the matched records, which are kept in objProxyHoldings. When
' the group changes, and once more after the reader ends, the open records are summed into one
' list row, and running totals feed the labels. A final pass reads back each row's average price,
' stop loss and target to fill the reward-risk column, and then PMM is called.
Partial Public Class frmPortfolioMaster
    Inherits System.Windows.Forms.Form

#Region "Main routine here, i.e. populating the list"
    ''' <summary>
    ''' Works as a single pass over a data reader. Group state is reset whenever the symbol or file
    ''' path changes, and the previous group is printed at that moment, so each printed row always
    ''' describes the group that has just ended.
    ''' </summary>
    Private Sub GetData()
        ' This routine gets the data to be printed
        Dim sSQL As String
        Dim rsData As OleDbDataReader
        Dim sFilePath As String = "", sDisplaySymbol As String = ""
        Dim psCurCompany As CPMSDetail, bAddLine As Boolean
        Dim plitem As ListViewItem
        Dim sAvgPrice As String, lTotalBuyQty As Long, lTotalSellQty As Long
        Dim lCurdate As Long, lBuyDate As Long, sTransType As String
        Dim lOpenQty As Long, sCurPrice As String
        Dim sPortfolioID As String, sUnusedCapital As String, sSLPortfolioID As String
        Dim objCurBuyRec As New CPMSDetail, dblStopLoss As Double, dblSLTarget As Double
        Dim objCurSellRec As New CPMSDetail, lCount As Integer, lBuyDated As Long
        Dim objPrevRecList As New Collection, objCurCopyRec As New CPMSDetail, sProjector As String
        Dim lSellPrice As Double, lBuyPrice As Double
        Dim dblTarget As Double, lTotalCostValue As Double, lTotalMarketValue As Double
        Dim lTotalRealisedPL As Double, lTotalUnrealizedPL As Double, sPLPeriod As String
        Dim objProxyHoldings As New Collection

        ' 1. Clear sort properties 
        lvPM.ListViewItemSorter = Nothing

        ' 2. nullify quantity
        lCurdate = 0
        lBuyDate = 0
        lTotalCostValue = 0
        lTotalMarketValue = 0
        lTotalRealisedPL = 0
        lTotalUnrealizedPL = 0
        ' True means no group has been seen yet, so the first group break only records the new
        ' group instead of printing an empty one.
        bAddLine = True

        ' 3. clear current list
        lvPM.Items.Clear()

        ' 3.a Check if options or futures or not
        If cboPortfolio.SelectedValue Is Nothing Then
            ' Leaves early with the list already cleared; the total labels keep their earlier text
            ' and PMM is not called on this path.
            Exit Sub
        End If
        Dim bLongPosition As Boolean, bHoldings As Boolean, bStopLossHit As Boolean, bTargetHit As Boolean
        Dim objPortfolio As New CPMSMaster
        objPortfolio.sPortfolioID = cboPortfolio.SelectedValue.ToString
        ' Loads the portfolio flags read below (options, intraday, futures) from the selected ID.
        objPortfolio.PopulateFromID()
        ' bPortIsOptions is kept on the form and decides, row by row, which columns show "NA"
        ' instead of computed values.
        bPortIsOptions = IIf(objPortfolio.sOptionsPortfolio = "1", True, False)
        ' For options portfolios these three commands are disabled; for any other portfolio they
        ' are re-enabled, since the same form instance is refilled when the selection changes.
        If bPortIsOptions = True Then
            cmdSetSLTarget.Enabled = False
            cmdOpen.Enabled = False
            cmdOpenAll.Enabled = False
        Else
            cmdSetSLTarget.Enabled = True
            cmdOpen.Enabled = True
            cmdOpenAll.Enabled = True
        End If
        ' If intraday portfolio, do not show SL and Target button
        If objPortfolio.sIntraday = "1" Then
            cmdSetSLTarget.Visible = False
        End If
        ' Change form caption
        If objPortfolio.sIntraday <> "1" Then
            If bPortIsOptions Then
                Me.Text = "Portfolio Management Tracker : Option"
            Else
                If objPortfolio.sFuturesPortfolio = "1" Then
                    Me.Text = "Portfolio Management Tracker : Futures"
                Else
                    Me.Text = "Portfolio Management Tracker : Investment"
                End If
            End If
        End If
        objPortfolio = Nothing

        ' 4. Populate from TPMSDetail
        If cboPortfolio.Items.Count > 0 Then
            If cboPortfolio.SelectedValue.ToString <> "" Then
                ' The ORDER BY is what makes grouping work: all rows of one symbol and file path
                ' are adjacent and come in date then SerID order, which is the order the FIFO
                ' matching below relies on. Val turns the selected value into a number, so
                ' non-numeric text becomes 0.
                sSQL = "SELECT * FROM TPMSDetail Where PortfolioID = " & Val(cboPortfolio.SelectedValue.ToString) & " ORDER BY Symbol, FilePath, ActionDate, SerID"
                rsData = BELRATO.OleDBLibrary.GetDataReader(sSQL, Main.gsConStr)
                While rsData.Read()
                    psCurCompany = New CPMSDetail
                    psCurCompany.PopulateFromDataReader(rsData)
                    ' A group break is detected by comparing the stored symbol and path with the
                    ' row just read. The very first row always breaks, because both stored values
                    ' start empty.
                    If Trim(sDisplaySymbol) <> psCurCompany.sSymbol Or Trim(sFilePath) <> psCurCompany.sFilePath Then
                        'Printout the company level
                        If bAddLine = True Then
                            ' Only the first break takes this branch; every later break first
                            ' prints the group that has just ended.
                            bAddLine = False
                        Else
                            lOpenQty = 0
                            lTotalBuyQty = 0
                            lTotalSellQty = 0
                            sAvgPrice = ""
                            lBuyDated = 0
                            sPLPeriod = ""
                            ' The current price comes back as text and is fed through Val wherever
                            ' it is used. sProjector is not assigned anywhere else in this
                            ' routine, so any text it shows in the row label comes from this call.
                            sCurPrice = Main.GetPrevClose(sFilePath, sDisplaySymbol, sProjector)
                            ' Decide whether Stop Loss hit or Target hit
                            bStopLossHit = False
                            bTargetHit = False
                            ' Totals the group. Every record adds its sPLForPeriod to realised
                            ' P/L. Only records not marked complete add their open quantity, which
                            ' is the absolute difference of buy and sell quantities, and add price
                            ' times open quantity to a running sum. Example: a buy of 10 at net
                            ' 100 with 4 already sold adds 6 and 600.
                            For Each objCurCopyRec In objProxyHoldings
                                If objCurCopyRec.StopLossTriggered(Val(sCurPrice)) Then bStopLossHit = True
                                If objCurCopyRec.TargetReached(Val(sCurPrice)) Then bTargetHit = True
                                If Not objCurCopyRec.bTransComplete Then
                                    lCurdate = lCurdate + 1
                                    ' Open quantity is always added as a positive number, so long
                                    ' and short remainders both raise lOpenQty; the direction
                                    ' comes from lTotalBuyQty and lTotalSellQty.
                                    lOpenQty = lOpenQty + Math.Abs(Val(objCurCopyRec.sBuyQty) - Val(objCurCopyRec.sSellQty))
                                    If objCurCopyRec.sActionType = "1" Then
                                        lTotalBuyQty = lTotalBuyQty + Val(objCurCopyRec.sBuyQty)
                                        sAvgPrice = Val(sAvgPrice) + Val(objCurCopyRec.sBuyPrice) * Math.Abs(Val(objCurCopyRec.sBuyQty) - Val(objCurCopyRec.sSellQty))
                                    Else
                                        lTotalSellQty = lTotalSellQty + Val(objCurCopyRec.sSellQty)
                                        sAvgPrice = Val(sAvgPrice) + Val(objCurCopyRec.sSellPrice) * Math.Abs(Val(objCurCopyRec.sBuyQty) - Val(objCurCopyRec.sSellQty))
                                    End If
                                    sPLPeriod = Val(sPLPeriod) + Val(objCurCopyRec.sPLForPeriod)
                                Else
                                    sPLPeriod = Val(sPLPeriod) + Val(objCurCopyRec.sPLForPeriod)
                                End If
                            Next
                            ' A group with any open quantity is always shown. A fully closed group
                            ' is shown only when chkHideClosedPositions is unchecked.
                            bHoldings = False
                            If lOpenQty <> 0 Then
                                bHoldings = True
                            Else
                                If chkHideClosedPositions.Checked = True Then ' if not closed hence open
                                    bHoldings = False
                                Else
                                    bHoldings = True
                                End If
                            End If
                            If bHoldings = True Then
                                If bPortIsOptions Then
                                    ' Items.Add(key, text, imageKey): the portfolio ID is the item
                                    ' key, and the image key is left empty.
                                    plitem = lvPM.Items.Add(sPortfolioID, sDisplaySymbol, "")
                                Else
                                    ' Example label: with sProjector "P", symbol "ABC" and a file
                                    ' path under Main.gsMainPath, the text is "P (ABC) - "
                                    ' followed by the path with that prefix removed.
                                    plitem = lvPM.Items.Add(sPortfolioID, sProjector & " (" & sDisplaySymbol & ") - " & Replace(sFilePath, Main.gsMainPath, ""), "")
                                End If
                                ' Stores path and symbol joined by "^" so the row can be traced
                                ' back to its group without parsing the display text.
                                plitem.Tag = sFilePath & "^" & sDisplaySymbol
                                ' A row is long only when the buy quantities of its open records
                                ' exceed their sell quantities; equal totals are treated as short.
                                If lTotalBuyQty > lTotalSellQty Then
                                    bLongPosition = True
                                Else
                                    bLongPosition = False
                                End If
                                ' Without this, each subitem's own ForeColor would be ignored and
                                ' the item's style would apply to the whole row.
                                plitem.UseItemStyleForSubItems = False
                                ' Subitems are added by position, so each Add here must stay in
                                ' the same order as the col... column indices used to recolour and
                                ' read them later. A short quantity is shown with a leading "-"
                                ' and in red.
                                If bLongPosition = True Or lOpenQty = 0 Then
                                    plitem.SubItems.Add(lOpenQty)
                                    plitem.SubItems(colQty.Index).ForeColor = Color.Black
                                Else
                                    plitem.SubItems.Add("-" & lOpenQty)
                                    plitem.SubItems(colQty.Index).ForeColor = Color.Red
                                End If
                                If lOpenQty > 0 Then
                                    ' Turns the price-times-quantity sum into a weighted average.
                                    ' Example: 6 open at 100 and 4 open at 110 give (600 + 440) /
                                    ' 10 = 104.00. With no open quantity the sum stays "" and Val
                                    ' makes it 0.00.
                                    sAvgPrice = Val(sAvgPrice) / lOpenQty
                                End If
                                ' The average is rounded to two decimals here, and every later
                                ' column and total uses this rounded figure.
                                sAvgPrice = Format(Val(sAvgPrice), "0.00")
                                plitem.SubItems.Add(sAvgPrice)
                                If bPortIsOptions Then
                                    plitem.SubItems.Add("NA")
                                Else
                                    plitem.SubItems.Add(sCurPrice)

                                End If
                                If lOpenQty > 0 Then
                                    If bLongPosition Then
                                        ' Percent change is measured in the position's favour.
                                        ' Long: (current - average); short: (average - current).
                                        ' It is then divided by the average and multiplied by 100.
                                        ' Example: long, average 104, current 110 gives 5.77.
                                        dblTarget = Val(sCurPrice) - Val(sAvgPrice)
                                    Else
                                        dblTarget = Val(sAvgPrice) - Val(sCurPrice)
                                    End If
                                    ' A zero average would mean dividing by zero, so in that case
                                    ' the raw price difference is left in dblTarget.
                                    If Val(sAvgPrice) > 0 Then
                                        dblTarget = (100 * dblTarget) / Val(sAvgPrice)
                                    End If
                                Else
                                    dblTarget = 0
                                End If
                                If bPortIsOptions Then
                                    plitem.SubItems.Add("NA")
                                Else
                                    plitem.SubItems.Add(Format(dblTarget, "0.00"))
                                    If dblTarget < 0 Then
                                        plitem.SubItems(colPChange.Index).ForeColor = Color.Red
                                        ' Replaces the formatted text with an explicit "-" and the
                                        ' absolute value so the negative case is shown in red with
                                        ' a consistent layout.
                                        plitem.SubItems(colPChange.Index).Text = "-" & Format(Math.Abs(dblTarget), "0.00")
                                    End If
                                End If
                                If bLongPosition Or lOpenQty = 0 Then
                                    ' The cost column carries a "-" for shorts, but
                                    ' lTotalCostValue below adds the unsigned quantity times
                                    ' average, so short and long costs both raise the total.
                                    plitem.SubItems.Add(Format(lOpenQty * Val(sAvgPrice), "0.00"))
                                Else
                                    plitem.SubItems.Add("-" & Format(lOpenQty * Val(sAvgPrice), "0.00"))
                                End If
                                lTotalCostValue = lTotalCostValue + (lOpenQty * Val(sAvgPrice))
                                If bPortIsOptions Then
                                    plitem.SubItems.Add("NA")
                                Else
                                    plitem.SubItems.Add(Format(lOpenQty * Val(sCurPrice), "0.00"))
                                End If
                                ' This total adds quantity times current price for every shown
                                ' row, including options rows whose cell shows "NA".
                                lTotalMarketValue = lTotalMarketValue + (lOpenQty * Val(sCurPrice))
                                ' Realised P/L
                                plitem.SubItems.Add(Format(Val(sPLPeriod), "0.00"))
                                lTotalRealisedPL = lTotalRealisedPL + Val(sPLPeriod)
                                If Val(sPLPeriod) < 0 Then
                                    plitem.SubItems(colRealisedPL.Index).ForeColor = Color.Red
                                    plitem.SubItems(colRealisedPL.Index).Text = "-" & Format(Math.Abs(Val(sPLPeriod)), "0.00")
                                End If
                                If bPortIsOptions Then
                                    plitem.SubItems.Add("NA")
                                Else
                                    ' Unrealised P/L
                                    If bLongPosition Then
                                        ' Long unrealised P/L is open quantity times (current -
                                        ' average). Example: 10 at average 104, current 110 gives
                                        ' 60.00.
                                        plitem.SubItems.Add(Format(lOpenQty * (Val(sCurPrice) - Val(sAvgPrice)), "0.00"))
                                        If lOpenQty * (Val(sCurPrice) - Val(sAvgPrice)) < 0 Then
                                            plitem.SubItems(colUnrealisedPL.Index).ForeColor = Color.Red
                                            plitem.SubItems(colUnrealisedPL.Index).Text = "-" & Format(Math.Abs(lOpenQty * (Val(sCurPrice) - Val(sAvgPrice))), "0.00")
                                        End If
                                        lTotalUnrealizedPL = lTotalUnrealizedPL + (lOpenQty * (Val(sCurPrice) - Val(sAvgPrice)))
                                    Else
                                        ' Short unrealised P/L is open quantity times (average -
                                        ' current). The red test checks current - average > 0,
                                        ' which is exactly when this value is negative.
                                        plitem.SubItems.Add(Format(lOpenQty * (Val(sAvgPrice) - Val(sCurPrice)), "0.00"))
                                        If lOpenQty * (Val(sCurPrice) - Val(sAvgPrice)) > 0 Then
                                            plitem.SubItems(colUnrealisedPL.Index).ForeColor = Color.Red
                                            plitem.SubItems(colUnrealisedPL.Index).Text = "-" & Format(Math.Abs(lOpenQty * (Val(sAvgPrice) - Val(sCurPrice))), "0.00")
                                        End If
                                        lTotalUnrealizedPL = lTotalUnrealizedPL + (lOpenQty * (Val(sAvgPrice) - Val(sCurPrice)))
                                    End If
                                End If
                                ' Fills the next positional column before the symbol. Its
                                ' position, not its text, is what keeps colSym and the later
                                ' columns aligned.
                                plitem.SubItems.Add("-0-") ' sl
                                plitem.SubItems.Add(sDisplaySymbol)
                                ' The symbol is read back from the cell just added at
                                ' colSym.Index. The stop loss, target, unused capital, type and SL
                                ' portfolio shown below are the values held after this call.
                                General.GetFromSLTable(cboPortfolio.SelectedValue.ToString, plitem.SubItems(colSym.Index).Text, sFilePath, dblStopLoss, dblSLTarget, sUnusedCapital, sTransType, sSLPortfolioID)
                                If bPortIsOptions Then
                                    ' Options rows still add six cells so that the "To be done"
                                    ' and final cells land at the same positions as in other rows.
                                    plitem.SubItems.Add("NA") ' Sl 
                                    plitem.SubItems.Add("NA") ' Target
                                    plitem.SubItems.Add("NA") ' Unused Capital
                                    plitem.SubItems.Add("") ' framq
                                    plitem.SubItems.Add("")
                                    plitem.SubItems.Add("")
                                Else
                                    plitem.SubItems.Add(Format(dblStopLoss, "0.00"))
                                    plitem.SubItems.Add(Format(dblSLTarget, "0.00"))
                                    plitem.SubItems.Add(sUnusedCapital)
                                    ' Maps the stored type code: "D" shows Daily, "W" shows
                                    ' Weekly, and anything else shows blank.
                                    If sTransType = "D" Then
                                        plitem.SubItems.Add("Daily")
                                    ElseIf sTransType = "W" Then
                                        plitem.SubItems.Add("Weekly")
                                    Else
                                        plitem.SubItems.Add("")
                                    End If
                                    plitem.SubItems.Add(sSLPortfolioID)
                                    ' The row icon is set only for non-options rows, after all
                                    ' stop loss and target cells exist.
                                    SetListIcon(plitem)
                                End If
                                ' These trailing cells are placeholders. The reward-risk pass at
                                ' the end writes by colReward.Index, so whatever text sits in that
                                ' column here is overwritten.
                                plitem.SubItems.Add("To be done")
                                plitem.SubItems.Add("")

                                ' Runs after each printed row, so the selection is reset to the
                                ' first item repeatedly while the list grows.
                                lvPM.Focus()
                                BELRATO.ListViewLibrary.SelectFirstItemInListView(lvPM)

                            End If
                        End If
                        ' Starts the new group: stores its key and gives it fresh record objects
                        ' and collections so no record object is shared between groups.
                        sDisplaySymbol = psCurCompany.sSymbol
                        sFilePath = psCurCompany.sFilePath
                        lCurdate = 0
                        lBuyDate = 0
                        objCurBuyRec = New CPMSDetail
                        objCurCopyRec = New CPMSDetail
                        objCurSellRec = New CPMSDetail
                        objPrevRecList = New Collection
                        objProxyHoldings = New Collection
                        sPLPeriod = ""
                        sPortfolioID = ""
                        ' The portfolio ID of the group's first row is the key passed to Items.Add
                        ' when this group is printed.
                        sPortfolioID = psCurCompany.sPortfolioID
                        If psCurCompany.sActionType = "1" Then ' Means a buy
                            objCurBuyRec.PopulateFromDataReader(rsData)
                            objCurBuyRec.sBuyQty = objCurBuyRec.sQuantity
                            ' Net buy price per unit is rate plus all charges divided by quantity.
                            ' Example: rate 100, charges totalling 20, quantity 10 give 102.
                            objCurBuyRec.sBuyPrice = Val(objCurBuyRec.sRate) + (Val(objCurBuyRec.sTransCharges) + Val(objCurBuyRec.sStampCharges) + Val(objCurBuyRec.sServiceTax) + Val(objCurBuyRec.sBrokerage) + Val(objCurBuyRec.sSTT) + Val(objCurBuyRec.sOtherTaxes)) / Val(objCurBuyRec.sQuantity)
                            objPrevRecList.Add(objCurBuyRec)
                            ' The group's first record is stored as open with no matching, because
                            ' nothing earlier in the group exists to close.
                            objProxyHoldings.Add(objCurBuyRec)
                        Else
                            objCurSellRec.PopulateFromDataReader(rsData)
                            objCurSellRec.sSellQty = objCurSellRec.sQuantity
                            ' Net sell price per unit is rate minus charges per unit. Example:
                            ' rate 110, charges totalling 20, quantity 10 give 108.
                            objCurSellRec.sSellPrice = Val(objCurSellRec.sRate) - (Val(objCurSellRec.sTransCharges) + Val(objCurSellRec.sStampCharges) + Val(objCurSellRec.sServiceTax) + Val(objCurSellRec.sBrokerage) + Val(objCurSellRec.sSTT) + Val(objCurSellRec.sOtherTaxes)) / Val(objCurSellRec.sQuantity)
                            objProxyHoldings.Add(objCurSellRec)
                        End If
                    Else
                        ' A later buy in the same group. It first closes open short (sell) records
                        ' oldest first, and only any remaining quantity becomes a new long record.
                        If psCurCompany.sActionType = "1" Then
                            objCurBuyRec = New CPMSDetail
                            objCurBuyRec.PopulateFromDataReader(rsData)
                            objCurBuyRec.sBuyQty = objCurBuyRec.sQuantity
                            objCurBuyRec.sBuyPrice = Val(objCurBuyRec.sRate) + (Val(objCurBuyRec.sTransCharges) + Val(objCurBuyRec.sStampCharges) + Val(objCurBuyRec.sServiceTax) + Val(objCurBuyRec.sBrokerage) + Val(objCurBuyRec.sSTT) + Val(objCurBuyRec.sOtherTaxes)) / Val(objCurBuyRec.sQuantity)
                            objPrevRecList.Add(objCurBuyRec)
                            sPLPeriod = ""
                            lOpenQty = 0
                            ' Despite its name, lTotalSellQty here holds the part of the incoming
                            ' buy still left to match, and it shrinks as sells are closed.
                            lTotalSellQty = Val(psCurCompany.sQuantity)
                            For lCount = 1 To objProxyHoldings.Count
                                ' Only sell records (type 2) that are not complete are matched,
                                ' and only while some buy quantity remains. Records are visited in
                                ' insertion order, which follows the query's date order.
                                If Val(objProxyHoldings(lCount).sActionType) = 2 And Val(lTotalSellQty) > 0 And objProxyHoldings(lCount).bTransComplete = False Then
                                    lOpenQty = Math.Abs(Val(objProxyHoldings(lCount).sBuyQty) - Val(objProxyHoldings(lCount).sSellQty))
                                    ' The buy covers this sell completely. P/L is open quantity
                                    ' times (sell net price - buy net price). Example: 10 short at
                                    ' 98, buy net 96 gives 20, and the sell is marked complete.
                                    If Val(lTotalSellQty) > lOpenQty Then
                                        lBuyPrice = Val(psCurCompany.sRate) + (Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity)
                                        lSellPrice = Val(objProxyHoldings(lCount).sSellPrice)
                                        objProxyHoldings(lCount).sBuyPrice = CStr(lBuyPrice)
                                        sPLPeriod = Val(sPLPeriod) + (lOpenQty * (Val(objProxyHoldings(lCount).sSellPrice) - (Val(psCurCompany.sRate) + (Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity))))
                                        objProxyHoldings(lCount).sPLForPeriod = Val(objProxyHoldings(lCount).sPLForPeriod) + (lOpenQty * (Val(objProxyHoldings(lCount).sSellPrice) - (Val(psCurCompany.sRate) + (Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity))))
                                        lTotalSellQty = lTotalSellQty - lOpenQty
                                        ' Raising sBuyQty by the matched amount brings the
                                        ' record's open quantity, |buy - sell|, to zero, and the
                                        ' complete flag takes it out of the later totals.
                                        objProxyHoldings(lCount).sBuyQty = Val(objProxyHoldings(lCount).sBuyQty) + lOpenQty
                                        objProxyHoldings(lCount).sQuantity = "0"
                                        objProxyHoldings(lCount).bTransComplete = True
                                    Else
                                        lBuyPrice = Val(psCurCompany.sRate) + (Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity)
                                        lSellPrice = Val(objProxyHoldings(lCount).sSellPrice)
                                        objProxyHoldings(lCount).sBuyPrice = CStr(lBuyPrice)
                                        sPLPeriod = Val(sPLPeriod) + (Val(lTotalSellQty) * (Val(objProxyHoldings(lCount).sSellPrice) - ((Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sRate) - (Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity)))))
                                        ' The matched part's P/L is remaining quantity times (sell
                                        ' net price - buy net price), added to what the record
                                        ' already carries.
                                        objProxyHoldings(lCount).sPLForPeriod = Val(objProxyHoldings(lCount).sPLForPeriod) + lTotalSellQty * (Val(objProxyHoldings(lCount).sSellPrice) - (Val(psCurCompany.sRate) + (Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity)))
                                        objProxyHoldings(lCount).sQuantity = Val(objProxyHoldings(lCount).sQuantity) - lTotalSellQty
                                        objProxyHoldings(lCount).sBuyQty = Val(objProxyHoldings(lCount).sBuyQty) + lTotalSellQty
                                        lTotalSellQty = 0
                                    End If

                                End If
                            Next
                            ' Any unmatched part of the buy is stored as a new open long record
                            ' whose sBuyQty is only that leftover. Example: buying 15 against 10
                            ' short leaves a record with sBuyQty 5.
                            If lTotalSellQty > 0 Then
                                objCurBuyRec.sBuyQty = lTotalSellQty
                                objProxyHoldings.Add(objCurBuyRec)
                            End If
                        Else
                            ' A later sell in the same group mirrors the buy case: it closes open
                            ' buy records oldest first, and any leftover becomes a new short
                            ' record.
                            objCurSellRec = New CPMSDetail
                            objCurSellRec.PopulateFromDataReader(rsData)
                            objCurSellRec.sSellQty = objCurSellRec.sQuantity
                            objCurSellRec.sSellPrice = Val(objCurSellRec.sRate) - (Val(objCurSellRec.sTransCharges) + Val(objCurSellRec.sStampCharges) + Val(objCurSellRec.sServiceTax) + Val(objCurSellRec.sBrokerage) + Val(objCurSellRec.sSTT) + Val(objCurSellRec.sOtherTaxes)) / Val(objCurSellRec.sQuantity)
                            sPLPeriod = ""
                            lOpenQty = 0
                            lTotalSellQty = Val(psCurCompany.sQuantity)
                            For lCount = 1 To objProxyHoldings.Count
                                ' Only buy records (type 1) that are not complete and still have
                                ' quantity to match are considered.
                                If Val(objProxyHoldings(lCount).sActionType) = 1 And Val(lTotalSellQty) > 0 And objProxyHoldings(lCount).bTransComplete = False Then
                                    lOpenQty = Math.Abs(Val(objProxyHoldings(lCount).sBuyQty) - Val(objProxyHoldings(lCount).sSellQty))
                                    ' The sell covers this buy completely. P/L is open quantity
                                    ' times (sell net price - the buy's stored net price).
                                    ' Example: 4 open at 102, sell net 108 gives 24.
                                    If Val(lTotalSellQty) > lOpenQty Then
                                        lBuyPrice = Val(objProxyHoldings(lCount).sBuyPrice)
                                        lSellPrice = Val(psCurCompany.sRate) - (Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity)
                                        objProxyHoldings(lCount).sSellPrice = CStr(lSellPrice)
                                        sPLPeriod = Val(sPLPeriod) + (lOpenQty * ((Val(psCurCompany.sRate) - ((Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity))) - Val(objProxyHoldings(lCount).sBuyPrice)))
                                        objProxyHoldings(lCount).sPLForPeriod = Val(objProxyHoldings(lCount).sPLForPeriod) + (lOpenQty * ((Val(psCurCompany.sRate) - ((Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity))) - Val(objProxyHoldings(lCount).sBuyPrice)))
                                        lTotalSellQty = lTotalSellQty - lOpenQty
                                        ' Adding the matched quantity to sSellQty brings |buy -
                                        ' sell| to zero for this record.
                                        objProxyHoldings(lCount).sSellQty = Val(objProxyHoldings(lCount).sSellQty) + lOpenQty
                                        objProxyHoldings(lCount).sQuantity = "0"
                                        objProxyHoldings(lCount).bTransComplete = True
                                    Else
                                        lBuyPrice = Val(objProxyHoldings(lCount).sBuyPrice)
                                        lSellPrice = Val(psCurCompany.sRate) - (Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity)
                                        objProxyHoldings(lCount).sSellPrice = CStr(lSellPrice)
                                        sPLPeriod = Val(sPLPeriod) + (Val(lTotalSellQty) * ((Val(psCurCompany.sRate) - ((Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity))) - Val(objProxyHoldings(lCount).sBuyPrice)))
                                        objProxyHoldings(lCount).sPLForPeriod = Val(objProxyHoldings(lCount).sPLForPeriod) + (Val(lTotalSellQty) * ((Val(psCurCompany.sRate) - ((Val(psCurCompany.sTransCharges) + Val(psCurCompany.sStampCharges) + Val(psCurCompany.sServiceTax) + Val(psCurCompany.sSTT) + Val(psCurCompany.sOtherTaxes) + Val(psCurCompany.sBrokerage)) / Val(psCurCompany.sQuantity))) - Val(objProxyHoldings(lCount).sBuyPrice)))
                                        objProxyHoldings(lCount).sQuantity = Val(objProxyHoldings(lCount).sQuantity) - lTotalSellQty
                                        objProxyHoldings(lCount).sSellQty = Val(objProxyHoldings(lCount).sSellQty) + lTotalSellQty
                                        lTotalSellQty = 0
                                    End If

                                End If
                            Next
                            ' The leftover sell becomes an open short record whose sSellQty is
                            ' only the unmatched part.
                            If lTotalSellQty > 0 Then
                                objCurSellRec.sSellQty = lTotalSellQty
                                objProxyHoldings.Add(objCurSellRec)
                            End If
                        End If
                    End If
                End While
                ' The reader is closed before the last group is printed, since printing that group
                ' needs only the collected records.
                rsData.Close()
                ' Have to copy the last file record here
                If bAddLine = False Then
                    lOpenQty = 0
                    lTotalBuyQty = 0
                    lTotalSellQty = 0
                    sAvgPrice = ""
                    lBuyDated = 0
                    sPLPeriod = ""
                    ' Same price lookup as for earlier groups, using the last group's path and
                    ' symbol.
                    sCurPrice = Main.GetPrevClose(sFilePath, sDisplaySymbol, sProjector)

                    bStopLossHit = False
                    bTargetHit = False
                    ' Totals the last group's records exactly as for earlier groups: every record
                    ' adds realised P/L, and only incomplete ones add open quantity and
                    ' price-weighted sums.
                    For Each objCurCopyRec In objProxyHoldings
                        If objCurCopyRec.StopLossTriggered(Val(sCurPrice)) Then bStopLossHit = True
                        If objCurCopyRec.TargetReached(Val(sCurPrice)) Then bTargetHit = True
                        If Not objCurCopyRec.bTransComplete Then
                            lCurdate = lCurdate + 1
                            lOpenQty = lOpenQty + Math.Abs(Val(objCurCopyRec.sBuyQty) - Val(objCurCopyRec.sSellQty))
                            If objCurCopyRec.sActionType = "1" Then
                                lTotalBuyQty = lTotalBuyQty + Val(objCurCopyRec.sBuyQty)
                                sAvgPrice = Val(sAvgPrice) + Val(objCurCopyRec.sBuyPrice) * Math.Abs(Val(objCurCopyRec.sBuyQty) - Val(objCurCopyRec.sSellQty))
                            Else
                                lTotalSellQty = lTotalSellQty + Val(objCurCopyRec.sSellQty)
                                sAvgPrice = Val(sAvgPrice) + Val(objCurCopyRec.sSellPrice) * Math.Abs(Val(objCurCopyRec.sBuyQty) - Val(objCurCopyRec.sSellQty))
                            End If
                            sPLPeriod = Val(sPLPeriod) + Val(objCurCopyRec.sPLForPeriod)
                        Else
                            sPLPeriod = Val(sPLPeriod) + Val(objCurCopyRec.sPLForPeriod)
                        End If
                    Next

                    ' The last group follows the same rule: shown if anything is open, otherwise
                    ' only when closed positions are not hidden.
                    bHoldings = False
                    If lOpenQty <> 0 Then
                        bHoldings = True
                    Else
                        If chkHideClosedPositions.Checked = True Then ' if not closed hence open
                            bHoldings = False
                        Else
                            bHoldings = True
                        End If
                    End If
                    If bHoldings = True Then
                        If bPortIsOptions Then
                            plitem = lvPM.Items.Add(sPortfolioID, sDisplaySymbol, "")
                        Else

                            plitem = lvPM.Items.Add(sPortfolioID, sProjector & " (" & sDisplaySymbol & ") - " & Replace(sFilePath, Main.gsMainPath, ""), "")
                        End If
                        plitem.Tag = sFilePath & "^" & sDisplaySymbol
                        ' Long or short is decided as for earlier groups, so equal buy and sell
                        ' totals count as short here too.
                        If lTotalBuyQty > lTotalSellQty Then
                            bLongPosition = True
                        Else
                            bLongPosition = False
                        End If
                        plitem.UseItemStyleForSubItems = False
                        If bLongPosition = True Or lOpenQty = 0 Then
                            plitem.SubItems.Add(lOpenQty)
                            plitem.SubItems(colQty.Index).ForeColor = Color.Black
                        Else
                            plitem.SubItems.Add("-" & lOpenQty)
                            plitem.SubItems(colQty.Index).ForeColor = Color.Red
                        End If
                        If lOpenQty > 0 Then
                            ' Weighted average of open records, then rounded to two decimals, as
                            ' for earlier groups.
                            sAvgPrice = Val(sAvgPrice) / lOpenQty
                        End If
                        sAvgPrice = Format(Val(sAvgPrice), "0.00")
                        plitem.SubItems.Add(sAvgPrice)
                        If bPortIsOptions Then
                            plitem.SubItems.Add("NA")
                        Else
                            plitem.SubItems.Add(sCurPrice)
                        End If
                        ' Percent change is measured in the position's favour and divided by the
                        ' rounded average when that average is positive.
                        If lOpenQty > 0 Then
                            If bLongPosition Then
                                dblTarget = Val(sCurPrice) - Val(sAvgPrice)
                            Else
                                dblTarget = Val(sAvgPrice) - Val(sCurPrice)
                            End If
                            If Val(sAvgPrice) > 0 Then
                                dblTarget = (100 * dblTarget) / Val(sAvgPrice)
                            End If
                        Else
                            dblTarget = 0
                        End If
                        If bPortIsOptions Then
                            plitem.SubItems.Add("NA")
                        Else
                            plitem.SubItems.Add(Format(dblTarget, "0.00"))
                            If dblTarget < 0 Then
                                plitem.SubItems(colPChange.Index).ForeColor = Color.Red
                                plitem.SubItems(colPChange.Index).Text = "-" & Format(Math.Abs(dblTarget), "0.00")
                            End If
                        End If
                        If bLongPosition Or lOpenQty = 0 Then
                            plitem.SubItems.Add(Format(lOpenQty * Val(sAvgPrice), "0.00"))
                        Else
                            plitem.SubItems.Add("-" & Format(lOpenQty * Val(sAvgPrice), "0.00"))
                        End If
                        ' Adds to the same running totals as the in-loop rows, so the labels below
                        ' cover every printed row.
                        lTotalCostValue = lTotalCostValue + (lOpenQty * Val(sAvgPrice))
                        If bPortIsOptions Then
                            plitem.SubItems.Add("NA")
                        Else
                            plitem.SubItems.Add(Format(lOpenQty * Val(sCurPrice), "0.00"))
                        End If
                        lTotalMarketValue = lTotalMarketValue + (lOpenQty * Val(sCurPrice))
                        ' Realised P/L
                        plitem.SubItems.Add(Format(Val(sPLPeriod), "0.00"))
                        lTotalRealisedPL = lTotalRealisedPL + Val(sPLPeriod)
                        If Val(sPLPeriod) < 0 Then
                            plitem.SubItems(colRealisedPL.Index).ForeColor = Color.Red
                            plitem.SubItems(colRealisedPL.Index).Text = "-" & Format(Math.Abs(Val(sPLPeriod)), "0.00")
                        End If
                        If bPortIsOptions Then
                            plitem.SubItems.Add("NA")
                        Else
                            ' Unrealised P/L
                            If bLongPosition Then
                                plitem.SubItems.Add(Format(lOpenQty * (Val(sCurPrice) - Val(sAvgPrice)), "0.00"))
                                If lOpenQty * (Val(sCurPrice) - Val(sAvgPrice)) < 0 Then
                                    plitem.SubItems(colUnrealisedPL.Index).ForeColor = Color.Red
                                    plitem.SubItems(colUnrealisedPL.Index).Text = "-" & Format(Math.Abs(lOpenQty * (Val(sCurPrice) - Val(sAvgPrice))), "0.00")
                                End If
                                lTotalUnrealizedPL = lTotalUnrealizedPL + (lOpenQty * (Val(sCurPrice) - Val(sAvgPrice)))
                            Else
                                plitem.SubItems.Add(Format(lOpenQty * (Val(sAvgPrice) - Val(sCurPrice)), "0.00"))
                                If lOpenQty * (Val(sCurPrice) - Val(sAvgPrice)) > 0 Then
                                    plitem.SubItems(colUnrealisedPL.Index).ForeColor = Color.Red
                                    plitem.SubItems(colUnrealisedPL.Index).Text = "-" & Format(Math.Abs(lOpenQty * (Val(sAvgPrice) - Val(sCurPrice))), "0.00")
                                End If
                                lTotalUnrealizedPL = lTotalUnrealizedPL + (lOpenQty * (Val(sAvgPrice) - Val(sCurPrice)))
                            End If
                        End If
                        plitem.SubItems.Add("-0-") ' sl
                        plitem.SubItems.Add(sDisplaySymbol)
                        ' Looks up the stored stop loss data for the last group using the symbol
                        ' cell just added.
                        General.GetFromSLTable(cboPortfolio.SelectedValue.ToString, plitem.SubItems(colSym.Index).Text, sFilePath, dblStopLoss, dblSLTarget, sUnusedCapital, sTransType, sSLPortfolioID)
                        ' Options rows are padded with six cells to keep later column positions
                        ' aligned.
                        If bPortIsOptions Then
                            plitem.SubItems.Add("NA") ' Sl 
                            plitem.SubItems.Add("NA") ' Target
                            plitem.SubItems.Add("NA") ' Unused Capital
                            plitem.SubItems.Add("") ' framq
                            plitem.SubItems.Add("")
                            plitem.SubItems.Add("")
                        Else
                            plitem.SubItems.Add(Format(dblStopLoss, "0.00"))
                            plitem.SubItems.Add(Format(dblSLTarget, "0.00"))
                            plitem.SubItems.Add(sUnusedCapital)
                            If sTransType = "D" Then
                                plitem.SubItems.Add("Daily")
                            ElseIf sTransType = "W" Then
                                plitem.SubItems.Add("Weekly")
                            Else
                                plitem.SubItems.Add("")
                            End If
                            plitem.SubItems.Add(sSLPortfolioID)
                            SetListIcon(plitem)
                        End If
                        plitem.SubItems.Add("To be done")
                        plitem.SubItems.Add("")
                        lvPM.Focus()
                        BELRATO.ListViewLibrary.SelectFirstItemInListView(lvPM)
                    End If
                End If
                ' The totals are written only when the portfolio list has a non-empty selection;
                ' otherwise these labels keep their earlier text.
                lblValueCostTotal.Text = Format(lTotalCostValue, "0.00")
                lblValueMarketTotal.Text = Format(lTotalMarketValue, "0.00")
                lblRealisedPLTotal.Text = Format(lTotalRealisedPL, "0.00")
                If lTotalRealisedPL < 0 Then
                    lblRealisedPLTotal.ForeColor = Color.Red
                    lblRealisedPLTotal.Text = "-" & Format(Math.Abs(lTotalRealisedPL), "0.00")
                Else
                    lblRealisedPLTotal.ForeColor = Color.Black
                End If
                ' The percentage is the absolute unrealised P/L over total cost; the sign is shown
                ' by the "-" prefix and the colour. Example: -50 on a cost of 1000 shows "(-5.00
                ' %)".
                lblUnrealisedPLTotal.Text = Format(lTotalUnrealizedPL, "0.00")
                lblUnrealisedPLPercent.Text = ""
                If lTotalUnrealizedPL < 0 Then
                    lblUnrealisedPLTotal.ForeColor = Color.Red
                    lblUnrealisedPLTotal.Text = "-" & Format(Math.Abs(lTotalUnrealizedPL), "0.00")
                    ' No percentage is shown when total cost is not positive, which avoids
                    ' dividing by zero.
                    If lTotalCostValue > 0 Then
                        lblUnrealisedPLPercent.ForeColor = Color.Red
                        lblUnrealisedPLPercent.Text = "(-" & Format((Math.Abs(lTotalUnrealizedPL) * 100) / lTotalCostValue, "0.00") & " %)"
                    End If
                Else
                    lblUnrealisedPLTotal.ForeColor = Color.Black
                    If lTotalCostValue > 0 Then
                        lblUnrealisedPLPercent.ForeColor = Color.Black
                        lblUnrealisedPLPercent.Text = "(" & Format((Math.Abs(lTotalUnrealizedPL) * 100) / lTotalCostValue, "0.00") & " %)"
                    End If
                End If
                ' Valuation adds realised P/L to market value. Its percentage is (unrealised +
                ' realised) times 100 over total cost. Example: 60 + 24 on a cost of 1040 gives
                ' 8.08 %.
                lblCurrentValuation.Text = Format(lTotalMarketValue + lTotalRealisedPL, "0.00")
                If lTotalCostValue <> 0 Then
                    lblCurrentValPercent.Text = "(" & Format(((lTotalUnrealizedPL + lTotalRealisedPL) * 100) / lTotalCostValue, "0.00") & " %)"
                Else
                    lblCurrentValPercent.Text = ""
                End If
            End If
        End If

        ' Reward Risk Update here
        For Each plitem In lvPM.Items
            Dim dblAvgPrice As Double, dblMySL As Double, dblMyTarget As Double
            dblAvgPrice = Val(plitem.SubItems(colAvgPrice.Index).Text)
            dblMySL = Val(plitem.SubItems(colSL.Index).Text)
            dblMyTarget = Val(plitem.SubItems(colTarget.Index).Text)
            If dblAvgPrice = 0 Or dblMySL = 0 Or dblMyTarget = 0 Then
                plitem.SubItems(colReward.Index).Text = "NA"
            Else
                ' A stop loss below the average is treated as long: reward (target - average) over
                ' risk (average - stop loss), rounded to a whole number. Example: average 100,
                ' stop loss 95, target 115 gives "1:3".
                If dblMySL < dblAvgPrice Then
                    If dblAvgPrice - dblMySL > 0 Then
                        plitem.SubItems(colReward.Index).Text = "1:" & Format((dblMyTarget - dblAvgPrice) / (dblAvgPrice - dblMySL), "0")
                    Else
                        plitem.SubItems(colReward.Index).Text = "NA"
                    End If
                Else
                    ' A stop loss above the average is treated as short: (average - target) over
                    ' (stop loss - average). Example: average 100, stop loss 104, target 92 gives
                    ' "1:2". A stop loss equal to the average shows "NA".
                    If dblMySL - dblAvgPrice > 0 Then
                        plitem.SubItems(colReward.Index).Text = "1:" & Format((dblAvgPrice - dblMyTarget) / (dblMySL - dblAvgPrice), "0")
                    Else
                        plitem.SubItems(colReward.Index).Text = "NA"
                    End If
                End If
            End If
        Next
        ' Called only after the list, totals and reward column are complete; the early exit for an
        ' empty selection skips this call.
        PMM()
    End Sub

#End Region
End Class
