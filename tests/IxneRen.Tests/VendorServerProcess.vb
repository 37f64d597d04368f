Imports System.Net.Sockets

' The vendor's web site stand-in (VendorServer.exe beside the tests) on a free port, serving sSite and keeping what is sent
' in sReceived; http_proxy points at it once it answers.
Friend Module VendorServerProcess
    Friend Function StartVendorServer(sSite As String, sReceived As String, ByRef nPort As Integer) As Process
        Dim l As New TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        nPort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VendorServer.exe") & """ " &
                                              nPort & " """ & sSite & """ """ & sReceived & """") With {.UseShellExecute = False})
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", nPort)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & nPort)
        Return server
    End Function
End Module
