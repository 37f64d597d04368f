''' <summary>
''' Plain holder for a stock's SerID, code, name, path, StopLoss and CMP, with no behaviour.
''' </summary>
Public Class CSLStocks
    Public SerID As String
    Public StockCode As String
    Public StockName As String
    Public StockPath As String
    Public StopLoss As Double
    Public CMP As Double
End Class
