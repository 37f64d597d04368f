' Lets the user edit an intraday trading profile kept in idprofile.xml under Main.gsINIPath, in
' the "Profile" section. The Load handler fills the text boxes from that file and uses built-in
' session times when no times are saved. The Save handler checks the required fields, writes all
' nine keys back and passes one value to General.SetKeyValue. The key names in the two handlers
' must match, or saved values will not appear when the form reopens.
Imports Easychart.Finance
Imports Easychart.Finance.DataProvider
Imports System.Windows.Forms
Imports XMLINI


Public Class frmIntradayProfile

    ''' <summary>
    ''' Checks start time, end time, max loss and max trades in that order, and the first empty one
    ''' stops the save before the file is opened. The other fields are not checked and may be saved
    ''' empty, and no field is checked for format.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If txtTime.Text = "" Then
            MsgBox("Enter prefered start time!")
            Exit Sub
        End If

        If txtEndTime.Text = "" Then
            MsgBox("Enter prefered end time!")
            Exit Sub
        End If

        If txtMaxLoss.Text = "" Then
            MsgBox("Enter Maximum loss that you can comfortably accept on a trading day!")
            Exit Sub
        End If

        If txtMaxTrades.Text = "" Then
            MsgBox("Enter Maximum trades that you may do on a given trading day!")
            Exit Sub
        End If

        Dim Sett As New Settings(Main.gsINIPath & "idprofile.xml")

        ' Val keeps only the leading number of the text, so "2500" gives "2500", "12.5k" gives
        ' "12.5" and "" gives "0".
        General.SetKeyValue("QTY_MAXLOSS", Val(txtInvPerStock.Text).ToString())

        Sett.WriteString("Profile", "InvPerStock", txtInvPerStock.Text)
        Sett.WriteString("Profile", "MaxLoss", txtMaxLoss.Text)
        Sett.WriteString("Profile", "MaxProfit", txtMaxProfit.Text)
        Sett.WriteString("Profile", "MaxTrades", txtMaxTrades.Text)
        Sett.WriteString("Profile", "MaxTradesOpen", txtMaxOpenTrades.Text)
        Sett.WriteString("Profile", "PreferedTime", txtTime.Text)
        Sett.WriteString("Profile", "PreferedTimeEnd", txtEndTime.Text)
        Sett.WriteString("Profile", "PreferedTimeCommodities", txtCommTime.Text)
        Sett.WriteString("Profile", "PreferedTimeEndCommodities", txtCommEndTime.Text)
        Sett.Save()
        Sett = Nothing

        MsgBox("Your intraday trading profile has been saved!", MsgBoxStyle.OkOnly, General.LicensedTo())

        ' On a form shown with ShowDialog, setting DialogResult closes it and returns OK to the
        ' caller.
        Me.DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' The defaults are set before the file is read so that each time read can use the current box
    ''' value as its fallback.
    ''' </summary>
    Private Sub frmIntradayProfile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtTime.Text = "09.15"
        txtEndTime.Text = "15:20"

        txtCommTime.Text = "09:55"
        txtCommEndTime.Text = "23:30"

        ' The profile reads pass "" as their fallback, so a key with no saved value shows as an
        ' empty field; the time reads fall back to the defaults set above.
        Dim Sett As New Settings(Main.gsINIPath & "idprofile.xml")

        txtInvPerStock.Text = Sett.ReadString("Profile", "InvPerStock", "")
        txtMaxLoss.Text = Sett.ReadString("Profile", "MaxLoss", "")
        txtMaxProfit.Text = Sett.ReadString("Profile", "MaxProfit", "")
        txtMaxTrades.Text = Sett.ReadString("Profile", "MaxTrades", "")
        txtMaxOpenTrades.Text = Sett.ReadString("Profile", "MaxTradesOpen", "")
        txtTime.Text = Sett.ReadString("Profile", "PreferedTime", txtTime.Text)
        txtEndTime.Text = Sett.ReadString("Profile", "PreferedTimeEnd", txtEndTime.Text)
        txtCommTime.Text = Sett.ReadString("Profile", "PreferedTimeCommodities", txtCommTime.Text)
        txtCommEndTime.Text = Sett.ReadString("Profile", "PreferedTimeEndCommodities", txtCommEndTime.Text)
        Sett = Nothing
    End Sub

End Class
