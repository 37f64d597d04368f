' Loads a security's stored alert (two conditions with prices, plus two remarks) into the dialog's
' controls, then on save replaces that stored alert with the values now on screen. Initialise must
' run before the dialog is shown, because it sets the fields that the save handler later passes
' on.
Option Explicit On 

Imports System.Data.OleDb
Imports BELRATO.OleDBLibrary
Imports BELRATO.DataLibrary

Public Class frmAlertData

    Private SecuritySymbol As String
    Private SecurityName As String
    Private SecurityFilename As String

    ''' <summary>
    ''' Fills the controls from each Alerts row whose StockCode matches, so if several rows match,
    ''' the last one read sets the values. If no row matches, the controls keep their previous text.
    ''' </summary>
    Public Sub Initialise(sStockCode As String, sStockName As String, sFilePath As String)
        SecuritySymbol = sStockCode
        SecurityName = sStockName
        SecurityFilename = sFilePath
        lblActStock.Text = sStockCode & "-" & sStockName
        lblActFile.Text = sFilePath

        Dim oDr As OleDbDataReader
        Dim sSQL As String
        Dim oConn As OleDbConnection = Nothing
        Dim iErr As Integer = 0
        sSQL = "SELECT * FROM Alerts WHERE StockCode = " & BELRATO.DataLibrary.EncloseStrInQuotes(sStockCode)
        oDr = GetDataReader(sSQL, gsConStr, oConn, iErr)
        While oDr.Read
            cboCond1.Text = GetColumnValue(oDr, "Condition1")
            ' A price is shown only when its condition is present, so no price appears without a
            ' condition.
            If cboCond1.Text <> "" Then
                txtPrice1.Text = GetColumnValue(oDr, "Price1")
            Else
                ' MUST CLEAR THE PRICE1. DO NOT REMOVE THIS ELSE CONDITION
                txtPrice1.Text = ""
            End If
            txtRem1.Text = GetColumnValue(oDr, "Rem1")

            cboCond2.Text = GetColumnValue(oDr, "Condition2")
            If cboCond2.Text <> "" Then
                txtPrice2.Text = GetColumnValue(oDr, "Price2")
            Else
                ' MUST CLEAR THE PRICE2. DO NOT REMOVE THIS ELSE CONDITION
                txtPrice2.Text = ""

            End If
            txtRem2.Text = GetColumnValue(oDr, "Rem2")
        End While
        oDr.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Saving deletes the old alert before adding the new one. Val turns non-numeric price text
    ''' into a number, so "12abc" becomes 12 and empty text becomes 0.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' Delete old alert
        RemoveFromAlert(SecuritySymbol)
        ' Add new alert
        AddToAlert(SecuritySymbol, SecurityName, SecurityFilename, cboCond1.Text, Val(txtPrice1.Text), cboCond2.Text, Val(txtPrice2.Text), txtRem1.Text, txtRem2.Text)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
