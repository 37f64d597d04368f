''' <summary>
''' Checks trades against an intraday risk profile loaded from idprofile.xml and raises warnings
''' when they break it. ReadProfile must run first: it fills the limits and sets bProfileExist, and
''' every check and query exits early while that flag is False. CheckRulesBeforeAddTrans and
''' CheckRulesAfterAddTrans run on either side of adding a trade. Each warning goes into the main
''' form's risk list, and also into a message box when bVerbose is set. StopLossTriggered and
''' TargetReached read the portfolio list view's row icons instead of prices, so they depend on
''' whatever code sets those icons.
''' </summary>
Public Class CIntradayRiskProfile
    Public dMaxLoss As Double = 0.0
    Public dMaxProfit As Double = 0.0
    Public nMaxTrades As Integer = 0
    Public nMaxTradesOpen As Integer = 0
    Public dtStartTime As Date
    Public sEndTime As String
    Public dtStartTimeCommodities As Date
    Public sEndTimeCommodities As String
    Public gMaxInvestmentPerStock As Double = 0.0
    Public bProfileExist As Boolean
    Public Sub ReadProfile()
        Dim oXMLINI As XMLINI.Settings
        ' The flag is cleared first and set True only after every key has been read, so a missing
        ' file or any exception leaves checks disabled. Fields assigned before a failure still
        ' keep their new values.
        bProfileExist = False
        Try
            If My.Computer.FileSystem.FileExists(gsINIPath & "idprofile.xml") = False Then Exit Sub
            oXMLINI = New XMLINI.Settings(gsINIPath & "idprofile.xml")
            ' Val of a missing key's empty string gives 0. A zero nMaxTrades or nMaxTradesOpen
            ' turns that check off, but a zero dMaxLoss makes any positive stop-loss exposure
            ' exceed the limit.
            gMaxInvestmentPerStock = Val(oXMLINI.ReadString("Profile", "InvPerStock", ""))
            dMaxLoss = Val(oXMLINI.ReadString("Profile", "MaxLoss", ""))
            dMaxProfit = Val(oXMLINI.ReadString("Profile", "MaxProfit", ""))
            nMaxTrades = CInt(Val(oXMLINI.ReadString("Profile", "MaxTrades", "")))
            nMaxTradesOpen = CInt(Val(oXMLINI.ReadString("Profile", "MaxTradesOpen", "")))
            If oXMLINI.ReadString("Profile", "PreferedTime", "") = "" Then
                ' With no preferred time set, trading is treated as allowed from 12:00 today.
                dtStartTime = New Date(Now.Year, Now.Month, Now.Day, 12, 0, 0)
            Else
                dtStartTime = BELRATO.DateLibrary.ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), oXMLINI.ReadString("Profile", "PreferedTime", ""))
            End If
            sEndTime = oXMLINI.ReadString("Profile", "PreferedTimeEnd", "")
            If oXMLINI.ReadString("Profile", "PreferedTimeCommodities", "") = "" Then
                dtStartTimeCommodities = New Date(Now.Year, Now.Month, Now.Day, 12, 0, 0)
            Else
                dtStartTimeCommodities = BELRATO.DateLibrary.ConvertDateInternalToVB(Format(Now, "dd.MM.yyyy"), oXMLINI.ReadString("Profile", "PreferedTimeCommodities", ""))
            End If
            sEndTimeCommodities = oXMLINI.ReadString("Profile", "PreferedTimeEndCommodities", "")
            oXMLINI = Nothing
            bProfileExist = True
        Catch ex As Exception
        End Try
    End Sub

    Public Sub CheckRulesBeforeAddTrans(ByVal bVerbose As Boolean)
        Dim s As String
        If bProfileExist = False Then Exit Sub
        ' Only the start time is enforced here; sEndTime is read but not compared in this class.
        If Now < dtStartTime Then
            s = "You have said in your profile that you will start trading only after " & Format(dtStartTime, "HH:mm") & ". It is now " & Format(Now, "HH:mm") & " hrs. You should really stick to your planning to avoid unnecessary risks."
            If bVerbose = True Then MsgBox((s), MsgBoxStyle.Information, LicensedTo())
            gfrmMain.AddToRiskMgmtList(s)

        End If
        ' This call is made on every check while a profile exists, whether or not the start-time
        ' warning fired.
        gfrmPM.IntraFileChangedNotification_PLErrorOnAddTrans(bVerbose)
    End Sub

    Public Sub CheckRulesAfterAddTrans(ByRef frm As frmPortfolioDetail, ByVal bVerbose As Boolean)
        Dim lvi As ListViewItem
        Dim s As String
        Dim nOpenTrades As Integer = 0

        If bProfileExist = False Then Exit Sub
        ' Runs before the list view is counted below, so the counts reflect whatever this call
        ' leaves in lvPM.
        gfrmPM.ShowPortfolioDetails()
        If Val(frm.txtStopLoss.Text) > 0 Then
            ' The risk is the distance from rate to stop times quantity. For example, rate 100,
            ' stop 95 and quantity 50 give 250, which warns when dMaxLoss is 200.
            If Math.Abs(Val(frm.txtRate.Text) - Val(frm.txtStopLoss.Text)) * Val(frm.txtQuantity.Text) > dMaxLoss Then
                s = "The stop loss for this trade exceeds your maximum daily loss limit set in your intraday profile. Kindly take appropriate action."
                If bVerbose = True Then MsgBox((s), MsgBoxStyle.Information, LicensedTo())
                gfrmMain.AddToRiskMgmtList(s)

            End If
        End If

        If nMaxTrades <> 0 Then
            ' An exact match reports the last allowed trade; a higher count reports the overrun.
            If gfrmPM.lvPM.Items.Count = nMaxTrades Then
                s = "You have said in your profile that you will enter maximum of  " & nMaxTrades.ToString & " trades. You have just entered your trade number " & nMaxTrades.ToString
                If bVerbose = True Then MsgBox((s), MsgBoxStyle.Information, LicensedTo())
                gfrmMain.AddToRiskMgmtList(s)

            ElseIf gfrmPM.lvPM.Items.Count > nMaxTrades Then
                s = "You have said in your profile that you will enter maximum of  " & nMaxTrades.ToString & " trades. You have exceeded the count (" & gfrmPM.lvPM.Items.Count.ToString & "). You should really stick to your planning to avoid unnecessary risks."
                If bVerbose = True Then MsgBox((s), MsgBoxStyle.Information, LicensedTo())
                gfrmMain.AddToRiskMgmtList(s)

            End If
        End If

        If nMaxTradesOpen <> 0 Then
            For Each lvi In gfrmPM.lvPM.Items
                ' A row counts as open when its second column parses to a nonzero value. Text that
                ' does not parse gives 0, so that row is not counted.
                If Val(lvi.SubItems(1).Text) <> 0 Then nOpenTrades = nOpenTrades + 1
            Next lvi
            If nOpenTrades = nMaxTradesOpen Then
                s = "You have said in your profile that you will have maximum of  " & nMaxTradesOpen.ToString & " open trades. You have just entered your trade number " & nOpenTrades.ToString
                If bVerbose = True Then MsgBox((s), MsgBoxStyle.Information, LicensedTo())
                gfrmMain.AddToRiskMgmtList(s)

            ElseIf nOpenTrades > nMaxTradesOpen Then
                s = "You have said in your profile that you will have maximum of  " & nMaxTradesOpen.ToString & " open trades. You have exceeded the count (" & nOpenTrades.ToString & "). You should really stick to your planning to avoid unnecessary risks."
                If bVerbose = True Then MsgBox((s), MsgBoxStyle.Information, LicensedTo())
                gfrmMain.AddToRiskMgmtList(s)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the text of each row showing image 1 to sStocks, comma-separated; two such rows A
    ''' and B give "A,B". The result is True whenever sStocks ends up non-empty, including when the
    ''' caller passed in text and no row matched.
    ''' </summary>
    Public Function StopLossTriggered(ByRef sStocks As String) As Boolean
        Dim lvi As ListViewItem

        StopLossTriggered = False

        If bProfileExist = False Then Exit Function
        For Each lvi In gfrmPM.lvPM.Items
            If lvi.ImageIndex = 1 Then
                If sStocks <> "" Then sStocks = sStocks & ","
                sStocks = sStocks & lvi.Text
            End If
        Next lvi
        If sStocks <> "" Then StopLossTriggered = True
    End Function

    Public Function TargetReached(ByRef sStocks As String) As Boolean
        Dim lvi As ListViewItem

        TargetReached = False

        If bProfileExist = False Then Exit Function
        For Each lvi In gfrmPM.lvPM.Items
            ' Same as StopLossTriggered, but selects rows showing image 2.
            If lvi.ImageIndex = 2 Then
                If sStocks <> "" Then sStocks = sStocks & ","
                sStocks = sStocks & lvi.Text
            End If
        Next lvi
        If sStocks <> "" Then TargetReached = True
    End Function

    Public Sub New()
        MyBase.New()
        dMaxLoss = 0.0
        dMaxProfit = 0.0
        nMaxTrades = 0
        nMaxTradesOpen = 0
        ' Start times default to now; this has no effect until ReadProfile sets bProfileExist.
        dtStartTime = Now
        bProfileExist = False
        dtStartTimeCommodities = Now
    End Sub
End Class
