''' <summary>
''' Turns market price, stop loss and target into absolute risk and reward distances and a ratio
''' shown as 1 to reward divided by risk. Each input must give Val a positive number, or calculation
''' stops with a message. Price 100, stop 95 and target 110 give risk 5, reward 10 and ratio 1:2.00;
''' a stop equal to the price leaves the ratio blank.
''' </summary>
Public Class RRCalculator

	Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub cmdClearValues_Click(sender As Object, e As EventArgs) Handles cmdClearValues.Click
		txtMarketPrice.Text = ""
		txtStopLoss.Text = ""
		txtTarget.Text = ""
		lblRisk.Text = ""
		lblReward.Text = ""
		lblRR.Text = ""
	End Sub

	Private Sub cmdCalculate_Click(sender As Object, e As EventArgs) Handles cmdCalculate.Click
		If Val(txtMarketPrice.Text) <= 0 Then
			MsgBox("Enter a positive number for market price")
			Exit Sub
		End If
		If Val(txtStopLoss.Text) <= 0 Then
			MsgBox("Enter a positive number for stop loss")
			Exit Sub
		End If
		If Val(txtTarget.Text) <= 0 Then
			MsgBox("Enter a positive number for target")
			Exit Sub
		End If
		lblRisk.Text = Math.Abs(Val(txtMarketPrice.Text) - Val(txtStopLoss.Text))
		lblReward.Text = Math.Abs(Val(txtTarget.Text) - Val(txtMarketPrice.Text))
		If Val(lblRisk.Text) = 0 Then
			lblRR.Text = ""
			Exit Sub
		End If
		lblRR.Text = "1:" & Format(Math.Abs(Val(lblReward.Text) / Val(lblRisk.Text)), "0.00")
	End Sub
End Class
