' A dialog for entering a new intraday pick or editing a stored one in the IntraCashPicks table,
' optionally texting it to every listed mobile number. Init must be called before the dialog is
' shown. It fills the remark templates and sets msSerID, which decides whether Save inserts a row
' or updates the one loaded. Save checks the date and the buy/sell signal, writes the row, then
' calls SendSMS when asked. SendSMS builds each message from the form's current fields. Closing
' sets DialogResult to Cancel; a successful save sets it to OK.
Imports BELRATO.SQLDbLibrary
Imports BELRATO.DataLibrary

Public Class frmUpdateIntraStockPicksDetail

    ''' <summary>
    ''' Empty means a new row to insert; otherwise it holds the SerID of the row to update. Init
    ''' sets it and cmdSave_Click reads it.
    ''' </summary>
    Dim msSerID As String = ""
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Each non-blank line of IDSPRemarks.txt under gsINIPath becomes a remark template. Any error
    ''' while reading it is swallowed, so the form still opens, just without templates.
    ''' </summary>
    Public Sub Init(ByVal sSerID As String)
        Try
            Dim sFilePath As String = gsINIPath & "IDSPRemarks.txt"
            If My.Computer.FileSystem.FileExists(sFilePath) Then

                Dim sReader = System.IO.File.OpenText(sFilePath)
                Dim sRem As String = Nothing

                Dim i As Integer = 0
                'Now loop through each line in the file
                Do While sReader.Peek() <> -1  'Loop till the end of file

                    sRem = sReader.ReadLine() ' Read the next line
                    If Trim(sRem) <> "" Then
                        cboRemTemplate.Items.Add(sRem)
                    End If
                Loop

            End If
        Catch ex As Exception
        End Try

        msSerID = sSerID

        rbBuy.Checked = False
        rbSell.Checked = False

        If msSerID <> "" Then
            ' Val then CLng turns the id into a number, so non-numeric text becomes 0 and trailing
            ' junk is dropped (e.g. "12a" gives 12).
            Dim strSQL As String = "SELECT * FROM IntraCashPicks WHERE SerID = " & CLng(Val(sSerID))
            Dim objReader As SqlDataReader = GetDataReader(strSQL, gsPTNewServercon, Nothing, 0)

            If objReader.Read Then
                Dim sRecoDate As String = GetColumnValue(objReader, "RecoDate")
                ' RecoDate is stored as yyyyMMdd and shown as dd.MM.yyyy, the layout cmdSave_Click
                ' parses back. The stored value needs at least 8 characters for the substrings.
                sRecoDate = sRecoDate.Substring(6, 2) & "." & sRecoDate.Substring(4, 2) & "." & sRecoDate.Substring(0, 4)
                txtRecoDate.Text = sRecoDate
                txtTime.Text = GetColumnValue(objReader, "RecoTime")
                txtStock.Text = GetColumnValue(objReader, "StockName")

                ' The match is on a prefix because inserts store "Buy Invitation"/"Sell
                ' Invitation" while updates store "BUY"/"SELL". Any other value leaves both
                ' buttons unchecked.
                If GetColumnValue(objReader, "StockView").ToUpper.StartsWith("BUY") Then
                    rbBuy.Checked = True
                ElseIf GetColumnValue(objReader, "StockView").ToUpper.StartsWith("SELL") Then
                    rbSell.Checked = True
                End If
                txtPriceRange.Text = GetColumnValue(objReader, "PriceRange")
                txtStopLoss.Text = GetColumnValue(objReader, "StopLoss")
                txtBook50.Text = GetColumnValue(objReader, "PB50P")
                txtBook25.Text = GetColumnValue(objReader, "PB25P")
                txtSq100.Text = GetColumnValue(objReader, "SQ100P")
                txtRemarks.Text = GetColumnValue(objReader, "Remarks")

            End If
            objReader.Close()
        Else
            ' For a new entry only the stock name gets a default; every other field starts blank.
            txtStock.Text = "Nifty Future (Near Month)"
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim sFieldList As String = ""
        Dim sValueList As String = ""
        ' The date must be at least 10 characters in dd.MM.yyyy form. The next line takes the year
        ' from positions 6–9, the month from 3–4 and the day from 0–1, ignoring the separators, to
        ' give the stored yyyyMMdd.
        If txtRecoDate.Text.Length < 10 Then
            MsgBox("Enter recommendation date!")
            Exit Sub
        End If
        Dim sRecoDate As String = txtRecoDate.Text.Substring(6, 4) & txtRecoDate.Text.Substring(3, 2) & txtRecoDate.Text.Substring(0, 2)
        If rbBuy.Checked = False And rbSell.Checked = False Then
            MsgBox("Enter signal (buy/sell)")
            Exit Sub
        End If
        Dim sSQL As String
        ' The insert writes every column, including RecoDate and RecoTime. The update branch below
        ' leaves those two columns as stored and rewrites the rest.
        If msSerID = "" Then
            BuildSQLForInsert(sFieldList, sValueList, "RecoDate", EncloseStrInQuotes(sRecoDate))
            BuildSQLForInsert(sFieldList, sValueList, "RecoTime", EncloseStrInQuotes(txtTime.Text))
            BuildSQLForInsert(sFieldList, sValueList, "StockName", EncloseStrInQuotes(txtStock.Text))

            If rbBuy.Checked = True Then
                BuildSQLForInsert(sFieldList, sValueList, "StockView", EncloseStrInQuotes("Buy Invitation"))
            ElseIf rbSell.Checked = True Then
                BuildSQLForInsert(sFieldList, sValueList, "StockView", EncloseStrInQuotes("Sell Invitation"))
            Else
                BuildSQLForInsert(sFieldList, sValueList, "StockView", EncloseStrInQuotes("-NA-"))
            End If

            BuildSQLForInsert(sFieldList, sValueList, "PriceRange", EncloseStrInQuotes(txtPriceRange.Text))
            BuildSQLForInsert(sFieldList, sValueList, "StopLoss", EncloseStrInQuotes(txtStopLoss.Text))

            BuildSQLForInsert(sFieldList, sValueList, "PB50P", EncloseStrInQuotes(txtBook50.Text))
            BuildSQLForInsert(sFieldList, sValueList, "PB25P", EncloseStrInQuotes(txtBook25.Text))
            BuildSQLForInsert(sFieldList, sValueList, "SQ100P", EncloseStrInQuotes(txtSq100.Text))

            BuildSQLForInsert(sFieldList, sValueList, "Remarks", EncloseStrInQuotes(txtRemarks.Text))
            sSQL = "INSERT INTO IntraCashPicks " & sFieldList & " VALUES " & sValueList
            Try
                FireSQL(sSQL, Nothing, gsPTNewServercon, -1, -1)
            Catch ex As Exception
                ' A failed write reports the error and leaves the dialog open with no SMS sent and
                ' DialogResult unset.
                GenericErrorMessage(ex, "")
                Exit Sub
            End Try
        Else
            BuildSQLForUpdate(sFieldList, "StockName", EncloseStrInQuotes(txtStock.Text))
            If rbBuy.Checked = True Then
                BuildSQLForUpdate(sFieldList, "StockView", EncloseStrInQuotes("BUY"))
            ElseIf rbSell.Checked = True Then
                BuildSQLForUpdate(sFieldList, "StockView", EncloseStrInQuotes("SELL"))
            Else
                BuildSQLForUpdate(sFieldList, "StockView", EncloseStrInQuotes("-NA-"))
            End If

            BuildSQLForUpdate(sFieldList, "PriceRange", EncloseStrInQuotes(txtPriceRange.Text))
            BuildSQLForUpdate(sFieldList, "StopLoss", EncloseStrInQuotes(txtStopLoss.Text))

            BuildSQLForUpdate(sFieldList, "PB50P", EncloseStrInQuotes(txtBook50.Text))
            BuildSQLForUpdate(sFieldList, "PB25P", EncloseStrInQuotes(txtBook25.Text))
            BuildSQLForUpdate(sFieldList, "SQ100P", EncloseStrInQuotes(txtSq100.Text))

            BuildSQLForUpdate(sFieldList, "Remarks", EncloseStrInQuotes(txtRemarks.Text))

            sSQL = "UPDATE IntraCashPicks " & sFieldList & " WHERE SerID =" & CLng(Val(msSerID))
            Try
                FireSQL(sSQL, Nothing, gsPTNewServercon, -1, -1)
            Catch ex As Exception
                GenericErrorMessage(ex, "")
                Exit Sub
            End Try
        End If

        ' Reached only after the database write succeeds. The SMS step below runs afterwards and
        ' is optional.
        MsgBox("Sent to clients.")

        If chkSendSMS.Checked = True Then
            SendSMS()
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Sends one message per row of MobileNumbers whose number is not blank, with a new
    ''' SendUsingSMPP for each. The text is assembled in a fixed order from the fields whose
    ''' checkbox is ticked. For example, with only stock, view and price range ticked, stock "ABC",
    ''' Buy and range "100-102", the message is "ABC=BUY.Price%20Range=100-102.".
    ''' </summary>
    Private Sub SendSMS()
        Dim objTPReader As SqlDataReader = BELRATO.SQLDbLibrary.GetDataReader("SELECT * FROM MobileNumbers", gsPTNewServercon, Nothing, 0)
        Dim sMobileNumber As String = Nothing
        Do While (objTPReader.Read())
            sMobileNumber = BELRATO.DataLibrary.GetColumnValue(objTPReader, "MobileNumber")
            Dim sMsg As String
            If Trim(sMobileNumber) <> "" Then
                Dim objSMS As New SendUsingSMPP
                sMsg = ""

                If chkDate.Checked = True Then
                    sMsg = sMsg & txtRecoDate.Text & "."
                End If
                If chkTime.Checked = True Then
                    sMsg = sMsg & txtTime.Text & "."
                End If
                If chkStock.Checked = True Then
                    sMsg = sMsg & txtStock.Text & "="
                End If
                If chkView.Checked Then
                    ' Any state other than Buy yields "SELL". cmdSave_Click has already required
                    ' one of the two buttons before this runs.
                    sMsg = sMsg & IIf(rbBuy.Checked = True, "BUY", "SELL") & "."
                End If
                If chkPriceRange.Checked = True Then
                    sMsg = sMsg & "Price Range" & "=" & txtPriceRange.Text & "."
                End If
                If chkStopLoss.Checked = True Then
                    sMsg = sMsg & "Stop Loss" & "=" & txtStopLoss.Text & "."
                End If

                ' The square-off quantities are added only when their box is ticked and the text
                ' box is not empty, so blank targets never appear as "=.".
                If chkBook50.Checked = True And txtBook50.Text <> "" Then
                    sMsg = sMsg & "Qty Sq Off 50%" & "=" & txtBook50.Text & "."
                End If

                If chkBook25.Checked = True And txtBook25.Text <> "" Then
                    sMsg = sMsg & "Qty Sq Off 25%" & "=" & txtBook25.Text & "."
                End If

                If chkBook100.Checked = True And txtSq100.Text <> "" Then
                    sMsg = sMsg & "Qty Sq Off 100%" & "=" & txtSq100.Text & "."
                End If

                If chkRemarks.Checked = True Then
                    sMsg = sMsg & txtRemarks.Text
                End If

                ' Spaces are sent as %20, so the sender receives URL-style text rather than
                ' literal spaces.
                sMsg = sMsg.Replace(" ", "%20")

                objSMS.SendMessage(sMsg, sMobileNumber)
            End If
            ' Keeps the form responsive between numbers, since every send happens on the UI
            ' thread.
            Application.DoEvents()
        Loop

        objTPReader.Close()
        objTPReader = Nothing
    End Sub

    ''' <summary>
    ''' Choosing a template replaces the whole remarks text. Index -1 (selection cleared) leaves the
    ''' remarks unchanged.
    ''' </summary>
    Private Sub cboRemTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRemTemplate.SelectedIndexChanged
        If cboRemTemplate.SelectedIndex = -1 Then
            Exit Sub
        End If
        txtRemarks.Text = cboRemTemplate.Items(cboRemTemplate.SelectedIndex)
    End Sub
End Class
