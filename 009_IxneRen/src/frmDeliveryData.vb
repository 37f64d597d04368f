' Loads the delivery rows for one stock code from the OLE DB database named by the shared
' connection string and shows them in the form's grid, newest trade date first.
Imports System.Data.OleDb

Public Class frmDeliveryData

    Private m_DataSet As DataSet

    Public Sub Initialise(ByVal sStockCode As String)

        Dim strSelect As String
        Dim daExport As OleDbDataAdapter
        Dim dsExport As DataSet

        Dim cmdDetailExport As OleDbCommand
        Dim cnnTemp As OleDbConnection

        ' OLE DB binds each ? by position, so the parameter's name below does not matter; only its
        ' order does.
        strSelect = "SELECT * FROM StockDelivery" & _
                    " WHERE StockCode = ?" & _
                    " ORDER BY TradeDate DESC"
        Try

            cnnTemp = New OleDbConnection

            daExport = New OleDbDataAdapter
            dsExport = New DataSet
            cmdDetailExport = New OleDbCommand

            cnnTemp.ConnectionString = Main.gsConStr
            cnnTemp.Open()

            cmdDetailExport.CommandText = strSelect
            cmdDetailExport.Connection = cnnTemp
            ' A Nothing code becomes an empty string, so the query still runs.
            cmdDetailExport.Parameters.AddWithValue("@StockCode", If(sStockCode, String.Empty))

            daExport.SelectCommand = cmdDetailExport
            daExport.Fill(dsExport, "datasetname")
            dgDelivery.DataSource = dsExport
            dgDelivery.DataMember = "datasetname"

            cnnTemp.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If cnnTemp IsNot Nothing Then cnnTemp.Close()
        End Try
    End Sub
End Class
