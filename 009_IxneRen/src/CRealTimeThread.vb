Imports System.Threading


''' <summary>
''' Each parameterless method creates a new CExplorer and runs one real-time scan. Any public fields
''' a scan uses must be set before the method is called.
''' </summary>
Public Class CRealTimeThread
    Public Event ThreadStart()
    Public Event ThreadFinish()
    Public Sub New()
    End Sub

    Public mVolume As String
    Public mPercentage As String
    Public mbNoGainLooseTM As Boolean = False
    Public msTradingSystem As String

    ''' <summary>
    ''' Uses mVolume and mPercentage as set by the caller; MarketActionComm makes the same call with
    ''' the last argument True.
    ''' </summary>
    Public Sub MarketAction()
        Dim objExplorer As CExplorer
        objExplorer = New CExplorer
        objExplorer.ExecuteExplorerRealTime_MarketAction_ID(mVolume, mPercentage, False)
    End Sub
    ''' <summary>
    ''' OBOS and Stochastics make the same call and differ only in the third argument.
    ''' </summary>
    Public Sub OBOS()
        Dim objExplorer As CExplorer
        objExplorer = New CExplorer
        objExplorer.ExecuteExplorerRealTime_TejiMandi(0, "OVBOVS", "OBOS")
    End Sub
    Public Sub Stochastics()
        Dim objExplorer As CExplorer
        objExplorer = New CExplorer
        objExplorer.ExecuteExplorerRealTime_TejiMandi(0, "OVBOVS", "STOC")
    End Sub
    Public Sub MarketActionComm()
        Dim objExplorer As CExplorer
        objExplorer = New CExplorer
        objExplorer.ExecuteExplorerRealTime_MarketAction_ID(mVolume, mPercentage, True)
    End Sub
    ''' <summary>
    ''' Raises ThreadStart and then ThreadFinish at once with no work between them. Exceptions
    ''' thrown by handlers are swallowed.
    ''' </summary>
    Public Sub TejiMandi()
        Try
            RaiseEvent ThreadStart()
            RaiseEvent ThreadFinish()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' ThreadStart is raised before the scan and ThreadFinish after it. There is no Try here, so if
    ''' the scan throws, ThreadFinish is never raised.
    ''' </summary>
    Public Sub IntradayBreak()
        Dim objExplorer As CExplorer
        RaiseEvent ThreadStart()
        objExplorer = New CExplorer
        objExplorer.ExecuteExplorerRealTime_IntradayBreakout("", "")
        RaiseEvent ThreadFinish()
    End Sub
End Class
