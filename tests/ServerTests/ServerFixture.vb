Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports BeldeTia.LorsaBex
Imports Xunit

''' <summary>
''' The personal server as a user starts it: 020's window on a free loopback port (written to BlueSkyConfig.xml beside
''' the program, where the window reads it), its Run button clicked. The server keeps its files beside the program,
''' here the test's folder.
''' </summary>
Public Class ServerFixture
    Implements IDisposable

    Public ReadOnly Port As Integer = FreePort()
    Public ReadOnly Form As CRServer.CRServerForm
    Public ReadOnly Base As String = AppDomain.CurrentDomain.BaseDirectory

    Public Sub New()
        Dim ini As New CRServerInit.CR.CRServerInitFile
        ini.ConfigSettings.DefaultPort = Port.ToString
        ini.ConfigSettings.AutoStart = False
        ini.WriteConfigFile()
        ini.Cleanup()
        Form = New CRServer.CRServerForm
        Form.Show()
        Application.DoEvents()
        Click("lblRun")
    End Sub

    Public Shared Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim p As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return p
    End Function

    ''' <summary>Clicks a control of the window (its handler, as a click raises it).</summary>
    Public Sub Click(ByVal Control As String)
        Form.GetType.GetMethod(Control & "_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Form, {Form, EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Public Function Field(Of T)(ByVal Name As String) As T
        Return CType(Form.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Form), T)
    End Function

    ''' <summary>022's client signed on as the seeded administrator.</summary>
    Public Function Connect(Optional ByVal Password As String = "manager") As VISServer
        Dim s As New VISServer
        Dim info = s.Connect("127.0.0.1", Port.ToString, "administrator", Password)
        Assert.Equal(VISServer.ConnectionInfo.OK, info)
        Return s
    End Function

    ''' <summary>
    ''' A request as the designer/admin client (011) sends it over 029's connection: the reply whose command is Reply,
    ''' or the server's error as an exception.
    ''' </summary>
    Public Function Ask(ByVal Command As String, ByVal Payload As Object, ByVal Reply As String, Optional ByVal Seconds As Integer = 60) As Object
        Dim got As New Concurrent.BlockingCollection(Of PelreTo.PririRia.CRProcessCommand)
        Dim conn As PelreTo.PririRia.SmartConnection = Open(got, Nothing)
        Try
            Dim cmd As New PelreTo.PririRia.CRProcessCommand(Command, PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            cmd.ObjectToProcess = Payload
            conn.Send(cmd)
            Dim answer As PelreTo.PririRia.CRProcessCommand = Nothing
            Dim seen As String = ""
            Dim limit As Date = Now.AddSeconds(Seconds)
            While got.TryTake(answer, 1000) OrElse Now < limit
                If answer Is Nothing Then Continue While
                seen &= answer.Command & " "
                If answer.Command = Reply Then Return answer.ObjectToProcess
                If answer.Command = "PROCESSSERVERERROR" Then Throw New InvalidOperationException(CType(answer.ObjectToProcess, PelreTo.PririRia.CRServerError).ErrorMessage)
                answer = Nothing
            End While
            Throw New TimeoutException(Command & " got " & seen)
        Finally
            conn.Disconnect()
        End Try
    End Function

    ''' <summary>
    ''' A connection as 011 opens it, once the server has sent it its connection data (Hello, the SENDCLIENTINFO command):
    ''' as 011 does, requests go only after that (the server reads its files for it while the connection's requests are
    ''' already being answered). Got receives what the server sends.
    ''' </summary>
    Public Function Open(ByVal Got As Concurrent.BlockingCollection(Of PelreTo.PririRia.CRProcessCommand), ByRef Hello As PelreTo.PririRia.CRProcessCommand) As PelreTo.PririRia.SmartConnection
        Dim conn As New PelreTo.PririRia.SmartConnection
        conn.RunInBackground = True
        AddHandler conn.DataReceived, Sub(data As Object) Got.Add(CType(data, PelreTo.PririRia.CRProcessCommand))
        conn.ConnectTo("127.0.0.1", Port)
        While Got.TryTake(Hello, 30000) AndAlso Hello.Command <> "SENDCLIENTINFO"
        End While
        Return conn
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Click("lblStop")
        Form.Dispose()
    End Sub
End Class

<CollectionDefinition("server")>
Public Class ServerCollection
    Implements ICollectionFixture(Of ServerFixture)
End Class
