Imports System.ComponentModel
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' One end of a TCP connection that carries whole objects. Each Send writes one frame through
''' StreamHelper.WriteObject, and a reader thread raises DataReceived for each frame that
''' StreamHelper.ReadObject turns back into an object. ConnectionClosed is raised when the other
''' side goes away; a Disconnect from this side raises nothing here.
''' </summary>
Public Class SmartConnection

    Public Event DataReceived(ByVal data As Object)
    Public Event ConnectionClosed()

    Private m_Client As TcpClient
    Private m_Stream As NetworkStream
    Private m_Reader As Thread
    Private m_Target As ISynchronizeInvoke
    Private m_RunInBackground As Boolean
    Private m_Disconnected As Boolean
    Private ReadOnly m_SendLock As New Object

    ''' <summary>
    ''' Events are raised through this target (a form or control) when it is set. With Nothing
    ''' they are raised on the reader thread.
    ''' </summary>
    Public Sub Synchronize(ByVal target As ISynchronizeInvoke)
        m_Target = target
    End Sub

    ''' <summary>
    ''' The reader thread is a background thread, so it does not keep the program alive.
    ''' </summary>
    Public Property RunInBackground() As Boolean
        Get
            Return m_RunInBackground
        End Get
        Set(ByVal Value As Boolean)
            m_RunInBackground = Value
            If Not m_Reader Is Nothing AndAlso m_Reader.IsAlive Then m_Reader.IsBackground = Value
        End Set
    End Property

    Public ReadOnly Property ConnectionValid() As Boolean
        Get
            Dim client As TcpClient = m_Client
            Return Not m_Disconnected AndAlso Not client Is Nothing AndAlso client.Connected
        End Get
    End Property

    ''' <summary>
    ''' A failed connect leaves ConnectionValid False; ShowErrors also tells the user why.
    ''' </summary>
    Public Sub ConnectTo(ByVal host As String, ByVal port As Integer, Optional ByVal ShowErrors As Boolean = False)
        Try
            ConnectTo(New TcpClient(host, port))
        Catch ex As Exception
            If ShowErrors Then MsgBox("Unable to connect to " & host & ":" & port & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Public Sub ConnectTo(ByVal client As TcpClient)
        m_Client = client
        m_Stream = client.GetStream()
        m_Disconnected = False
        m_Reader = New Thread(AddressOf ReadFrames)
        m_Reader.IsBackground = m_RunInBackground
        m_Reader.Start()
    End Sub

    ''' <summary>
    ''' Nothing is sent while no connection is open. A write that fails closes the socket, and
    ''' the reader then raises ConnectionClosed.
    ''' </summary>
    Public Sub Send(ByVal obj As Object)
        Dim stream As NetworkStream = m_Stream
        If stream Is Nothing Then Exit Sub
        SyncLock m_SendLock
            Try
                StreamHelper.WriteObject(obj, stream)
            Catch ex As IOException
                CloseSocket()
            Catch ex As ObjectDisposedException
            End Try
        End SyncLock
    End Sub

    Public Sub Disconnect()
        m_Disconnected = True
        CloseSocket()
    End Sub

    Private Sub CloseSocket()
        Dim client As TcpClient = m_Client
        If Not client Is Nothing Then client.Close()
    End Sub

    Private Sub ReadFrames()
        Dim client As TcpClient = m_Client
        Dim stream As NetworkStream = m_Stream
        Dim obj As Object
        Try
            Do
                obj = StreamHelper.ReadObject(stream)
                If obj Is Nothing Then
                    ' ReadObject gives Nothing for a frame it cannot read back, and for every read
                    ' after the other side has closed.
                    If client.Client.Poll(0, SelectMode.SelectRead) AndAlso client.Available = 0 Then Exit Do
                Else
                    Raise(New DataReceivedEventHandler(AddressOf OnDataReceived), New Object() {obj})
                End If
            Loop
        Catch ex As Exception
        End Try
        client.Close()
        If m_Client Is client Then
            m_Stream = Nothing
            If Not m_Disconnected Then
                m_Disconnected = True
                Raise(New ConnectionClosedEventHandler(AddressOf OnConnectionClosed), Nothing)
            End If
        End If
    End Sub

    Private Sub Raise(ByVal handler As [Delegate], ByVal args As Object())
        Try
            If Not m_Target Is Nothing AndAlso m_Target.InvokeRequired Then
                m_Target.Invoke(handler, args)
            Else
                handler.DynamicInvoke(args)
            End If
        Catch ex As Exception
            ' A failing handler must not end the reader thread.
        End Try
    End Sub

    Private Sub OnDataReceived(ByVal data As Object)
        RaiseEvent DataReceived(data)
    End Sub

    Private Sub OnConnectionClosed()
        RaiseEvent ConnectionClosed()
    End Sub

End Class
