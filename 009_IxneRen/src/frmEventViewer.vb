' Shows the day's trading events from a web service in two list views, one for option symbols and
' one for all other events, and refreshes them on a timer. GetEventsForDate asks the service for
' today's events, turns the returned bytes into a DataSet and sends each row to lvOptions or
' lvEvents with price, signal, percentage and exit columns. Form load and each Timer1 tick call
' it, and the timer is paused while it runs. msLastLine carries a text signature of lvEvents
' between refreshes, so the alert sound plays only when that list's visible content changes.
Imports System.IO
Imports System.Text
Imports BELRATO

Public Class frmEventViewer

    ''' <summary>
    ''' Signature of the last lvEvents content, built by joining the trimmed text of every sub-item
    ''' in a column whose width is not zero. It starts empty, so the first non-empty list always
    ''' differs from it and plays the sound.
    ''' </summary>
    Private msLastLine As String = ""

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Disposes the form directly rather than calling Close, which raises the Disposed handler
        ' below.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds both list views from today's events. Both views stay inside BeginUpdate/EndUpdate
    ''' for the whole run, and the outer Try swallows any failure. After a failure the lists keep
    ''' whatever rows were added before it, and EndUpdate still runs.
    ''' </summary>
    Public Sub GetEventsForDate()

        Dim oSrv As New IxneRen.com.briverel.www.Service
        Dim baData() As Byte, sErr As String = ""
        Dim bOK As Boolean = True
        Dim ds As DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        Dim lvItem As ListViewItem, lvSubItem As ListViewItem.ListViewSubItem

        Dim dToYest As Double

        Dim bAnyEventVisible As Boolean = False

        Dim baBytes() As Byte

        lvEvents.BeginUpdate()
        lvOptions.BeginUpdate()

        Try
            ' The date goes to the service as an eight-digit year, month and day string. sErr and
            ' bOK come back as results of the call, and the next line decides from bOK whether the
            ' returned data is processed.
            baData = oSrv.GetEventsForDate(Format(Now(), "yyyyMMdd"), "", sErr, bOK)
            If bOK = False Then
                Application.DoEvents()

                ' The bytes pass through General.Decompress and are then read as UTF-8 XML text
                ' into a new DataSet.
                baBytes = IxneRen.General.Decompress(baData)

                ds = New System.Data.DataSet
                ds.ReadXml(New StringReader(System.Text.Encoding.UTF8.GetString(baBytes)))

                For Each dt In ds.Tables
                    ' Both lists are cleared at the start of each table, so when the XML holds
                    ' several tables only the rows of the last one remain. bAnyEventVisible is not
                    ' reset between tables.
                    lvEvents.Items.Clear()
                    lvOptions.Items.Clear()
                    For Each dr In dt.Rows
                        Dim bIsCommodityEvent As Boolean
                        Dim bIsForex As Boolean
                        bIsCommodityEvent = False
                        bIsForex = False
                        Dim lvList As ListView = Nothing
                        ' Symbols ending in "-CE" or "-PE" go to lvOptions. Every other row goes
                        ' to lvEvents only if its commodityyn flag and the matching setting allow
                        ' it.
                        If DataLibrary.GetColumnValue(dr, "EventStock").EndsWith("-CE") Or DataLibrary.GetColumnValue(dr, "EventStock").EndsWith("-PE") Then
                            lvList = Me.lvOptions
                            lvItem = Nothing
                            If lvList IsNot Nothing Then
                                If bAnyEventVisible = False Then
                                    bAnyEventVisible = True
                                End If
                                ' Add on an empty list and Insert at index 0 both put the row
                                ' first, so the view shows rows in reverse of their DataSet order.
                                If lvList.Items.Count = 0 Then
                                    lvItem = lvList.Items.Add(DataLibrary.GetColumnValue(dr, "EventStockTime"))
                                Else
                                    lvItem = lvList.Items.Insert(0, DataLibrary.GetColumnValue(dr, "EventStockTime"))
                                End If

                                If lvItem IsNot Nothing Then
                                    lvSubItem = lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "EventStock"))
                                    lvSubItem = lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "EventStockprice"))
                                    ' Shortens the signal to BUY or SELL when the event text
                                    ' contains either word, ignoring case. BUY is checked first,
                                    ' so text containing both words shows BUY. Other text is
                                    ' copied as it is.
                                    If DataLibrary.GetColumnValue(dr, "EventText").ToUpper.Contains("BUY") Then
                                        lvSubItem = lvItem.SubItems.Add("BUY")
                                    ElseIf DataLibrary.GetColumnValue(dr, "EventText").ToUpper.Contains("SELL") Then
                                        lvSubItem = lvItem.SubItems.Add("SELL")
                                    Else
                                        lvSubItem = lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "EventText"))
                                    End If

                                    lvItem.Focused = True
                                    Try
                                        ' Color holds a number that Val and CInt turn into an ARGB
                                        ' value. If the conversion fails, the exception is
                                        ' swallowed and the default color stays. A stop-loss
                                        ' result further down can replace this color.
                                        lvItem.ForeColor = Color.FromArgb(CInt(Val(DataLibrary.GetColumnValue(dr, "Color"))))
                                    Catch ex As Exception

                                    End Try
                                    Dim sStockSymbol As String

                                    sStockSymbol = DataLibrary.GetColumnValue(dr, "EventStock")
                                    ' dToYest is passed in here, and whatever value it holds after
                                    ' the call feeds the percentage below. It is declared once for
                                    ' the whole method, so a row may reuse a value left by an
                                    ' earlier row.
                                    GetSecurityMasterInformation_ID(sStockSymbol, DataLibrary.GetColumnValue(dr, "EventStock"), "", "", Easychart.Finance.DataProvider.MetaStockTimeFrame.Intraday, 5, dToYest, 0, "", 5)
                                    ' Reads back the signal stored above through colOptSignal, so
                                    ' that column must be the one the signal was added into.
                                    ' Example: close 100 and dToYest 105 give BUY
                                    ' 100*(105-100)/100 = 5.00%. Close 100 and dToYest 95 give
                                    ' SELL 100*(100-95)/95 = 5.26%.
                                    If lvItem.SubItems(colOptSignal.Index).Text = "BUY" Then
                                        lvSubItem = lvItem.SubItems.Add(Format(100 * (dToYest - Val(lvItem.SubItems(colOptClose.Index).Text)) / Val(lvItem.SubItems(colOptClose.Index).Text), "0.00") + "%")
                                    ElseIf lvItem.SubItems(colOptSignal.Index).Text = "SELL" Then
                                        lvSubItem = lvItem.SubItems.Add(Format(100 * (Val(lvItem.SubItems(colOptClose.Index).Text) - dToYest) / dToYest, "0.00") + "%")
                                    Else
                                        lvSubItem = lvItem.SubItems.Add("")
                                    End If

                                    Dim sStopLoss As String = ""
                                    Try
                                        sStopLoss = DataLibrary.GetColumnValue(dr, "EventStopLoss")

                                    Catch ex As Exception

                                    End Try
                                    Dim strStopLoss As String = ""
                                    Dim strSqOffTime As String = ""
                                    Dim strSqOffPrice As String = ""
                                    ' Parses exit details out of HTML-like text. Example:
                                    ' "12.5<br>Exit Price: 14.2<br>Exit Time: 10:35<br>" gives
                                    ' price "14.2" and, after the text up to "Time:" and the
                                    ' trailing tag are cut off, time "10:35". If "<", "<br>" or a
                                    ' later "<" is missing, Substring throws, and the outer Catch
                                    ' ends the rest of the refresh.
                                    If sStopLoss <> "" Then
                                        strStopLoss = sStopLoss.Substring(0, sStopLoss.IndexOf("<"))
                                        sStopLoss = sStopLoss.Substring(sStopLoss.IndexOf("Price:") + "Price:".Length).Trim

                                        strSqOffPrice = sStopLoss.Substring(0, sStopLoss.IndexOf("<br>"))
                                        strSqOffTime = sStopLoss.Substring(sStopLoss.IndexOf("<br>") + 4)
                                        strSqOffTime = strSqOffTime.Substring(0, strSqOffTime.IndexOf("<"))

                                        strSqOffTime = strSqOffTime.Substring(strSqOffTime.IndexOf("Time:") + 5).Trim

                                        lvSubItem = lvItem.SubItems.Add(strSqOffTime)
                                        lvSubItem = lvItem.SubItems.Add(strSqOffPrice)

                                        ' With an exit price, the gain/loss cell added above is
                                        ' overwritten with the result measured against that price.
                                        ' Example: BUY close 100 and exit 110 give 10.00%.
                                        If lvItem.SubItems(colOptSignal.Index).Text = "BUY" Then
                                            lvItem.SubItems(colOptGainLoss.Index).Text = Format(100 * (Val(strSqOffPrice) - Val(lvItem.SubItems(colOptClose.Index).Text)) / Val(lvItem.SubItems(colOptClose.Index).Text), "0.00") + "%"
                                        ElseIf lvItem.SubItems(colOptSignal.Index).Text = "SELL" Then
                                            lvItem.SubItems(colOptGainLoss.Index).Text = Format(100 * (Val(lvItem.SubItems(colOptClose.Index).Text) - Val(strSqOffPrice)) / Val(strSqOffPrice), "0.00") + "%"
                                        End If

                                        ' The sign of the gain/loss text sets the row color. Green
                                        ' covers zero and any text without a leading minus,
                                        ' including an empty cell.
                                        If (lvItem.SubItems(colOptGainLoss.Index).Text.StartsWith("-") = False) Then
                                            lvItem.ForeColor = Color.Green
                                        ElseIf lvItem.SubItems(colOptGainLoss.Index).Text.StartsWith("-") = True Then
                                            lvItem.ForeColor = Color.Red
                                        End If
                                    Else
                                        ' Two empty cells keep exit time and exit price in the
                                        ' same columns for rows with no stop-loss text.
                                        lvSubItem = lvItem.SubItems.Add("")
                                        lvSubItem = lvItem.SubItems.Add("")

                                    End If

                                End If
                            End If
                        Else

                            ' A commodityyn value other than "1" or "0", or a setting that is not
                            ' "1", leaves lvList as Nothing, and the row is skipped.
                            If DataLibrary.GetColumnValue(dr, "commodityyn") = "1" Then
                                If General.GetKeyValue("CommodityIntradayActive", "") = "1" Then
                                    bIsCommodityEvent = True
                                    lvList = Me.lvEvents
                                End If
                            ElseIf DataLibrary.GetColumnValue(dr, "commodityyn") = "0" Then
                                If General.GetKeyValue("IntradayActive", "") = "1" Then
                                    bIsForex = True
                                    lvList = Me.lvEvents
                                End If
                            End If

                            lvItem = Nothing

                            If lvList IsNot Nothing Then

                                If bAnyEventVisible = False Then
                                    bAnyEventVisible = True
                                End If

                                If lvList.Items.Count = 0 Then
                                    lvItem = lvList.Items.Add(DataLibrary.GetColumnValue(dr, "EventStockTime"))
                                Else
                                    lvItem = lvList.Items.Insert(0, DataLibrary.GetColumnValue(dr, "EventStockTime"))
                                End If

                                If lvItem IsNot Nothing Then
                                    lvSubItem = lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "EventStock"))
                                    lvSubItem = lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "EventStockprice"))

                                    Dim sStopLoss As String = ""
                                    Try
                                        sStopLoss = DataLibrary.GetColumnValue(dr, "EventStopLoss")

                                    Catch ex As Exception

                                    End Try
                                    ' In lvEvents the raw stop-loss text is shown unparsed, unlike
                                    ' in lvOptions.
                                    lvSubItem = lvItem.SubItems.Add(sStopLoss)

                                    Dim sStockSymbol As String
                                    sStockSymbol = DataLibrary.GetColumnValue(dr, "EventStock")
                                    GetSecurityMasterInformation_ID(sStockSymbol, DataLibrary.GetColumnValue(dr, "EventStock"), "", "", Easychart.Finance.DataProvider.MetaStockTimeFrame.Intraday, 5, dToYest, 0, "", 5)
                                    ' Here the BUY/SELL choice comes from the event text itself,
                                    ' but the close price is read through colOptClose.Index on an
                                    ' lvEvents row.
                                    If DataLibrary.GetColumnValue(dr, "EventText").ToUpper.Contains("BUY") Then
                                        lvSubItem = lvItem.SubItems.Add(Format(100 * (dToYest - Val(lvItem.SubItems(colOptClose.Index).Text)) / Val(lvItem.SubItems(colOptClose.Index).Text), "0.00") + "%")
                                    ElseIf DataLibrary.GetColumnValue(dr, "EventText").ToUpper.Contains("SELL") Then
                                        lvSubItem = lvItem.SubItems.Add(Format(100 * (Val(lvItem.SubItems(colOptClose.Index).Text) - dToYest) / dToYest, "0.00") + "%")
                                    Else
                                        lvSubItem = lvItem.SubItems.Add("")
                                    End If

                                    lvSubItem = lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "EventText"))

                                    lvSubItem = lvItem.SubItems.Add(DataLibrary.GetColumnValue(dr, "Status"))

                                    Dim strSqOffTime As String = ""
                                    Dim strSqOffPrice As String = ""

                                    Try
                                        ' SqOffTime and SqOffPrice are read separately, so if one
                                        ' fails, that cell is left empty without losing the other.
                                        strSqOffTime = DataLibrary.GetColumnValue(dr, "SqOffTime")
                                    Catch ex As Exception

                                    End Try

                                    Try
                                        strSqOffPrice = DataLibrary.GetColumnValue(dr, "SqOffPrice")
                                    Catch ex As Exception

                                    End Try

                                    lvSubItem = lvItem.SubItems.Add(strSqOffTime)
                                    lvSubItem = lvItem.SubItems.Add(strSqOffPrice)

                                    lvItem.Focused = True
                                    Try
                                        lvItem.ForeColor = Color.FromArgb(CInt(Val(DataLibrary.GetColumnValue(dr, "Color"))))
                                    Catch ex As Exception

                                    End Try

                                End If
                            End If
                        End If
                    Next
                    ' Builds the signature only from lvEvents columns with non-zero width, so the
                    ' gain/loss column that Load sets to width 0 never triggers the sound.
                    If bAnyEventVisible = True Then
                        If lvEvents.Items.Count > 0 Then
                            Dim sValues As String = ""
                            For Each lvItem In lvEvents.Items
                                For k As Integer = 0 To lvItem.SubItems.Count - 1
                                    If lvEvents.Columns(k).Width <> 0 Then
                                        sValues += Trim(lvItem.SubItems(k).Text)
                                    End If
                                Next
                            Next

                            If sValues <> msLastLine Then
                                msLastLine = sValues
                                Try
                                    PlaySound(gsINIPath + "events.WAV", 0, &H20000)

                                Catch ex As Exception

                                End Try
                            End If
                        Else
                            ' When only option rows are visible, lvEvents is empty and the sound
                            ' plays on every refresh, because there is no signature to compare.
                            Try
                                PlaySound(gsINIPath + "events.WAV", 0, &H20000)

                            Catch ex As Exception

                            End Try

                        End If
                    End If
                Next
            Else
            End If
        Catch ex As Exception

        End Try

        oSrv = Nothing

        lvEvents.EndUpdate()
        lvOptions.EndUpdate()

    End Sub

    Public Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' The timer is stopped during the refresh so no tick fires while GetEventsForDate runs or
        ' processes messages through DoEvents. It is re-enabled only after the refresh returns,
        ' which its own Catch makes sure of.
        Me.Timer1.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        GetEventsForDate()
        Cursor.Current = Cursors.Default
        Me.Timer1.Enabled = True

    End Sub


    ''' <summary>
    ''' Sub-item 1 is the EventStock symbol, since the row text is the event time. A chart opens for
    ''' each selected lvEvents row.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim lvItem As ListViewItem
        For Each lvItem In lvEvents.SelectedItems
            OpenChart("", lvItem.SubItems(1).Text, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Intraday, True)
        Next
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Opens a PDF guide through LaunchURL.
        LaunchURL("http://www.chartmembers.example/marketdata/howtouseactionviewer.pdf")
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Opens a PDF performance document through LaunchURL.
        LaunchURL("http://www.chartmembers.example/marketdata/actionviewerperformance.pdf")
    End Sub

    Private Sub frmEventViewer_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Clears the main form's field that points at this viewer, so it is not left referring to
        ' a disposed form.
        gfrmMain.mfrmStockAction = Nothing
    End Sub

    Private Sub frmEventViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Column widths are set before the first fetch, because a width of 0 hides the gain/loss
        ' column and also keeps it out of the sound signature.
        lvEvents.Columns(3).Width = 60
        lvEvents.Columns(colStockGainLoss.Index).Width = 0
        GetEventsForDate()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim lvItem As ListViewItem
        ' Same as Button1, but for the selected rows of the options list.
        For Each lvItem In lvOptions.SelectedItems
            OpenChart("", lvItem.SubItems(1).Text, True, False, "", False, Easychart.Finance.DataProvider.MetaStockTimeFrame.Intraday, True)
        Next
    End Sub
End Class
