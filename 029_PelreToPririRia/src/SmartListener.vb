Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Accepts TCP clients on a port. Each client gets its own server from the factory, which is told
''' the server type and then handed the client. The live servers are kept until they remove
''' themselves or the listener closes.
''' </summary>
Public Class SmartListener

    Private Shared m_Servers As New ArrayList

    Private m_Factory As IServerFactory
    Private m_ServerType As String
    Private m_Listener As TcpListener
    Private m_Thread As Thread

    Public Sub New(ByVal factory As IServerFactory, ByVal serverType As String)
        m_Factory = factory
        m_ServerType = serverType
    End Sub

    Public Sub ListenOn(ByVal port As Integer)
        m_Listener = New TcpListener(IPAddress.Any, port)
        m_Listener.Start()
        m_Thread = New Thread(AddressOf AcceptClients)
        m_Thread.IsBackground = True
        m_Thread.Start()
    End Sub

    ''' <summary>
    ''' Stops listening and closes the servers still connected.
    ''' </summary>
    Public Sub Close()
        If Not m_Listener Is Nothing Then m_Listener.Stop()
        m_Listener = Nothing
        Dim servers As Object()
        SyncLock m_Servers.SyncRoot
            servers = m_Servers.ToArray()
        End SyncLock
        For Each server As IServer In servers
            server.Close()
        Next
    End Sub

    Public Shared Sub Remove(ByVal server As IServer)
        SyncLock m_Servers.SyncRoot
            m_Servers.Remove(server)
        End SyncLock
    End Sub

    Private Sub AcceptClients()
        Dim listener As TcpListener = m_Listener
        Dim client As TcpClient
        Dim server As IServer
        Do
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Exit Do
            End Try
            server = m_Factory.GetServer()
            SyncLock m_Servers.SyncRoot
                m_Servers.Add(server)
            End SyncLock
            server.SetServerType(m_ServerType)
            server.ConnectTo(client)
        Loop
    End Sub

End Class
