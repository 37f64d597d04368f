Imports BELRATO
Imports System.Drawing
Imports System.Data.SqlClient
Imports BELRATO.SQLDbLibrary
''' <summary>
''' A Windows form for entering intraday trading events into the IntradayEvent table and changing
''' the status of events already stored for today. Picking a stock through frmOpenIntradayChart
''' prefills its price and commodity flag. Choosing buy or sell fills the comment list, and the
''' chosen comment becomes the message text. cmdSave checks the inputs, asks for confirmation and
''' then builds and runs an INSERT. LoadExistingEvents fills lvExistingSignals on load and again
''' after each status change, so the list and the database stay in step.
''' </summary>
Public Class ProEvents

    Private Sub cmdSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectFile.Click
        Dim foForm As frmOpenIntradayChart
        ' HideDataWindow and ShowDataWindow run before and after the modal stock picker, whatever
        ' the dialog returns.
        HideDataWindow()
        foForm = New frmOpenIntradayChart
        foForm.mbAllIntraday = True
        If foForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim lsLastPrice As String, lsStockID As String
            Dim ldStockPrice As Double, lbIsCommodity As Boolean
            Dim leFrequency As Easychart.Finance.DataProvider.MetaStockTimeFrame

            lbIsCommodity = False


            ' Tag holds the chosen stock, and cmdSave writes that value, not the Text, to
            ' EventStock.
            txtNotificationFile.Tag = foForm.msSelStock
            txtNotificationFile.Text = foForm.msSelStock

            ' Of the values this call can return, only ldStockPrice and lbIsCommodity are read
            ' afterwards, to prefill the price box and the commodity checkbox.
            Call GetSecurityMasterInformation_ID(lsStockID, foForm.msSelStock, "", "", leFrequency, 0, ldStockPrice, 0, lsLastPrice, 5, lbIsCommodity)
            ' Rounds to two decimals for display, so 123.456 shows as "123.46".
            txtStockPrice.Text = Format(ldStockPrice, "0.00")

            chkComm.Checked = lbIsCommodity
        End If
        foForm.Dispose()
        ShowDataWindow()

    End Sub

    Private Sub LoadExistingEvents()
        Dim lsSQL As String, loMainConn As SqlConnection, loRS As SqlDataReader
        Dim lvItem As ListViewItem
        lvExistingSignals.Items.Clear()
        ' Only rows whose EventStockDate matches today's yyyyMMdd string are listed, and cmdSave
        ' stamps new rows with that same format.
        lsSQL = "SELECT EventID, EventStock, EventStockTime, EventStockPrice, Status, EventText, SqOffTime, SqOffPrice FROM [IntradayEvent] WHERE EventStockDate = " & EncloseStrInQuotes(Format(Now, "yyyyMMdd"))
        loMainConn = Nothing

        loRS = GetDataReader(lsSQL, gsPTNewServercon, loMainConn, 0)
        Do While loRS.Read
            ' The row's first column (EventID) becomes the item text, which cmdChangeStatus uses
            ' in its WHERE clause. The sub-items that follow sit at indices 1 to 7 in the order
            ' added, so Status is sub-item 4.
            lvItem = lvExistingSignals.Items.Add(GetColumnValue(loRS, "EventID"))
            lvItem.SubItems.Add(GetColumnValue(loRS, "EventStock"))
            lvItem.SubItems.Add(GetColumnValue(loRS, "EventStockTime"))
            lvItem.SubItems.Add(GetColumnValue(loRS, "EventStockPrice"))
            lvItem.SubItems.Add(GetColumnValue(loRS, "Status"))
            lvItem.SubItems.Add(GetColumnValue(loRS, "SqOffTime"))
            lvItem.SubItems.Add(GetColumnValue(loRS, "SqOffPrice"))
            lvItem.SubItems.Add(GetColumnValue(loRS, "EventText"))
        Loop
        ' The reader is closed once the loop has read every row.
        loRS.Close()
        loRS = Nothing

    End Sub

    Private Sub ProEvents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults the event time to the current 24-hour clock, for example "14:05".
        txtTime.Text = Format(Now, "HH:mm")
        ' Selects the first status entry so that the Status column always gets a value on save.
        cboStatus.SelectedIndex = 0
        LoadExistingEvents()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim lsSQL As String, lsColumns As String, lsValues As String, lsColumn As String

        ' The checks run in order, and only the first one that fails shows a message. The insert
        ' runs only when every check passes.
        If txtTime.Text.Trim = "" Then
            MsgBox("Enter time")
            txtTime.Focus()
        ElseIf txtNotificationFile.Text = "" Then
            MsgBox("Select stock")
            txtNotificationFile.Focus()
        ElseIf txtStockPrice.Text = "" Then
            MsgBox("Enter stock price")
            txtStockPrice.Focus()
        ElseIf txtStopLoss.Text = "" Then
            MsgBox("Enter stop loss")
            txtStopLoss.Focus()
        ElseIf rbBuy.Checked = False And rbSell.Checked = False Then
            MsgBox("Select buy or sell signal")
        ElseIf cboComment.SelectedIndex = -1 Then
            MsgBox("Choose a comment for the signal")
            cboComment.Focus()
        ElseIf txtMessage.Text.Trim = "" Then
            MsgBox("Enter event message")
            txtMessage.Focus()
        Else
            ' Answering No leaves the form and its inputs unchanged.
            If MsgBox("Are you sure you wish to send the event to all fendadex pro clients?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                lsColumns = ""
                lsValues = ""


                ' Color is stored as an ARGB integer in text form. When neither rbBlue nor rbRed
                ' is checked, it takes black's value.
                If rbBlue.Checked Then
                    lsColumn = "Color"
                    ' Each BuildSQLForInsert call adds a name to lsColumns and a value to
                    ' lsValues, and both strings are later joined into the INSERT statement.
                    BuildSQLForInsert(lsColumns, lsValues, lsColumn, Color.Green.ToArgb.ToString)
                ElseIf rbRed.Checked Then
                    lsColumn = "Color"
                    BuildSQLForInsert(lsColumns, lsValues, lsColumn, Color.Red.ToArgb.ToString)
                Else
                    lsColumn = "Color"
                    BuildSQLForInsert(lsColumns, lsValues, lsColumn, Color.Black.ToArgb.ToString)
                End If

                lsColumn = "EventStock"
                BuildSQLForInsert(lsColumns, lsValues, lsColumn, EncloseStrInQuotes(txtNotificationFile.Tag))

                lsColumn = "EventStockTime"
                BuildSQLForInsert(lsColumns, lsValues, lsColumn, EncloseStrInQuotes(txtTime.Text))

                lsColumn = "EventStockDate"
                BuildSQLForInsert(lsColumns, lsValues, lsColumn, EncloseStrInQuotes(Format(Now, "yyyyMMdd")))

                lsColumn = "EventText"
                BuildSQLForInsert(lsColumns, lsValues, lsColumn, EncloseStrInQuotes(txtMessage.Text))

                lsColumn = "EventStockPrice"
                ' The price and stop-loss go in as quoted text, exactly as typed.
                BuildSQLForInsert(lsColumns, lsValues, lsColumn, EncloseStrInQuotes(txtStockPrice.Text))

                lsColumn = "EventStopLoss"
                BuildSQLForInsert(lsColumns, lsValues, lsColumn, EncloseStrInQuotes(txtStopLoss.Text))

                lsColumn = "Status"
                BuildSQLForInsert(lsColumns, lsValues, lsColumn, EncloseStrInQuotes(cboStatus.Text))

                If chkComm.Checked Then
                    lsColumn = "commodityyn"
                    BuildSQLForInsert(lsColumns, lsValues, lsColumn, "1")
                Else
                    lsColumn = "commodityyn"
                    BuildSQLForInsert(lsColumns, lsValues, lsColumn, "0")
                End If
                ' Signal is 1 for buy and 2 otherwise. Given the earlier check, "otherwise" means
                ' rbSell is checked.
                If rbBuy.Checked Then
                    lsColumn = "Signal"
                    BuildSQLForInsert(lsColumns, lsValues, lsColumn, "1")
                Else
                    lsColumn = "Signal"
                    BuildSQLForInsert(lsColumns, lsValues, lsColumn, "2")
                End If
                ' Square-off time and price start as empty strings, and cmdChangeStatus fills them
                ' in later.
                lsColumn = "SqOffTime"
                BuildSQLForInsert(lsColumns, lsValues, lsColumn, EncloseStrInQuotes(""))
                lsColumn = "SqOffPrice"
                BuildSQLForInsert(lsColumns, lsValues, lsColumn, EncloseStrInQuotes(""))
                lsSQL = "INSERT INTO IntradayEvent " & lsColumns & " VALUES " & lsValues
                Try
                    FireSQL(lsSQL, Nothing, gsPTNewServercon, -1, -1)
                Catch loErr As Exception
                    MsgBox(loErr.Message)
                    Exit Sub
                End Try

                MsgBox("Done")

                ' For a form shown as a dialog, setting DialogResult closes it. Cancel is returned
                ' even after a successful save.
                DialogResult = DialogResult.Cancel
            End If

        End If

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub rbBuy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBuy.CheckedChanged
        If rbBuy.Checked Then
            ' Clearing the list drops any earlier comment, so only comments that fit the chosen
            ' direction can be picked.
            cboComment.Items.Clear()
            cboComment.Items.Add("Breakout Above Intraday Resistance!")
            cboComment.Items.Add("Up Flag Formation!")
            cboComment.Items.Add("Inverted Head & Shoulder!")
            cboComment.Items.Add("Breakout Above Resistance Trend Line!")
        End If
    End Sub

    Private Sub rbSell_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSell.CheckedChanged
        If rbSell.Checked Then
            cboComment.Items.Clear()
            cboComment.Items.Add("Breakout Below Intraday Support!")
            cboComment.Items.Add("Down Flag Formation!")
            cboComment.Items.Add("Head & Shoulder!")
            cboComment.Items.Add("Breakout Below Support Trend Line!")
        End If
    End Sub

    Private Sub cboComment_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboComment.SelectedIndexChanged
        ' A cleared list reports index -1. That case is skipped so the existing message is not
        ' overwritten.
        If cboComment.SelectedIndex <> -1 Then
            If rbBuy.Checked Then
                txtMessage.Text = "Buy - " & cboComment.Text
            ElseIf rbSell.Checked Then
                txtMessage.Text = "Sell - " & cboComment.Text
            End If

        End If
    End Sub

    Private Sub cmdChangeStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdChangeStatus.Click
        Dim loSelItem As ListViewItem
        Dim lsSQL As String
        ' Changing a status requires both a new status and a selected list item. The square-off
        ' fields are saved as typed, even when empty.
        If cboNewStatus.SelectedIndex = -1 Then
            MsgBox("Select new status")
        Else
            loSelItem = GetListViewSelectedItem(lvExistingSignals)

            If Not loSelItem Is Nothing Then
                lsSQL = "UPDATE [IntradayEvent] SET Status = " & EncloseStrInQuotes(cboNewStatus.Text) & ", SqOffTime = " & EncloseStrInQuotes(txtSqOffTimeUpdate.Text) & ", SqOffPrice = " & EncloseStrInQuotes(txtSqOffPriceUpdate.Text)
                ' The event is identified by the selected item's text, which LoadExistingEvents
                ' took from EventID.
                lsSQL = lsSQL & " WHERE EventID = " & loSelItem.Text
                Try
                    FireSQL(lsSQL, Nothing, gsPTNewServercon, -1, -1)
                    ' Sub-item 4 is the Status column, updated only after the UPDATE succeeds.
                    loSelItem.SubItems.Item(4).Text = cboNewStatus.Text
                Catch loErr As Exception
                    MsgBox(loErr.Message)
                    Exit Sub
                End Try
                ' The list is reloaded from the database so that the square-off time and price
                ' columns show the new values as well.
                LoadExistingEvents()
                MsgBox("Status changed")
            Else
                MsgBox("Select existing event")
            End If
        End If
    End Sub

End Class
