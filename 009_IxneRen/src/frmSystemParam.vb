''' <summary>
''' Holds the settings dialog: Load reads each setting through General.GetKeyValue into the
''' controls, and cmdSave_Click validates the controls and writes them back through
''' General.SetKeyValue. Flags are stored as the strings "1" and "0", and the checkboxes, radio
''' buttons and group enablement are rebuilt from them. Five status buttons check one licence each
''' through Main and save the matching active flag at once, without waiting for Save. The Pro
''' settings group depends on the intraday checkboxes together, so the Load code, the status
''' handlers and Save all have to agree on which flags enable it.
''' </summary>
Public Class frmSystemParam
    Private Sub ContextHelpRequested(ByVal sender As Object, _
                            ByVal hlpevent As System.Windows.Forms.HelpEventArgs) _
                            Handles txtDefExchange.HelpRequested, chkPromptDate.HelpRequested, chkShowEntireChart.HelpRequested, _
                                    rbCrosshair.HelpRequested, rbPointer.HelpRequested, txtDataLocation.HelpRequested, txtIndexLocation.HelpRequested, _
                                    chkShowDataWindow.HelpRequested, cmdSave.HelpRequested, cmdClose.HelpRequested, txtFendadexUsername.HelpRequested, _
                                    chkProxyAuth.HelpRequested, txtUsername.HelpRequested, txtPassword.HelpRequested, rbSymbol.HelpRequested, rbName.HelpRequested
        ' Help is shown only when the sender's Tag holds non-blank text, so a control can opt out
        ' by leaving its Tag empty.
        If CStr(sender.Tag).Trim() <> "" Then

            General.ShowContextHelp(sender.Tag, "", "")
        End If
        ' Handled is set even when no help was shown, so the default help behaviour never runs for
        ' these controls.
        hlpevent.Handled = True
    End Sub
    Private Sub frmSystemParam_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The label text is built from the licence name at run time, so it follows whatever
        ' General.LicensedTo returns.
        lblFendadexUsername.Text = General.LicensedTo() & " username"

        txtUPDPath.Enabled = False

        txtDefExchange.Text = General.GetKeyValue("DefaultExchange", "")
        txtDataLocation.Text = General.GetKeyValue("DDLPath", "")
        txtIndexLocation.Text = General.GetKeyValue("DDLChkPath", "")
        txtUPDPath.Text = General.GetKeyValue("DDLUpdPath", "")
        txtFendadexUsername.Text = General.GetKeyValue("UN", "")

        ' Any stored value other than exactly "1", including a missing key, leaves the checkbox
        ' unchecked.
        If General.GetKeyValue("ShowFullChart", "") = "1" Then
            chkShowEntireChart.Checked = True
        End If
        If General.GetKeyValue("PromptForDate", "") = "1" Then
            chkPromptDate.Checked = True
        End If
        ' Both radio pairs here always end with one button checked, because the Else branch picks
        ' the second button whenever the stored flag is not "1".
        If General.GetKeyValue("FileBrowseSymbolFirst", "") = "1" Then
            rbSymbol.Checked = True
        Else
            rbName.Checked = True
        End If
        If General.GetKeyValue("ShowDataWindow", "") = "1" Then
            chkShowDataWindow.Checked = True
        End If
        If General.GetKeyValue("CursorPointer", "") = "1" Then
            rbPointer.Checked = True
        Else
            rbCrosshair.Checked = True
        End If
        ' With authentication off, the stored proxy credentials are not loaded and both text boxes
        ' are cleared and disabled. chkProxyAuth_CheckedChanged enables them again.
        If General.GetKeyValue("EnableProxyAuthentication", "") = "1" Then
            chkProxyAuth.Checked = True
            txtUsername.Text = General.GetKeyValue("ProxyUsername", "")
            txtPassword.Text = General.GetKeyValue("ProxyPassword", "")
        Else
            chkProxyAuth.Checked = False
            txtUsername.Text = ""
            txtUsername.Enabled = False
            txtPassword.Text = ""
            txtPassword.Enabled = False
        End If
        txtLicensed.Text = General.GetKeyValue("LT", "")
        cboChartTimeFrame.Text = General.GetKeyValue("DCT", "")

        ' These two blocks together enable the Pro and ID groups when either intraday flag is "1"
        ' and disable them when both are "0". For example, IntradayActive "1" with
        ' CommodityIntradayActive "0" enables them in the first block, and the second block's
        ' ElseIf finds IntradayActive is not "0", so they stay enabled. If both keys are missing,
        ' neither block runs and the groups keep their designer state.
        If General.GetKeyValue("IntradayActive", "") = "1" Then
            chkIntradayActive.Checked = True
            grpProSettings.Enabled = True
            grpIDSettings.Enabled = True
        ElseIf General.GetKeyValue("CommodityIntradayActive", "") = "0" Then
            grpProSettings.Enabled = False
            grpIDSettings.Enabled = False
        End If

        If General.GetKeyValue("CommodityIntradayActive", "") = "1" Then
            chkCommoditiesProActive.Checked = True
            grpProSettings.Enabled = True
            grpIDSettings.Enabled = True
        ElseIf General.GetKeyValue("IntradayActive", "") = "0" Then
            grpProSettings.Enabled = False
            grpIDSettings.Enabled = False
        End If

        If General.GetKeyValue("EODActive", "") = "1" Then
            chkEODActive.Checked = True
            grpEODSettings.Enabled = True
        Else
            grpEODSettings.Enabled = False
        End If

        If General.GetKeyValue("ForexActive", "") = "1" Then
            chkForexProActive.Checked = True
        Else
            chkForexProActive.Checked = False
        End If

        txtIntraSavePath.Text = General.GetKeyValue("IntradayPath", "")
        ' Val turns a missing or non-numeric value into 0 before it is assigned to the up-down
        ' control.
        opacityud.Value = Val(General.GetKeyValue("WindowOpacity", ""))

        txtServiceTax.Text = General.GetKeyValue("txtServiceTax", "")
        txtStampCharges.Text = General.GetKeyValue("txtStampCharges", "")
        txtTransCharges.Text = General.GetKeyValue("txtTransCharges", "")
        txtBrokerage.Text = General.GetKeyValue("txtBrokerage", "")
        txtSTT.Text = General.GetKeyValue("txtSTT", "")

        txtChatServer.Text = General.GetKeyValue("txtChatServer", "")
        txtPort.Text = General.GetKeyValue("txtPort", "")
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles cmdSave.Click

        'Check for proxy authentication and username and password values.
        If chkProxyAuth.Checked Then
            General.SetKeyValue("EnableProxyAuthentication", "1")
            General.SetKeyValue("ProxyUsername", txtUsername.Text)
            General.SetKeyValue("ProxyPassword", txtPassword.Text)
        Else
            General.SetKeyValue("EnableProxyAuthentication", "0")
            General.SetKeyValue("ProxyUsername", "")
            General.SetKeyValue("ProxyPassword", "")
        End If

        General.SetKeyValue("UN", txtFendadexUsername.Text)
        General.SetKeyValue("LT", txtLicensed.Text)

        ' Any Exit Sub in these blocks leaves DialogResult unset, so the dialog stays open for
        ' correction. Keys written before the exit remain saved.
        If chkIntradayActive.Checked Then
            General.SetKeyValue("IntradayActive", "1")

            'Check if study save folder is specified
            If txtIntraSavePath.Text = "" Then
                MsgBox("Study save folder not specified.")
                Exit Sub
            End If

            ' A trailing backslash is added so the stored path can be joined directly with a file
            ' name. For example, "C:\Studies" becomes "C:\Studies\".
            If Not txtIntraSavePath.Text.EndsWith("\") Then
                txtIntraSavePath.Text = txtIntraSavePath.Text & "\"
            End If

            If Not System.IO.Directory.Exists(txtIntraSavePath.Text) Then
                ' A failed create is swallowed here on purpose, because the Exists check that
                ' follows turns it into a user message.
                Try
                    System.IO.Directory.CreateDirectory(txtIntraSavePath.Text)
                Catch ex As Exception
                    ' The check below reports the folder as missing.
                End Try
            End If

            If Not System.IO.Directory.Exists(txtIntraSavePath.Text) Then
                MsgBox("Directory specified does not exist.", MsgBoxStyle.OkOnly, General.LicensedTo())
                Exit Sub
            End If
        Else
            General.SetKeyValue("IntradayActive", "0")
        End If

        ' This repeats the intraday path checks. When both boxes are checked, the path is already
        ' normalised and created by the first block, so this pass finds nothing to change.
        If chkCommoditiesProActive.Checked Then
            General.SetKeyValue("CommodityIntradayActive", "1")

            'Check if study save folder is specified
            If txtIntraSavePath.Text = "" Then
                MsgBox("Study save folder not specified.")
                Exit Sub
            End If

            If Not txtIntraSavePath.Text.EndsWith("\") Then
                txtIntraSavePath.Text = txtIntraSavePath.Text & "\"
            End If

            If Not System.IO.Directory.Exists(txtIntraSavePath.Text) Then
                Try
                    System.IO.Directory.CreateDirectory(txtIntraSavePath.Text)
                Catch ex As Exception
                    ' The check below reports the folder as missing.
                End Try
            End If

            If Not System.IO.Directory.Exists(txtIntraSavePath.Text) Then
                MsgBox("Directory specified does not exist.", MsgBoxStyle.OkOnly, General.LicensedTo())
                Exit Sub
            End If
        Else
            General.SetKeyValue("CommodityIntradayActive", "0")
        End If

        If chkEODActive.Checked Then
            General.SetKeyValue("EODActive", "1")

            If txtDataLocation.Text = "" Then
                MsgBox("Data location not specified.")
                Exit Sub
            End If

            ' The data and update paths are stored with a trailing backslash, but the index path
            ' is stored without one. For example, "D:\Idx\" becomes "D:\Idx".
            If Not txtDataLocation.Text.EndsWith("\") Then
                txtDataLocation.Text = txtDataLocation.Text & "\"
            End If
            If txtIndexLocation.Text.EndsWith("\") Then
                txtIndexLocation.Text = txtIndexLocation.Text.Substring(0, txtIndexLocation.Text.Length - 1)
            End If
            If Not txtUPDPath.Text.EndsWith("\") Then
                txtUPDPath.Text = txtUPDPath.Text & "\"
            End If
            ' The in-memory main path is updated here as well as the stored DDLPath key.
            Main.gsMainPath = txtDataLocation.Text
            ' The chart, exchange, path and display settings are written only while EOD is active.
            ' With EOD off, their old stored values stay untouched.
            General.SetKeyValue("DCT", cboChartTimeFrame.Text)
            General.SetKeyValue("DefaultExchange", txtDefExchange.Text)
            General.SetKeyValue("DDLPath", txtDataLocation.Text)
            General.SetKeyValue("DDLChkPath", txtIndexLocation.Text)
            General.SetKeyValue("DDLUpdPath", txtUPDPath.Text)

            If chkShowEntireChart.Checked = True Then
                General.SetKeyValue("ShowFullChart", "1")
            Else
                General.SetKeyValue("ShowFullChart", "0")
            End If

            If chkPromptDate.Checked Then
                General.SetKeyValue("PromptForDate", "1")
            Else
                General.SetKeyValue("PromptForDate", "0")
            End If

            If chkShowDataWindow.Checked Then
                General.SetKeyValue("ShowDataWindow", "1")
            Else
                General.SetKeyValue("ShowDataWindow", "0")
            End If

            If rbSymbol.Checked Then
                General.SetKeyValue("FileBrowseSymbolFirst", "1")
            Else
                General.SetKeyValue("FileBrowseSymbolFirst", "0")
            End If
            If rbPointer.Checked Then
                General.SetKeyValue("CursorPointer", "1")
            Else
                General.SetKeyValue("CursorPointer", "0")
            End If
        Else
            General.SetKeyValue("EODActive", "0")
        End If
        ' IntradayPath is saved whether or not either intraday box is checked, so a path typed
        ' while both are off is still stored without validation.
        General.SetKeyValue("IntradayPath", txtIntraSavePath.Text)
        ' The opacity key is written before SetDataWindowOpacity is called.
        General.SetKeyValue("WindowOpacity", opacityud.Value.ToString.Trim)
        General.SetDataWindowOpacity()
        General.SetKeyValue("txtServiceTax", txtServiceTax.Text)
        General.SetKeyValue("txtStampCharges", txtStampCharges.Text)
        General.SetKeyValue("txtTransCharges", txtTransCharges.Text)
        General.SetKeyValue("txtBrokerage", txtBrokerage.Text)
        General.SetKeyValue("txtSTT", txtSTT.Text)

        General.SetKeyValue("txtChatServer", txtChatServer.Text)
        General.SetKeyValue("txtPort", txtPort.Text)

        ' Setting DialogResult closes the form when it was shown with ShowDialog. Only a save that
        ' passes every check reaches this line.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub chkProxyAuth_CheckedChanged(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles chkProxyAuth.CheckedChanged
        ' Unchecking the box does not disable the credential fields again. Save still clears the
        ' stored credentials when the box is off.
        If chkProxyAuth.Checked Then
            txtUsername.Enabled = True
            txtPassword.Enabled = True
        End If
    End Sub

    Private Sub cmdCheckIntradayStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckIntradayStatus.Click
        Dim bActive As Boolean
        ' The serial number is generated on this machine and checked with the stored PK and the
        ' trimmed UN. The UN used is the saved one, not the text currently in the box.
        Dim entered_SN As String = BELRATO.SecurityLibrary.GenerateSerialNumber()
        Dim entered_PK As String = General.GetKeyValue("PK", "")

        If Not Main.LicenceIsValidForIntraday(entered_SN, entered_PK, General.GetKeyValue("UN", "").Trim, bActive) Then
            ' If the licence fails but bActive comes back True, no message is shown and the
            ' checkbox keeps its current state. That state is then saved as the flag below.
            If Not bActive Then
                MessageBox.Show(Main.sExpMsg, General.LicensedTo(), MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                chkIntradayActive.Checked = False
            End If
        Else
            chkIntradayActive.Checked = True
        End If

        ' The flag is written immediately, so a status check takes effect even if the dialog is
        ' later closed without saving.
        If chkIntradayActive.Checked Then
            General.SetKeyValue("IntradayActive", "1")
            grpProSettings.Enabled = True
        Else
            General.SetKeyValue("IntradayActive", "0")
            ' The Pro group is disabled only when the commodities box is also unchecked, because
            ' either intraday licence keeps it in use.
            If chkCommoditiesProActive.Checked = False Then
                grpProSettings.Enabled = False
            End If
        End If

        MsgBox("Done")
    End Sub

    Private Sub cmdCheckEODStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckEODStatus.Click
        Dim bActive As Boolean
        Dim entered_SN As String = BELRATO.SecurityLibrary.GenerateSerialNumber()
        Dim entered_PK As String = General.GetKeyValue("PK", "")

        If Not Main.LicenceIsValid(entered_SN, entered_PK, General.GetKeyValue("UN", "").Trim, bActive) Then
            If Not bActive Then
                MessageBox.Show(Main.sExpMsg, General.LicensedTo(), MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                chkEODActive.Checked = False
            End If
        Else
            chkEODActive.Checked = True
        End If

        ' Unlike the intraday checks, the EOD check always sets the EOD group to match the
        ' checkbox.
        If chkEODActive.Checked Then
            General.SetKeyValue("EODActive", "1")
            grpEODSettings.Enabled = True
        Else
            General.SetKeyValue("EODActive", "0")
            grpEODSettings.Enabled = False
        End If
        MsgBox("Done")
    End Sub

    Private Sub cmdSelDir_Click(sender As System.Object, e As System.EventArgs) Handles cmdSelDir.Click
        ' Starting at My Computer lets the user pick any drive. The selected path has no trailing
        ' backslash, which cmdSave_Click adds.
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtIntraSavePath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub cmdCheckIntradayCommoditiesStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckIntradayCommoditiesStatus.Click
        Dim bActive As Boolean
        Dim entered_SN As String = BELRATO.SecurityLibrary.GenerateSerialNumber()
        Dim entered_PK As String = General.GetKeyValue("PK", "")

        If Not Main.LicenceIsValidForIntradayCommodities(entered_SN, entered_PK, General.GetKeyValue("UN", "").Trim, bActive) Then
            If Not bActive Then
                MessageBox.Show(Main.sExpMsg, General.LicensedTo(), MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                chkCommoditiesProActive.Checked = False
            End If
        Else
            chkCommoditiesProActive.Checked = True
        End If

        If chkCommoditiesProActive.Checked Then
            General.SetKeyValue("CommodityIntradayActive", "1")
            grpProSettings.Enabled = True
        Else
            General.SetKeyValue("CommodityIntradayActive", "0")
            ' This mirrors cmdCheckIntradayStatus_Click: the Pro group stays enabled while the
            ' stock intraday box is still checked.
            If chkIntradayActive.Checked = False Then
                grpProSettings.Enabled = False
            End If
        End If
        MsgBox("Done")
    End Sub

    Private Sub cmdCheckIntradayForexStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckIntradayForexStatus.Click
        Dim bActive As Boolean
        Dim entered_SN As String = BELRATO.SecurityLibrary.GenerateSerialNumber()
        Dim entered_PK As String = General.GetKeyValue("PK", "")

        If Not Main.LicenceIsValidForIntradayForex(entered_SN, entered_PK, General.GetKeyValue("UN", "").Trim, bActive) Then
            If Not bActive Then
                MessageBox.Show(Main.sExpMsg, General.LicensedTo(), MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                chkForexProActive.Checked = False
            End If
        Else
            chkForexProActive.Checked = True
        End If

        ' A forex licence enables the Pro group, but on failure only chkIntradayActive is checked
        ' before disabling it. The commodities box is not considered here.
        If chkForexProActive.Checked Then
            General.SetKeyValue("ForexActive", "1")
            grpProSettings.Enabled = True
        Else
            General.SetKeyValue("ForexActive", "0")
            If chkIntradayActive.Checked = False Then
                grpProSettings.Enabled = False
            End If
        End If
        MsgBox("Done")
    End Sub
    Private Sub cmdGetIDSPStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetIDSPStatus.Click
        Dim bActive As Boolean
        Dim entered_SN As String = BELRATO.SecurityLibrary.GenerateSerialNumber()
        Dim entered_PK As String = General.GetKeyValue("PK", "")

        If Not Main.LicenceIsValidForIDSP(entered_SN, entered_PK, General.GetKeyValue("UN", "").Trim, bActive) Then
            If Not bActive Then
                MessageBox.Show(Main.sExpMsg, General.LicensedTo(), MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                chkIDSP.Checked = False
            End If
        Else
            chkIDSP.Checked = True
        End If

        ' This result is saved only under IntradayStockPicks. It changes no group enablement, and
        ' the Load code never sets chkIDSP.
        If chkIDSP.Checked Then
            General.SetKeyValue("IntradayStockPicks", "1")
        Else
            General.SetKeyValue("IntradayStockPicks", "0")
        End If
        MsgBox("Done")
    End Sub
End Class
