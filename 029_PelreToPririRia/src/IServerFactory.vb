''' <summary>
''' Supplies IServer instances to callers that need a server.
''' </summary>
Public Interface IServerFactory
    Function GetServer() As IServer
End Interface
