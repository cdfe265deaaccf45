''' <summary>
''' The non-visual twin of CRSendAndWaitForm. It passes every object the connection receives on
''' through ServerResponse. A Send starts the timer; ServerTimeout is raised when no object
''' arrives in time, and ServerClosed when the server closes the connection.
''' </summary>
Public Class CRSendAndWait

    Public Delegate Sub ServerResponseDelegate(ByVal obj As Object)
    Public Delegate Sub ServerTimeoutDelegate()

    Public Event ServerResponse As ServerResponseDelegate
    Public Event ServerTimeout As ServerTimeoutDelegate
    Public Event ServerClosed()

    Private m_Conn As SmartConnection
    Private WithEvents m_Timer As New System.Timers.Timer
    Private m_Waiting As Boolean
    Private ReadOnly m_Lock As New Object

    Public Sub New(ByVal ptrConn As SmartConnection, ByVal TimeoutInSeconds As Integer)
        m_Timer.AutoReset = False
        Reset(ptrConn, TimeoutInSeconds)
    End Sub

    Public Sub New(ByVal ptrConn As SmartConnection, ByVal TimeoutInSeconds As Integer, _
                   ByVal Response As ServerResponseDelegate, ByVal Timeout As ServerTimeoutDelegate)
        Me.New(ptrConn, TimeoutInSeconds)
        AddHandler ServerResponse, Response
        AddHandler ServerTimeout, Timeout
    End Sub

    ''' <summary>
    ''' Stops any wait and hooks the connection's events, once, to this object.
    ''' </summary>
    Public Sub Reset(ByVal myConn As SmartConnection, ByVal iTimeout As Integer)
        SyncLock m_Lock
            m_Waiting = False
            m_Timer.Stop()
        End SyncLock
        UnHookEvents()
        m_Conn = myConn
        m_Timer.Interval = Math.Max(iTimeout, 1) * 1000
        If Not m_Conn Is Nothing Then
            AddHandler m_Conn.DataReceived, AddressOf Me.Conn_DataReceived
            AddHandler m_Conn.ConnectionClosed, AddressOf Me.Conn_ConnectionClosed
        End If
    End Sub

    Public Sub UnHookEvents()
        m_Timer.Stop()
        If Not m_Conn Is Nothing Then
            RemoveHandler m_Conn.DataReceived, AddressOf Me.Conn_DataReceived
            RemoveHandler m_Conn.ConnectionClosed, AddressOf Me.Conn_ConnectionClosed
        End If
    End Sub

    ''' <summary>
    ''' Nothing is sent, and no timer runs, while the connection is not valid.
    ''' </summary>
    Public Sub Send(ByVal obj As Object)
        Dim globFun As New CRGlobalFunctions
        If globFun.ValidateConnection(m_Conn, True) Then
            SyncLock m_Lock
                m_Waiting = True
                m_Timer.Stop()
                m_Timer.Start()
            End SyncLock
            m_Conn.Send(obj)
        End If
    End Sub

    Private Sub Conn_DataReceived(ByVal obj As Object)
        SyncLock m_Lock
            m_Waiting = False
            m_Timer.Stop()
        End SyncLock
        RaiseEvent ServerResponse(obj)
    End Sub

    Private Sub Conn_ConnectionClosed()
        SyncLock m_Lock
            m_Waiting = False
            m_Timer.Stop()
        End SyncLock
        RaiseEvent ServerClosed()
    End Sub

    Private Sub m_Timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_Timer.Elapsed
        SyncLock m_Lock
            If Not m_Waiting Then Exit Sub
            m_Waiting = False
        End SyncLock
        RaiseEvent ServerTimeout()
    End Sub

End Class
