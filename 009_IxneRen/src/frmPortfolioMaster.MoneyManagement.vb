' Evaluates the rows of the portfolio list view lvPM against each holding's price, stop loss,
' target and the portfolio's money management profile. SetListIcon sets a row's icon from the
' price it fetches for the row. PMM then walks every row, adds advice lines to lvPMM, and writes
' strength and tax status text back into the row. PMM reads the icon index when it labels
' strength, so it expects SetListIcon to have run on the rows first. Two small holder classes
' carry ledger data with buy and sell collections.
Imports BELRATO.LogLibrary
Imports BELRATO.OleDBLibrary
Imports BELRATO.DataLibrary
Imports BELRATO.IBLibrary
Imports BELRATO.UtilsLibrary
Imports BELRATO.DateLibrary
Imports BELRATO.JSONLibrary
Imports BELRATO.SysLibrary
Imports BELRATO.XMLLibrary
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports BELRATO.FileLibrary
Imports BELRATO.UserRightsLibrary
Imports BELRATO.EventViewerLibrary
Imports BELRATO.SendEmail
Imports BELRATO.ZerodhaLibrary
Imports BELRATO.MISCLibrary
Imports BELRATO
Imports BELRATO.BhavCopyLibrary
Imports BELRATO.GmailLibrary
Imports BELRATO.API_AIO
Imports IxneRen.clsUDFLib

