Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports PelreTo.PririRia
Imports Xunit

''' <summary>
''' A minimal server of the test's own, made the way 003's CRServer is (it inherits SmartConnection
''' and implements IServer), while CRServer is not in the build. It answers each command X with
''' PROCESSX carrying the same object, and does not answer SILENT.
''' </summary>
Friend Class EchoServer
    Inherits SmartConnection
    Implements IServer

    Public ServerType As String
    Public ReadOnly Received As New BlockingCollection(Of Object)
    Public ReadOnly Closed As New ManualResetEvent(False)

    Private Sub SetServerType(ByVal TheServerType As String) Implements IServer.SetServerType
        ServerType = TheServerType
    End Sub

    Private Sub ConnectTo(ByVal client As TcpClient) Implements IServer.ConnectTo
        MyBase.ConnectTo(client)
    End Sub

    Private Sub Close() Implements IServer.Close
        Disconnect()
        SmartListener.Remove(Me)
    End Sub

    Private Sub EchoServer_DataReceived(ByVal data As Object) Handles MyBase.DataReceived
        Received.Add(data)
        Dim cmd As CRProcessCommand = TryCast(data, CRProcessCommand)
        If cmd IsNot Nothing AndAlso cmd.Command <> "SILENT" Then
            Dim reply As New CRProcessCommand("PROCESS" & cmd.Command, CRProcessCommand.CRCommandState.bTerminal)
            reply.ObjectToProcess = cmd.ObjectToProcess
            Send(reply)
        End If
    End Sub

    Private Sub EchoServer_ConnectionClosed() Handles MyBase.ConnectionClosed
        Closed.Set()
    End Sub
End Class

Friend Class EchoFactory
    Implements IServerFactory

    Public ReadOnly Servers As New BlockingCollection(Of EchoServer)

    Public Function GetServer() As IServer Implements IServerFactory.GetServer
        Dim server As New EchoServer
        Servers.Add(server)
        Return server
    End Function
End Class

Public Class TransportTests
    Implements IDisposable

    Private ReadOnly m_Factory As New EchoFactory
    Private ReadOnly m_Listener As SmartListener
    Private ReadOnly m_Port As Integer
    Private ReadOnly m_Client As New SmartConnection
    Private ReadOnly m_ClientReceived As New BlockingCollection(Of Object)
    Private ReadOnly m_ClientClosed As New ManualResetEvent(False)

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        m_Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        m_Listener = New SmartListener(m_Factory, "PERSONAL")
        m_Listener.ListenOn(m_Port)
        AddHandler m_Client.DataReceived, Sub(data As Object) m_ClientReceived.Add(data)
        AddHandler m_Client.ConnectionClosed, Sub() m_ClientClosed.Set()
        m_Client.RunInBackground = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Client.Disconnect()
        m_Listener.Close()
    End Sub

    Private Function Connect() As EchoServer
        m_Client.Synchronize(Nothing)
        m_Client.ConnectTo("127.0.0.1", m_Port.ToString)
        Assert.True(m_Client.ConnectionValid)
        Dim server As EchoServer = Nothing
        Assert.True(m_Factory.Servers.TryTake(server, 5000))
        Return server
    End Function

    Private Function NextObject(ByVal queue As BlockingCollection(Of Object)) As Object
        Dim obj As Object = Nothing
        Assert.True(queue.TryTake(obj, 5000), "nothing arrived")
        Return obj
    End Function

    <Fact>
    Public Sub Commands_travel_both_ways_whole_with_one_DataReceived_per_object()
        Dim server As EchoServer = Connect()
        Dim msg As New CRSimpleMessage("C:\jobs\daily.xml")
        msg.UDF1 = "Sales"
        msg.UDF7 = "last"
        msg.Obj = New String() {"a", "b"}
        Dim first As New CRProcessCommand("SENDDIRECTORYINFO", CRProcessCommand.CRCommandState.Ask)
        first.ObjectToProcess = msg
        m_Client.Send(first)
        m_Client.Send(New CRProcessCommand("PING", CRProcessCommand.CRCommandState.Ask))

        Dim atServer As CRProcessCommand = CType(NextObject(server.Received), CRProcessCommand)
        Assert.Equal("PERSONAL", server.ServerType)
        Assert.Equal("SENDDIRECTORYINFO", atServer.Command)
        Dim got As CRSimpleMessage = CType(atServer.ObjectToProcess, CRSimpleMessage)
        Assert.Equal("C:\jobs\daily.xml", got.Message)
        Assert.Equal("Sales", got.UDF1)
        Assert.Equal("last", got.UDF7)
        Assert.Equal(New String() {"a", "b"}, CType(got.Obj, String()))

        Dim reply1 As CRProcessCommand = CType(NextObject(m_ClientReceived), CRProcessCommand)
        Dim reply2 As CRProcessCommand = CType(NextObject(m_ClientReceived), CRProcessCommand)
        Assert.Equal("PROCESSSENDDIRECTORYINFO", reply1.Command)
        Assert.Equal("Sales", CType(reply1.ObjectToProcess, CRSimpleMessage).UDF1)
        Assert.Equal("PROCESSPING", reply2.Command)
        Thread.Sleep(300)
        Assert.Equal(0, m_ClientReceived.Count)
        Assert.Equal(1, server.Received.Count)
    End Sub

    <Fact>
    Public Sub Closing_one_side_raises_ConnectionClosed_on_the_other()
        Dim server As EchoServer = Connect()
        m_Client.Disconnect()
        Assert.True(server.Closed.WaitOne(5000))
        Assert.False(server.ConnectionValid)
        Assert.False(m_ClientClosed.WaitOne(300))

        Dim client2 As New SmartConnection
        Dim closed2 As New ManualResetEvent(False)
        AddHandler client2.ConnectionClosed, Sub() closed2.Set()
        client2.ConnectTo("127.0.0.1", m_Port)
        Dim server2 As EchoServer = Nothing
        Assert.True(m_Factory.Servers.TryTake(server2, 5000))
        m_Listener.Close()
        Assert.True(closed2.WaitOne(5000))
        Assert.False(client2.ConnectionValid)
        Assert.False(New CRGlobalFunctions().ValidateConnection(client2, False))
    End Sub

    <Fact>
    Public Sub ConnectTo_a_port_where_nobody_listens_leaves_the_connection_invalid()
        m_Listener.Close()
        Dim conn As New SmartConnection
        conn.ConnectTo("127.0.0.1", m_Port, False)
        Assert.False(conn.ConnectionValid)
        Assert.False(New CRGlobalFunctions().ValidateConnection(conn, False))
        Assert.False(New CRGlobalFunctions().ValidateConnection(Nothing, False))
    End Sub

    <Fact>
    Public Sub CRSendAndWait_passes_the_reply_on_and_then_no_timeout()
        Connect()
        Dim responses As New BlockingCollection(Of Object)
        Dim timedOut As New ManualResetEvent(False)
        Dim waiter As New CRSendAndWait(m_Client, 1, Sub(obj As Object) responses.Add(obj), Sub() timedOut.Set())
        waiter.Send(New CRProcessCommand("ADMIN_REQUESTAPPDOMAINLIST", CRProcessCommand.CRCommandState.Ask))
        Assert.Equal("PROCESSADMIN_REQUESTAPPDOMAINLIST", CType(NextObject(responses), CRProcessCommand).Command)
        Assert.False(timedOut.WaitOne(1500))
    End Sub

    <Fact>
    Public Sub CRSendAndWait_raises_ServerTimeout_when_no_reply_comes()
        Connect()
        Dim responses As New BlockingCollection(Of Object)
        Dim timedOut As New ManualResetEvent(False)
        Dim waiter As New CRSendAndWait(m_Client, 1)
        AddHandler waiter.ServerResponse, Sub(obj As Object) responses.Add(obj)
        AddHandler waiter.ServerTimeout, Sub() timedOut.Set()
        waiter.Send(New CRProcessCommand("SILENT", CRProcessCommand.CRCommandState.Ask))
        Assert.True(timedOut.WaitOne(5000))
        Assert.Equal(0, responses.Count)
    End Sub

    <Fact>
    Public Sub A_frame_cut_short_is_not_taken_for_an_object()
        Dim raw As New TcpClient("127.0.0.1", m_Port)
        Dim server As EchoServer = Nothing
        Assert.True(m_Factory.Servers.TryTake(server, 5000))
        Dim stream As NetworkStream = raw.GetStream()
        StreamHelper.WriteObject(New CRSimpleMessage("whole"), stream)
        Dim frame As New MemoryStream
        StreamHelper.WriteObject(New CRSimpleMessage("cut short"), frame)
        stream.Write(frame.ToArray(), 0, CInt(frame.Length) - 10)
        raw.Close()

        Assert.True(server.Closed.WaitOne(5000))
        Assert.Equal("whole", CType(NextObject(server.Received), CRSimpleMessage).Message)
        Assert.Equal(0, server.Received.Count)
    End Sub

    <Fact>
    Public Sub A_frame_whose_length_arrives_in_two_pieces_is_read_whole()
        Dim raw As New TcpClient("127.0.0.1", m_Port)
        Dim server As EchoServer = Nothing
        Assert.True(m_Factory.Servers.TryTake(server, 5000))
        Dim stream As NetworkStream = raw.GetStream()
        Dim frame As New MemoryStream
        StreamHelper.WriteObject(New CRSimpleMessage("split"), frame)
        stream.Write(frame.ToArray(), 0, 3)
        Thread.Sleep(300)
        stream.Write(frame.ToArray(), 3, CInt(frame.Length) - 3)

        Assert.Equal("split", CType(NextObject(server.Received), CRSimpleMessage).Message)
        raw.Close()
    End Sub

    <Fact>
    Public Sub CRSendAndWaitForm_closes_with_the_expected_reply()
        Connect()
        Dim ping As New CRProcessCommand("PING", CRProcessCommand.CRCommandState.Ask)
        ping.ObjectToProcess = New CRSimpleMessage("OK")
        Dim waitForm As New CRSendAndWaitForm(m_Client, 5)
        waitForm.SendObject = ping
        waitForm.SendOnShowDialog = True
        waitForm.HideWindow = True
        waitForm.ExpectedReturnCommand = "PROCESSPING"
        waitForm.ShowDialog()
        Assert.False(waitForm.TimedOutFlag)
        Assert.Equal("PROCESSPING", CType(waitForm.ReturnObject, CRProcessCommand).Command)
        waitForm.UnHookEvents()
        waitForm.Dispose()
    End Sub

    <Fact>
    Public Sub CRServerDirectoryInfo_lists_a_folder_across_the_wire_and_nothing_for_a_missing_one()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "Sales"))
        File.WriteAllText(Path.Combine(dir, "Daily.xml"), "<job/>")
        Connect()
        Dim cmd As New CRProcessCommand("SENDDIRECTORYINFO", CRProcessCommand.CRCommandState.Ask)
        cmd.ObjectToProcess = New CRServerDirectoryInfo(dir)
        m_Client.Send(cmd)
        Dim info As CRServerDirectoryInfo = CType(CType(NextObject(m_ClientReceived), CRProcessCommand).ObjectToProcess, CRServerDirectoryInfo)
        Assert.Equal("Sales", info.ServerDirectories.Single().Name)
        Assert.Equal("Daily.xml", info.ServerFiles.Single().Name)
        Directory.Delete(dir, True)

        Dim missing As New CRServerDirectoryInfo(dir)
        Assert.Null(missing.ServerDirectories)
        Assert.Null(missing.ServerFiles)
    End Sub

End Class
