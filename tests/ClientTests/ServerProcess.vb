Imports System.Net
Imports System.Net.Sockets
Imports Xunit

''' <summary>
''' The CR server as its own program, as a user runs it beside the client: 020's window started from the tests' folder
''' on a free loopback port with its auto start on (both written to BlueSkyConfig.xml beside it, where it reads them),
''' stopped when the tests are done. It keeps its files (users, application domains, jobs) in that folder.
''' </summary>
Public Class ServerProcess
    Implements IDisposable

    Public ReadOnly Port As Integer
    Private ReadOnly m_Server As Process

    Public Sub New()
        Port = FreePort()
        Dim ini As New CRServerInit.CR.CRServerInitFile
        ini.ConfigSettings.DefaultPort = Port.ToString
        ini.ConfigSettings.AutoStart = True
        ini.WriteConfigFile()
        ini.Cleanup()
        Dim info As New ProcessStartInfo("mono", "CRServer.exe") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        m_Server = Process.Start(info)
        WaitForListener(Port, 60)
    End Sub

    ''' <summary>A loopback port that nothing listens on now.</summary>
    Friend Shared Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>Waits until a server accepts connections on the port.</summary>
    Friend Shared Sub WaitForListener(ByVal port As Integer, ByVal seconds As Integer)
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            Try
                Using c As New TcpClient("127.0.0.1", port)
                End Using
                Exit Do
            Catch ex As SocketException
                If Now > until Then Throw
                Threading.Thread.Sleep(250)
            End Try
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Server.HasExited Then m_Server.Kill()
        m_Server.WaitForExit(10000)
    End Sub
End Class

<CollectionDefinition("server")>
Public Class ServerCollection
    Implements ICollectionFixture(Of ServerProcess)
End Class
