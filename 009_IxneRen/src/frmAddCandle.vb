''' <summary>
''' Edits one day's price bar for a symbol kept in a Metalib data directory. Initalise must run
''' first: it stores the directory and symbol that every other method reuses, checks that the symbol
''' exists, and sets the date box. It then fills the price boxes through txtDate_Leave. Leaving the
''' date box reloads the bar for the typed date. cmdOpen parses the same date and either overwrites
''' that bar or appends a new one.
''' </summary>
Public Class frmAddCandle

    Dim msPath As String
    Dim msStock As String
    Public Registration As METALIBLib.MLRegistration

    ''' <summary>
    ''' Returns True only when the symbol exists. The fields are filled either way, unless Metalib cannot be loaded.
    ''' </summary>
    Public Function Initalise(ByVal sPath As String, ByVal sStock As String, ByVal sDate As String) As Boolean
        Dim bRetVal As Boolean
        Dim loReader As METALIBLib.MLReader
        bRetVal = False

        Try
            Registration = New METALIBLib.MLRegistration
        Catch e As Exception
            MsgBox("This installation has invalid version of Metalib! Aborting data downloading operation.")
            Return bRetVal
        End Try

        ' Registration is set up before any reader or writer is created in this class.
        Registration.SetRegistrationInfo("SAMPLE LICENSEE", "YOUR_METALIB_KEY")
        msPath = sPath
        msStock = sStock
        loReader = New METALIBLib.MLReader
        loReader.OpenDirectory(msPath)
        If loReader.bSymbolExists(sStock) = True Then
            bRetVal = True
        End If

        loReader.CloseDirectory()
        ' An empty date defaults to today in the dd.MM.yyyy layout, which the fixed-position
        ' Substring parsing elsewhere expects.
        If sDate = "" Then
            txtDate.Text = Format(Now, "dd.MM.yyyy")
        Else
            txtDate.Text = sDate
        End If

        ' The handler is called directly with Nothing arguments because it never reads them. This
        ' fills the price boxes for the starting date.
        txtDate_Leave(Nothing, Nothing)
        Return bRetVal
    End Function

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim loWriter As METALIBLib.MLWriter
        Dim llDate As Long
        ' Only the length is checked. Shorter text would make the Substring calls below throw.
        If txtDate.Text.Length < 10 Then
            MsgBox("Please enter the date as dd.MM.yyyy!")
            Exit Sub
        End If
        loWriter = New METALIBLib.MLWriter

        ' Characters 6-9, 3-4 and 0-1 are the year, month and day. Joined in that order, they form
        ' a yyyyMMdd number, which sorts in date order.
        llDate = Val(txtDate.Text.Substring(6, 4) + txtDate.Text.Substring(3, 2) + txtDate.Text.Substring(0, 2))

        loWriter.OpenDirectory(msPath)
        loWriter.OpenSecurityBySymbol(msStock)

        ' An existing bar is changed in place. A missing bar is appended at the end, so SortEx
        ' runs afterwards to put it back in date order.
        If loWriter.SeekToDateWR(llDate) = True Then
            loWriter.ChangePriceFields(llDate, -1, -1, Val(txtOpen.Text), Val(txtHigh.Text), Val(txtLow.Text), Val(txtClose.Text), Val(txtVolume.Text), Val(txtOI.Text))
        Else
            If gbAdminMode = True Then
                MsgBox("You have added data for a candle which did not exist. Close and Open the chart again to refesh the chart!")
            End If

            loWriter.AppendDataRec(llDate, -1, Val(txtOpen.Text), Val(txtHigh.Text), Val(txtLow.Text), Val(txtClose.Text), Val(txtVolume.Text), Val(txtOI.Text))
            loWriter.SortEx()
        End If

        loWriter.CloseSecurity()
        loWriter.CloseDirectory()
        loWriter = Nothing
        ' Setting DialogResult to OK tells the caller that data was written. Cancel only hides the
        ' form.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()

    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Drops the registration reference when the form is disposed.
    ''' </summary>
    Private Sub frmAddCandle_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Registration = Nothing
    End Sub

    Private Sub txtDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.Leave
        Dim loReader As METALIBLib.MLReader
        Dim llDate As Long
        ' A partial date is ignored, and the boxes keep their previous values.
        If txtDate.Text.Length < 10 Then Exit Sub
        loReader = New METALIBLib.MLReader()

        llDate = Val(txtDate.Text.Substring(6, 4) + txtDate.Text.Substring(3, 2) + txtDate.Text.Substring(0, 2))

        loReader.OpenDirectory(msPath)
        loReader.OpenSecurityBySymbol(msStock)

        ' The catch handles any failure during the seek or the field reads.
        Try
            loReader.SeekToDate(llDate.ToString)
            txtOpen.Text = loReader.dSeOpen.ToString
            txtHigh.Text = loReader.dSeHigh.ToString
            txtLow.Text = loReader.dSeLow.ToString
            txtClose.Text = loReader.dSeClose.ToString
            txtVolume.Text = loReader.dSeVolume.ToString
            txtOI.Text = loReader.dSeOpenInterest.ToString
            cmdOpen.Enabled = True

        Catch e1 As Exception
            Debug.Write(e1.Message)

            ' Integer 0 is implicitly converted to the text "0".
            txtOpen.Text = 0
            txtHigh.Text = 0
            txtLow.Text = 0
            txtClose.Text = 0
            txtVolume.Text = 0
            txtOI.Text = 0

            ' Outside admin mode, saving is disabled here, so only bars that already exist can be
            ' edited.
            If gbAdminMode = False Then
                MsgBox("You can only edit data for existing candles!")
                cmdOpen.Enabled = False

            End If
        End Try
        ' The security is closed before the directory, matching the order in which they were
        ' opened.
        loReader.CloseSecurity()
        loReader.CloseDirectory()
        loReader = Nothing
    End Sub

End Class
