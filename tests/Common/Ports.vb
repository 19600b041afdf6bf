Imports System.Net

Public Module Ports
    ''' <summary>A TCP port on the loopback address that nothing listens on now.</summary>
    Public Function FreePort() As Integer
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function
End Module
