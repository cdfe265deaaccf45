' Declares what a server handed a TCP client must support.
Imports System.Net.Sockets

Public Interface IServer
    Sub ConnectTo(ByVal Client As TcpClient)
    Sub SetServerType(ByVal ServerType As String)
    Sub Close()
End Interface