Partial Public Class frmPortfolioMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the icon of one row: 0 for nothing notable, 1 for stop loss hit, 2 for target reached
    ''' and 3 for both. The Tag is split on "^", and its first part goes with the symbol to
    ''' GetPrevCloseForSecurity, which is relied on to fill dCurrentPrice and the date dDummy2.
    ''' </summary>
    Public Sub SetListIcon(ByRef li As ListViewItem)
        'Get current price
        Dim bSLTriggered As Boolean = False
        Dim bTargetAchieved As Boolean = False
        Dim dCurrentPrice As Double
        Dim dDummy2 As Date
        Dim saSplit() As String
        saSplit = li.Tag.split("^")
        GetPrevCloseForSecurity(saSplit(0), li.SubItems(colSym.Index).Text, dCurrentPrice, dDummy2)
        ' The icon is reset before the early exit, so a row without an average price always shows
        ' icon 0.
        li.ImageIndex = 0
        If Val(li.SubItems(colAvgPrice.Index).Text) <= 0 Then Exit Sub

        Dim bAnalyze As Boolean = False
        ' Full stop loss and target checks run for "Daily" rows, and for "Weekly" rows only when
        ' the fetched price date is a Friday; every other case falls to the target-only check
        ' below.
        If li.SubItems(colPeriodicity.Index).Text = "Daily" Then
            bAnalyze = True
        ElseIf li.SubItems(colPeriodicity.Index).Text = "Weekly" Then
            If dDummy2.DayOfWeek = DayOfWeek.Friday Then bAnalyze = True
        End If
        If bAnalyze Then
            ' A negative quantity is a short position, where the stop loss sits above the price
            ' and the target below. A zero quantity matches neither branch, so both flags stay
            ' False and the icon stays 0. Example: long 10 shares, SL 90, target 120, price 125
            ' gives only bTargetAchieved, so icon 2.
            If Val(li.SubItems(colQty.Index).Text) < 0 Then
                ' A stop loss or target of zero or less counts as not set and never triggers.
                If Val(li.SubItems(colSL.Index).Text) > 0 And dCurrentPrice >= Val(li.SubItems(colSL.Index).Text) Then bSLTriggered = True
                If Val(li.SubItems(colTarget.Index).Text) > 0 And dCurrentPrice <= Val(li.SubItems(colTarget.Index).Text) Then bTargetAchieved = True
            ElseIf Val(li.SubItems(colQty.Index).Text) > 0 Then
                If Val(li.SubItems(colSL.Index).Text) > 0 And dCurrentPrice <= Val(li.SubItems(colSL.Index).Text) Then bSLTriggered = True
                If Val(li.SubItems(colTarget.Index).Text) > 0 And dCurrentPrice >= Val(li.SubItems(colTarget.Index).Text) Then bTargetAchieved = True
            End If
            ' Both flags can be set together only when the stop loss and target levels overlap the
            ' price, which is shown with the separate icon 3.
            If bSLTriggered And bTargetAchieved Then
                li.ImageIndex = 3
            ElseIf bSLTriggered Then
                li.ImageIndex = 1
            ElseIf bTargetAchieved Then
                li.ImageIndex = 2
            End If
        Else
            li.ImageIndex = 0
            ' This branch compares upward for a long or zero quantity and downward for a short
            ' position.
            If Val(li.SubItems(colTarget.Index).Text) > 0 And ((Val(li.SubItems(colQty.Index).Text) >= 0 And dCurrentPrice >= Val(li.SubItems(colTarget.Index).Text)) Or (Val(li.SubItems(colQty.Index).Text) < 0 And dCurrentPrice <= Val(li.SubItems(colTarget.Index).Text))) Then
                bTargetAchieved = True
                li.ImageIndex = 2
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the advice list lvPMM for the selected portfolio and gathers the same lines into
    ''' sAdvise for one message box. Portfolio-wide limits are checked first, then per-row rules.
    ''' Each row also gets its strength and tax status text, computed from the earliest detail
    ''' record for that holding.
    ''' </summary>
    Private Sub PMM()
        Try
            ' The list is cleared before the intraday exit, so intraday portfolios end up with an
            ' empty advice list.
            lvPMM.Items.Clear()
            Dim sAdvise As String = "", sTemp As String
            Dim cMM As New CPMSMaster

            ' If no portfolio is selected, SelectedValue is Nothing and ToString throws. The outer
            ' Catch then shows that message instead of any advice.
            cMM.sPortfolioID = cboPortfolio.SelectedValue.ToString
            cMM.PopulateFromID()
            If cMM.sIntraday = "1" Then Exit Sub 'If this is an intraday portfolio then exit
            ' A TotalStocks of zero means no limit. Only rows with a nonzero quantity count as
            ' held. Example: with a limit of 5, five held rows give the "reached" text and six
            ' give the "exceeded" text.
            If Val(cMM.TotalStocks) <> 0 Then
                Dim iCount As Integer = 0
                For Each li As ListViewItem In lvPM.Items
                    If Val(li.SubItems(colQty.Index).Text) <> 0 Then
                        iCount += 1
                    End If
                Next
                If iCount >= Val(cMM.TotalStocks) Then
                    sTemp = "You have mentioned that you will hold a maximum of %N% stocks in this portfolio."
                    sTemp = sTemp.Replace("%N%", Val(cMM.TotalStocks).ToString)
                    If iCount = Val(cMM.TotalStocks) Then
                        sTemp = sTemp & " This limit has been reached. Please re-evaluate and remove a weak stock before adding new ones."
                    Else
                        sTemp = sTemp & " This limit has been exceeded. Please re-evaluate and remove a weak stock."
                    End If
                    ' Every advice line after the first goes on a new line starting with "-". The
                    ' same pattern repeats for each message below.
                    If sAdvise <> "" Then
                        sAdvise = sAdvise & vbNewLine & "-" & sTemp
                    Else
                        sAdvise = sAdvise & sTemp
                    End If
                    lvPMM.Items.Add(sTemp)
                End If
            End If

            If Val(cMM.TotalInvestment) <> 0 Then
                ' The cost total is read back from the label text, so the label must already hold
                ' the current total when PMM runs.
                If Val(lblValueCostTotal.Text) >= Val(cMM.TotalInvestment) Then
                    sTemp = " Investment Exceeded Limit. It is advisable to take a review of your portfolio. For fresh funds make changes in the Portfolio Management Profile."
                    If sAdvise <> "" Then
                        sAdvise = sAdvise & vbNewLine & "-" & sTemp
                    Else
                        sAdvise = sAdvise & sTemp
                    End If
                    lvPMM.Items.Add(sTemp)
                End If
            End If

            For Each li As ListViewItem In lvPM.Items
                If Val(li.SubItems(colQty.Index).Text) = 0 Then
                    ' Sold rows get a previous close of zero. This value feeds dPrevClose below,
                    ' so their profit and time-target comparisons use 0 as the price.
                    li.SubItems(colPrevClose.Index).Text = "0.00"
                End If

                If li.SubItems(colReward.Index).Text <> "NA" Then
                    ' Substring(2) drops the first two characters of the reward text, so "1:2.5"
                    ' compares 2.5 with 3 and produces advice. A text shorter than two characters
                    ' throws, which ends the whole pass through the outer Catch.
                    If Val(li.SubItems(colReward.Index).Text.Substring(2)) < 3 Then
                        sTemp = "When investing your hard earned money for short / long term it is advisable to maintain a Risk to Rewards ratio of 1:3 on the lower side: %N%"
                        sTemp = sTemp.Replace("%N%", li.SubItems(colSym.Index).Text)
                        If sAdvise <> "" Then
                            sAdvise = sAdvise & vbNewLine & "-" & sTemp
                        Else
                            sAdvise = sAdvise & sTemp
                        End If
                        lvPMM.Items.Add(sTemp)
                    End If
                End If
                ' The price comes from fixed column index 4 rather than a named column. It is
                ' compared directly with the profile's ProfitBooking1 value.
                Dim dCurrentPrice As Double = Val(li.SubItems(4).Text)
                If Val(cMM.ProfitBooking1) <> 0 Then
                    If dCurrentPrice >= Val(cMM.ProfitBooking1) Then
                        Dim sTemp3 As String = "As per your strategy partial profit booking  is advised for: " & li.Text & " (%N%% level)"
                        ' Replacing "%N%" leaves the trailing "%", so a ProfitBooking1 of "10"
                        ' reads "(10% level)".
                        sTemp3 = sTemp3.Replace("%N%", cMM.ProfitBooking1)
                        If sAdvise <> "" Then
                            sAdvise = sAdvise & vbNewLine & "-" & sTemp3
                        Else
                            sAdvise = sAdvise & sTemp3
                        End If
                        lvPMM.Items.Add(sTemp3)
                    End If
                End If
                ' The second level is checked independently, so a price above both levels adds two
                ' lines for the same row.
                If Val(cMM.ProfitBooking2) <> 0 Then
                    If dCurrentPrice >= Val(cMM.ProfitBooking2) Then
                        Dim sTemp3 As String = "As per your strategy partial profit booking  is advised for: " & li.Text & " (%N%% level)"
                        sTemp3 = sTemp3.Replace("%N%", cMM.ProfitBooking2)
                        If sAdvise <> "" Then
                            sAdvise = sAdvise & vbNewLine & "-" & sTemp3
                        Else
                            sAdvise = sAdvise & sTemp3
                        End If
                        lvPMM.Items.Add(sTemp3)
                    End If
                End If

                'This section analyzes the strength fo the stock
                Dim iTimeTarget As Integer = Val(li.SubItems(colTimeTarget.Index).Text)
                Dim dTarget As Double = Val(li.SubItems(colTarget.Index).Text)
                Dim dPrevClose As Double = Val(li.SubItems(colPrevClose.Index).Text)
                Dim bShortSell As Boolean = False
                Dim dAvgPrice As Double = 0
                ' A zero quantity is treated as short here, so sold rows take the short-side
                ' profit and target maths.
                If Val(li.SubItems(colQty.Index).Text) <= 0 Then
                    bShortSell = True
                Else
                    bShortSell = False
                End If
                Dim saSplit() As String = li.Tag.Split("^")
                ' TOP 1 with ORDER BY SerID picks the lowest SerID row for this portfolio, symbol
                ' (second Tag part) and file path (first Tag part). Its ActionDate is the start of
                ' every day count below.
                Dim sSQL As String = "SELECT TOP 1 * FROM TPMSDetail Where PortfolioID = " & cboPortfolio.SelectedValue.ToString & " AND Symbol = " & EncloseStrInQuotes(saSplit(1))
                sSQL = sSQL & " AND FilePath = " & EncloseStrInQuotes(saSplit(0)) & " ORDER BY SerID"
                Dim oRS As OleDbDataReader = OleDBLibrary.GetDataReader(sSQL, Main.gsConStr, Nothing, 0)
                Try
                ' When no detail row exists, this row gets no strength, time-target advice or tax
                ' status update.
                If oRS.Read Then
                    Dim sActionDate As String = ""
                    Dim dtActionDate As Date
                    Dim sTime As String = ""
                    ConvDateTimeSQLToInternal(GetColumnValue(oRS, "ActionDate"), sActionDate, sTime)
                    ' The date is taken at midnight, so day counts against Now are whole calendar
                    ' days from the action date.
                    dtActionDate = ConvertDateInternalToVB(sActionDate, "00:00")
                    If iTimeTarget <> 0 Then
                        dAvgPrice = Val(GetColumnValue(oRS, "Rate"))

                        Dim dtTimeTarget As Date, iElapsedDays As Integer
                        dtTimeTarget = dtActionDate.AddDays(iTimeTarget)
                        ' This count is the span from the action date to action date plus
                        ' iTimeTarget, which is iTimeTarget itself.
                        iElapsedDays = DateDiff(DateInterval.Day, dtActionDate, dtTimeTarget)
                        If DateDiff(DateInterval.Day, dtActionDate, Now) > iTimeTarget Then
                            li.SubItems(colStrength.Index).Text = "Beyoind Time"
                        Else
                            Dim iPerDayMove As Integer = 0, iProfit As Integer = 0
                            Dim dMove As Double
                            If bShortSell = False Then
                                dMove = (dTarget - dAvgPrice)
                            Else
                                dMove = (dAvgPrice - dTarget)
                            End If
                            ' CInt rounds to the nearest integer, with halves going to even.
                            ' Example: average 100, target 130, 30 days gives a move of 30 and 1
                            ' per day.
                            iPerDayMove = CInt(dMove / iElapsedDays)

                            ' The variable is reused for days elapsed since the action date. Zero
                            ' days leaves iProfit at 0.
                            iElapsedDays = DateDiff(DateInterval.Day, dtActionDate, Now)
                            Dim dProfit As Double = If(bShortSell, dAvgPrice - dPrevClose, dPrevClose - dAvgPrice)
                            If iElapsedDays > 0 Then
                                ' Example: average 100, previous close 112, 8 days gives 1.5,
                                ' which CInt rounds to 2. Against a per-day target of 1, the row
                                ' is labelled "Agressive". Moves under half a unit per day round
                                ' to 0 on either side.
                                iProfit = CInt(dProfit / iElapsedDays)
                            Else
                                iProfit = 0
                            End If
                            If Val(li.SubItems(colQty.Index).Text) = 0 Then
                                li.SubItems(colStrength.Index).Text = "NA"
                            Else
                                If iProfit > iPerDayMove Then
                                    li.SubItems(colStrength.Index).Text = "Agressive"
                                ElseIf iProfit = iPerDayMove Then
                                    li.SubItems(colStrength.Index).Text = "Normal"
                                ElseIf iProfit < iPerDayMove Then
                                    li.SubItems(colStrength.Index).Text = "Slow"
                                Else
                                    li.SubItems(colStrength.Index).Text = "NA"
                                End If
                            End If
                        End If

                    Else
                        li.SubItems(colStrength.Index).Text = "NA"
                    End If

                    ' The icon from SetListIcon overrides the computed strength for target and
                    ' stop loss states. Icon 3 keeps the computed text.
                    If li.ImageIndex = 2 Then
                        li.SubItems(colStrength.Index).Text = "Target Reached"
                    ElseIf li.ImageIndex = 1 Then
                        li.SubItems(colStrength.Index).Text = "Stop Loss Triggered"
                    End If


                    Dim iDateDiff As Integer

                    iDateDiff = DateDiff(DateInterval.Day, dtActionDate, Now)
                    ' Advice appears only when the time target is set, more days than the target
                    ' have passed, and the previous close is still short of the target in the
                    ' position's direction. For a sold row, dPrevClose is 0 and the short branch
                    ' needs a negative target to match.
                    If bShortSell = False Then
                        If dTarget > dPrevClose Then
                            If iTimeTarget <> 0 And iDateDiff > iTimeTarget Then
                                'Let user know if the stock has not reached it's price target and stock has exceeded the time target
                                Dim sTemp2 As String = "Analyze the stock '%S%' as the time target has reached but the stock has not reached its price target."
                                sTemp2 = sTemp2.Replace("%S%", saSplit(1))
                                If sAdvise <> "" Then
                                    sAdvise = sAdvise & vbNewLine & "-" & sTemp2
                                Else
                                    sAdvise = sAdvise & sTemp2
                                End If
                                lvPMM.Items.Add(sTemp2)
                            End If
                        End If
                    Else
                        If dTarget < dPrevClose Then
                            If iTimeTarget <> 0 And iDateDiff > iTimeTarget Then
                                'Let user know if the stock has not reached it's price target and stock has exceeded the time target
                                Dim sTemp2 As String = "Analyze the stock '%S%' as the time target has reached but the stock has not reached its price target."
                                sTemp2 = sTemp2.Replace("%S%", saSplit(1))
                                If sAdvise <> "" Then
                                    sAdvise = sAdvise & vbNewLine & "-" & sTemp2
                                Else
                                    sAdvise = sAdvise & sTemp2
                                End If
                                lvPMM.Items.Add(sTemp2)
                            End If
                        End If
                    End If

                    'New Code -- start
                    If cMM.sFuturesPortfolio = "1" Then
                        ' The column width is set inside the loop, and only for rows that found a
                        ' detail record. A futures portfolio hides the tax status column.
                        lvPM.Columns(colTaxStatus.Index).Width = 0
                    Else
                        lvPM.Columns(colTaxStatus.Index).Width = 90
                    End If
                    If Val(li.SubItems(colQty.Index).Text) = 0 Then 'Sold stocks
                        ' Sold rows use realised P/L with a 365-day boundary. Exactly 365 days, or
                        ' a P/L of zero, matches no branch and leaves the previous text in place.
                        iDateDiff = DateDiff(DateInterval.Day, dtActionDate, Now)
                        If Val(li.SubItems(colRealisedPL.Index).Text) > 0 And iDateDiff < 365 Then
                            li.SubItems(colTaxStatus.Index).Text = "Applicable" 'Halei ham short term tax bharo
                        ElseIf Val(li.SubItems(colRealisedPL.Index).Text) > 0 And iDateDiff > 365 Then
                            li.SubItems(colTaxStatus.Index).Text = "Not Applicable" 'No Tax
                        ElseIf Val(li.SubItems(colRealisedPL.Index).Text) < 0 And iDateDiff < 365 Then
                            li.SubItems(colTaxStatus.Index).Text = "Short Term Loss" 'No Tax
                        ElseIf Val(li.SubItems(colRealisedPL.Index).Text) < 0 And iDateDiff > 365 Then
                            li.SubItems(colTaxStatus.Index).Text = "Not Applicable" 'No Tax
                        End If
                    Else 'Still held stocks
                        iDateDiff = DateDiff(DateInterval.Day, dtActionDate, Now)
                        ' Held rows with a gain are split at 300 and 365 days. Example: a gain
                        ' held 320 days gets "No Tax above 365 Days". A gain or loss at exactly
                        ' 365 days matches no branch.
                        If Val(li.SubItems(colUnrealisedPL.Index).Text) > 0 And iDateDiff <= 300 Then
                            li.SubItems(colTaxStatus.Index).Text = "Applicable" 'Halei ham short term tax bharo
                        ElseIf Val(li.SubItems(colUnrealisedPL.Index).Text) > 0 And iDateDiff > 365 Then
                            li.SubItems(colTaxStatus.Index).Text = "Not Applicable" 'No Tax
                        ElseIf Val(li.SubItems(colUnrealisedPL.Index).Text) < 0 And iDateDiff < 365 Then
                            li.SubItems(colTaxStatus.Index).Text = "Short Term Loss" 'No Tax
                        ElseIf Val(li.SubItems(colUnrealisedPL.Index).Text) < 0 And iDateDiff > 365 Then
                            li.SubItems(colTaxStatus.Index).Text = "Not Applicable" 'No Tax
                        ElseIf Val(li.SubItems(colUnrealisedPL.Index).Text) > 0 And (iDateDiff > 300 And iDateDiff < 365) Then
                            li.SubItems(colTaxStatus.Index).Text = "No Tax above 365 Days" 'No Tax
                        End If
                    End If
                    'New Code -- end

                End If
                Finally
                    ' The reader is closed in Finally, so an exception in the row's processing
                    ' still releases it before the outer Catch runs.
                    oRS.Close()
                End Try


            Next

            If sAdvise <> "" Then
                ' During loading the advice stays in lvPMM only, without a message box.
                If mbLoading = False Then
                    MsgBox(sAdvise)
                End If
            End If

        Catch ex As Exception
            ' Any exception stops processing of the remaining rows and shows only its message.
            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Holds one security's identity and two Collections. With As New on a shared declaration,
    ''' collBuy and collSell each get their own new Collection per instance.
    ''' </summary>
    Private Class CLedgerMain
        Public Symbol As String
        Public Name As String
        Public FilePath As String
        Public collBuy, collSell As New Collection
    End Class

    ''' <summary>
    ''' Holds one ledger entry: a dated quantity and rate, with bBuy marking its direction.
    ''' </summary>
    Private Class CLedgerStock
        Public bBuy As Boolean
        Public ActionDate As String
        Public Qty As Double
        Public Rate As Double
    End Class

    Private Sub lvPM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvPM.SelectedIndexChanged

    End Sub

End Class
