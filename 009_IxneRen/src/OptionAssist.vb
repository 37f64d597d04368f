' Reads the NIFTY spot tick for 09:20 today and turns it into call and put strike prices. It shows
' those strikes with the current month's expiry from GetLastThursdayOfMonth. The open button
' builds an option symbol from each strike and opens a minute chart for each. Both strikes are
' kept in two fields that only the load handler sets, so charts open only after a positive spot
' was found.
Imports Easychart.Finance.DataProvider

Public Class OptionAssist
    ''' <summary>
    ''' Zero means no strike was derived; cmdOpen_Click refuses to open charts while either field is
    ''' zero.
    ''' </summary>
    Dim dPE As Double = 0
    Dim dCE As Double = 0

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Dispose()
    End Sub

    Private Sub OptionAssist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dSpotPrice As Double, sSpot As String, iSpot As Integer
        Dim dtExpiry As DateTime
        If My.Computer.FileSystem.FileExists(gsINIPath & "ot.rtf") Then
            Try
                RichTextBox1.LoadFile(gsINIPath & "ot.rtf")
            Catch ex As Exception
                MsgBox(ex.Message)
                ' Leaving only the Try block lets the strike calculation still run.
                Exit Try
            End Try
        End If
        GetSpecifyTickValue("NIFTY_SPOT", Format(Now, "yyyyMMdd"), "09:20", dSpotPrice)

        ' A missing or non-positive tick leaves both strikes at zero and the labels unset.
        If dSpotPrice <= 0 Then Exit Sub

        sSpot = Math.Truncate(dSpotPrice).ToString
        ' The last two digits of the whole part pick the branch; e.g. a spot of 22345.6 gives
        ' sSpot "22345" and iSpot 45, the middle case, so the put strike is 100 below the call
        ' strike.
        iSpot = CInt(sSpot.Substring(sSpot.Length - 2))
        If iSpot < 40 Then
            dCE = RoundToNearest100(CInt(dSpotPrice), False)
            dPE = dCE
        ElseIf iSpot < 60 Then
            dCE = RoundToNearest100(CInt(dSpotPrice), True)
            dPE = dCE - 100
        Else
            dCE = RoundToNearest100(CInt(Val(sSpot)), True)
            dPE = dCE
        End If

        dtExpiry = GetLastThursdayOfMonth(Now.Year, Now.Month)
        lblCE.Text = "CE:" & dCE.ToString & "-" & Format(dtExpiry, "MMMy")
        lblPE.Text = "PE:" & dPE.ToString & "-" & Format(dtExpiry, "MMMy")

        lblSpot.Text = "Spot: " & dSpotPrice.ToString

    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim dtExpiry As DateTime
        If Not dPE = 0 And Not dCE = 0 Then
            dtExpiry = GetLastThursdayOfMonth(Now.Year, Now.Month)
            Dim sCE As String = "NIFTY-" & Format(dtExpiry, "ddMMMyyyy") & "-" & dCE.ToString & "-CE"
            Dim sPE As String = "NIFTY-" & Format(dtExpiry, "ddMMMyyyy") & "-" & dPE.ToString & "-PE"
            OpenChart("", sCE, True, True, "", False, MetaStockTimeFrame.Minutes, True)
            OpenChart("", sPE, True, True, "", False, MetaStockTimeFrame.Minutes, True)

            ' If the form is shown modally, setting DialogResult closes it once both charts are
            ' opened.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            MsgBox("Option strike prices not determined. Cannot open charts")
        End If
    End Sub
End Class
