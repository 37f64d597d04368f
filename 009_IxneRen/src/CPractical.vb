''' <summary>
''' Plain data holder for one stock analysis record, kept entirely as strings. It carries the
''' stock's identity and file locations, periodicity, indicator readings, support and resistance
''' levels, and a trade plan with stop loss, target, risk, reward and verdict. It has no methods, so
''' other code fills and reads it.
''' </summary>
Public Class CPractical
    Public PracticalDate As String
    Public StockClose As String
    Public StockCode As String
    Public StockName As String
    Public StockFilename As String
    Public SecurityFilePath As String

    Public Periodicity As String

    Public Candlestick As String
    Public Volume As String
    Public MA As String
    Public Stoc As String
    Public RSI As String
    Public MACD As String
    Public CP As String
    Public PP As String
    Public Support1 As String
    Public Support2 As String
    Public Support3 As String
    Public Resistance1 As String
    Public Resistance2 As String
    Public Resistance3 As String
    Public MC As String

    Public StopLoss As String
    Public Target As String
    Public TargetTime As String
    Public Risk As String
    Public Reward As String
    Public RR As String
    Public Verdict As String
    Public CSInfo As String
End Class
