' Wraps a SmartConnection so that each request blocks until the server answers, the wait runs out,
' or the link drops. Send and Connect clear the shared flags, send, start a 500 ms timer, and poll
' m_completed. That flag is set by CRSendAndWait_DataReceived when the expected command arrives,
' by the timer tick on a reply or timeout, or by ServerConnectionClosed. Reset must run before a
' wait so the handlers are attached and the tick limit is set. The reply lands in ReturnObject,
' and failures land in m_LastError.
Imports PelreTo.PririRia
Imports System.Timers

Public Class VISServerInterface
    Dim m_Conn As SmartConnection

    Private WithEvents m_Timer As System.Timers.Timer
    ''' <summary>
    ''' Set when a reply has been taken in; the next tick clears it, zeroes the counter and ends the
    ''' wait.
    ''' </summary>
    Dim m_RecFlag As Boolean
    ''' <summary>
    ''' Reply accepted for the current request, exposed as ReturnObject. It is cleared on reset,
    ''' timeout, a server error or a client-info request.
    ''' </summary>
    Dim m_Object As Object
    Dim m_SendObject As Object
    Dim m_Timeout As Integer
    Dim m_TimeoutCounter As Integer
    ''' <summary>
    ''' The seconds value last passed to Reset, kept so a timeout can call Reset again with the same
    ''' limit.
    ''' </summary>
    Dim m_TimeoutInSeconds As Integer
    Dim m_ExpectedReturnCommand As String
    Dim m_SendOnShowDialog As Boolean
    Dim m_TimedOutFlag As Boolean
    Dim m_Username As String
    Dim m_Password As String
    Dim m_Server As String
    Dim m_Port As String
    Dim ClientInfoSent As Boolean
    ''' <summary>
    ''' Object carried by the server's SENDCLIENTINFO command, stored once client info has been sent
    ''' back.
    ''' </summary>
    Dim m_ConnObject As Object
    Dim m_LastError As String
    Dim m_KillFlag As Boolean
    ''' <summary>
    ''' Polled by every wait loop; the blocked caller is released only when this turns True.
    ''' </summary>
    Dim m_completed As Boolean
    ' A timer tick already under way when Reset starts a new request ends before Reset, so a tick that saw the last
    ' reply cannot mark the next request complete before its reply arrives.
    Private ReadOnly m_TickLock As New Object
    Dim m_ValidConnection As Boolean

    Public Sub New()
        m_Timer = New System.Timers.Timer
        m_Timer.Enabled = False
        m_Timer.Interval = 500
        m_Conn = Nothing
        ' This value counts 500 ms timer ticks, not seconds. The timer has no Elapsed handler
        ' until Reset or Connect runs.
        m_Timeout = 600
        ClientInfoSent = False
        m_ConnObject = Nothing
        m_ValidConnection = False
        m_TimedOutFlag = False
        m_KillFlag = False
    End Sub

    Public Sub New(ByRef ptrConn As SmartConnection, ByVal TimeoutInSeconds As Integer)
        m_Timer = New System.Timers.Timer
        m_Timer.Enabled = False
        m_Timer.Interval = 500
        ' Reset sets the tick limit to TimeoutInSeconds * 2 and attaches the handlers. The
        ' connection is then treated as already set up, so no client-info exchange is expected.
        Me.Reset(ptrConn, TimeoutInSeconds)
        ClientInfoSent = True
        m_ConnObject = Nothing
        m_ValidConnection = True
        m_TimedOutFlag = False
        m_KillFlag = False
    End Sub

    Public ReadOnly Property ConnectionInfo() As Object
        Get
            Return m_ConnObject
        End Get
    End Property

    Public Property Timeout() As Integer
        Get
            Return m_Timeout
        End Get
        Set(ByVal Value As Integer)
            m_Timeout = Value
        End Set
    End Property

    Public Property ConnectionObject() As SmartConnection
        Get
            Return m_Conn
        End Get
        Set(ByVal Value As SmartConnection)
            m_Conn = Value
        End Set
    End Property

    Public ReadOnly Property ConnectionValid() As Boolean
        Get
            Return m_ValidConnection
        End Get
    End Property

    Public Property UserName() As String
        Get
            Return m_Username
        End Get
        Set(ByVal Value As String)
            m_Username = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return m_Password
        End Get
        Set(ByVal Value As String)
            m_Password = Value
        End Set
    End Property

    Public Property ServerName() As String
        Get
            Return m_Server
        End Get
        Set(ByVal Value As String)
            m_Server = Value
        End Set
    End Property

    Public Property Port() As String
        Get
            Return m_Port
        End Get
        Set(ByVal Value As String)
            m_Port = Value
        End Set
    End Property

    Public Property ExpectedReturnCommand() As String
        Get
            Return m_ExpectedReturnCommand
        End Get
        Set(ByVal Value As String)
            m_ExpectedReturnCommand = Value
        End Set
    End Property

    Public Property ReturnObject() As Object
        Get
            Return m_Object
        End Get
        Set(ByVal Value As Object)
            m_Object = Value
        End Set
    End Property

    Public Property SendObject() As Object
        Get
            Return m_SendObject
        End Get
        Set(ByVal Value As Object)
            m_SendObject = Value
        End Set
    End Property

    Public ReadOnly Property TimedOutFlag() As Boolean
        Get
            Return m_TimedOutFlag
        End Get
    End Property

    'NOTE: Do not call this in code
    Public Sub CloseConnection()
        ' Handlers are removed before disconnecting so a close event raised by Disconnect does not
        ' reach this object. Errors from either step are swallowed so m_Conn is still cleared.
        If m_Conn Is Nothing = False Then
            Try
                'Need to unhook the VIS controls so proper return values will be set 
                UnHookEvents()

            Catch ex As Exception

            End Try
            Try
                m_Conn.Disconnect()
            Catch ex As Exception

            End Try
            m_Conn = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds one text block from the exception message, the inner message in brackets, the caller
    ''' tag, then a blank line and the stack trace. A Nothing exception gives an empty string.
    ''' </summary>
    Private Function ProcessException(ByVal Ex As Exception, ByVal udf As String) As String

        Dim ErrMsg As String = ""
        Dim cr As String = vbCrLf

        If Not Ex Is Nothing Then

            ErrMsg = Ex.Message

            If Not Ex.InnerException Is Nothing Then
                ErrMsg = ErrMsg & cr & " [" & Ex.InnerException.Message & "]"
            End If

            If Not udf Is Nothing Then
                ErrMsg = ErrMsg & cr & udf
            End If

            If Not Ex.StackTrace Is Nothing Then
                ErrMsg = ErrMsg & cr & cr & Ex.StackTrace
            End If

        Else
            ErrMsg = ""
        End If

        Return ErrMsg

    End Function

    ''' <summary>
    ''' Opens a fresh connection and blocks until the server's first reply is handled. With
    ''' m_ExpectedReturnCommand unset, that reply is CONNECT or SENDCLIENTINFO. The result reports
    ''' only whether a valid connection was obtained; a wait ended by the timer still returns True,
    ''' so callers check TimedOutFlag.
    ''' </summary>
    Public Function Connect() As Boolean
        Dim GF As New CRGlobalFunctions
        Dim result As Boolean = True

        m_LastError = ""
        'By default the connection value will be false
        m_ValidConnection = False
        ClientInfoSent = False
        m_completed = False

        ' Any live connection is dropped first, so Connect never leaves two connections open.
        If GF.ValidateConnection(m_Conn, False) Then
            m_Conn.Disconnect()
            m_Conn = Nothing
        End If

        Try
            m_Conn = New SmartConnection
            m_Conn.RunInBackground = True
            AddHandler m_Conn.DataReceived, AddressOf Me.CRSendAndWait_DataReceived
            AddHandler m_Conn.ConnectionClosed, AddressOf Me.ServerConnectionClosed
            ' Removing before adding keeps repeated Connect calls from stacking tick handlers,
            ' which would count each tick more than once.
            RemoveHandler m_Timer.Elapsed, AddressOf CRSendAndWait_TimerTick
            AddHandler m_Timer.Elapsed, AddressOf CRSendAndWait_TimerTick
            m_Conn.Synchronize(Nothing)
            m_Conn.ConnectTo(m_Server, m_Port)

            If Not m_Conn Is Nothing Then
                If Not m_Conn.ConnectionValid Then
                    result = False
                    m_LastError = "Unable to obtain a connection, Connection Object returned was Null"
                End If
            Else
                m_LastError = "Unable to obtain a connection, Connection Object returned was Null"
                result = False
            End If

            If result Then
                'Wait for the server to send the data to the client
                If GF.ValidateConnection(m_Conn, False) Then
                    m_Timer.Enabled = True
                Else
                    m_Timer.Enabled = False
                    result = False
                End If
                ' The loop has no limit of its own; it ends only when a reply, a tick or a
                ' connection close sets m_completed.
                If m_Timer.Enabled Then
                    Do Until m_completed = True
                        System.Threading.Thread.Sleep(500)
                    Loop
                    m_Timer.Enabled = False

                End If

            End If

        Catch ex As Exception
            result = False
            m_LastError = ProcessException(ex, "CRServerInterface.Connect")
        Finally

        End Try
        Return result
    End Function


    ''' <summary>
    ''' Stops the timer and releases any wait so a blocked Send or Connect returns once the server
    ''' closes the link.
    ''' </summary>
    Public Sub ServerConnectionClosed()
        m_Timer.Enabled = False
        m_completed = True
    End Sub

    'Call this function if you need to manually send the client info to the server
    Public Sub SendClientInfoToServer(ByVal obj As Object)
        Dim ClientInfo As New CRClientInfo
        Dim ProcessCommand As New CRProcessCommand("PROCESSCLIENTINFO", CRProcessCommand.CRCommandState.esClient)
        ClientInfo.DNSName = UCase(System.Net.Dns.GetHostName())
        ClientInfo.IPAddress = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString
        ProcessCommand.ObjectToProcess = ClientInfo
        Dim cr As New CRGlobalFunctions
        If cr.ValidateConnection(m_Conn, True) Then
            m_Conn.Send(ProcessCommand)
            ClientInfoSent = True
        End If
        cr = Nothing
        Me.Reset(m_Conn, 600)
        'Connection has been made and all info verified
        m_ValidConnection = True
        m_ConnObject = obj

    End Sub
    ''' <summary>
    ''' Ends any current wait state and rearms for the next request. A limit of 30 seconds becomes
    ''' 60 ticks; since the tick test is a strict greater-than, the timeout fires on tick 61, about
    ''' 30.5 s.
    ''' </summary>
    Public Sub Reset(ByRef myConn As SmartConnection, ByVal iTimeout As Integer)
        Dim cr As New CRGlobalFunctions

        'Need to stop the timer so it doesn't keep running while
        'the client is sending.
        SyncLock m_TickLock
            m_Timer.Enabled = False
            m_RecFlag = False
            m_TimeoutCounter = 0
            m_Object = Nothing
        End SyncLock
        m_Conn = myConn
        m_Conn.RunInBackground = True
        m_TimedOutFlag = False

        m_Timer.Interval = 500
        m_Timeout = iTimeout * 2
        m_TimeoutInSeconds = iTimeout
        ' Each handler is removed and then re-added so it stays attached exactly once, however
        ' many times Reset runs. The adds sit in Finally so they happen even if a removal throws.
        If cr.ValidateConnection(m_Conn, True) Then
            Try
                RemoveHandler m_Conn.DataReceived, AddressOf Me.CRSendAndWait_DataReceived
                RemoveHandler m_Timer.Elapsed, AddressOf CRSendAndWait_TimerTick

                RemoveHandler m_Conn.ConnectionClosed, AddressOf Me.ServerConnectionClosed

            Catch ex As Exception

            Finally

                AddHandler m_Conn.DataReceived, AddressOf Me.CRSendAndWait_DataReceived
                AddHandler m_Timer.Elapsed, AddressOf CRSendAndWait_TimerTick

                AddHandler m_Conn.ConnectionClosed, AddressOf Me.ServerConnectionClosed

            End Try

        End If
        cr = Nothing

    End Sub

    ''' <summary>
    ''' Detaches both connection events and stops the timer, but only while the connection still
    ''' validates; otherwise nothing is touched.
    ''' </summary>
    Public Sub UnHookEvents()
        Dim cr As New CRGlobalFunctions
        If Not m_Conn Is Nothing Then
            If cr.ValidateConnection(m_Conn, False) Then
                Try
                    RemoveHandler m_Conn.DataReceived, AddressOf Me.CRSendAndWait_DataReceived
                    m_Timer.Enabled = False
                    RemoveHandler m_Timer.Elapsed, AddressOf CRSendAndWait_TimerTick


                    RemoveHandler m_Conn.ConnectionClosed, AddressOf Me.ServerConnectionClosed
                Catch ex As Exception

                End Try
            End If
        End If
        cr = Nothing
    End Sub

    ''' <summary>
    ''' Polls every 500 ms, so a reply is noticed up to half a second late.
    ''' </summary>
    Private Sub _WaitForProcessingToComplete()


        Do Until m_completed = True
            System.Threading.Thread.Sleep(500)
        Loop
        ' Under the tick's lock: a tick under way stops the timer too, and Mono's Timer.Enabled is not safe across threads
        SyncLock m_TickLock
            m_Timer.Enabled = False
        End SyncLock

    End Sub

    ''' <summary>
    ''' Flags are cleared before the object goes out, so a reply that arrives at once is not wiped
    ''' afterwards. The timer starts only after the send, and the call blocks until the request
    ''' finishes or times out.
    ''' </summary>
    Public Sub Send(ByVal obj As Object)
        Dim cr As New CRGlobalFunctions

        If cr.ValidateConnection(m_Conn, True) Then
            m_completed = False
            m_RecFlag = False
            m_TimedOutFlag = False
            m_Conn.Send(obj)
            m_Timer.Enabled = True
            _WaitForProcessingToComplete()
        End If


        cr = Nothing
    End Sub

    ''' <summary>
    ''' Same as Send(obj), but first sets which reply command counts as the answer; the setting
    ''' stays for later requests.
    ''' </summary>
    Public Sub Send(ByVal obj As Object, ByVal ExpectedReturnCmd As String)
        m_ExpectedReturnCommand = ExpectedReturnCmd
        Dim cr As New CRGlobalFunctions

        If cr.ValidateConnection(m_Conn, True) Then
            m_completed = False
            m_RecFlag = False
            m_TimedOutFlag = False
            m_Conn.Send(obj)
            m_Timer.Enabled = True

            _WaitForProcessingToComplete()
        End If


        cr = Nothing
    End Sub

    ''' <summary>
    ''' Sends the object set through SendObject. If it is Nothing or the connection fails
    ''' validation, nothing is sent and the call returns at once without waiting.
    ''' </summary>
    Public Sub Send()
        Dim cr As New CRGlobalFunctions

        If cr.ValidateConnection(m_Conn, True) AndAlso m_SendObject Is Nothing = False Then
            m_completed = False
            m_RecFlag = False
            m_TimedOutFlag = False
            m_Conn.Send(m_SendObject)
            m_Timer.Enabled = True

            _WaitForProcessingToComplete()
        End If


        cr = Nothing
    End Sub

    ''' <summary>
    ''' Sends SendObject and sets the expected reply command. Nothing is sent, and the call does not
    ''' wait, when SendObject is Nothing.
    ''' </summary>
    Public Sub Send(ByVal ExpectedReturnCmd As String)
        m_ExpectedReturnCommand = ExpectedReturnCmd
        Dim cr As New CRGlobalFunctions

        If cr.ValidateConnection(m_Conn, True) AndAlso m_SendObject Is Nothing = False Then
            m_completed = False
            m_RecFlag = False
            m_TimedOutFlag = False
            m_Conn.Send(m_SendObject)
            m_Timer.Enabled = True
            _WaitForProcessingToComplete()
        End If


        cr = Nothing
    End Sub


    'Event raised when the m_Conn object receives data from the server
    Public Sub CRSendAndWait_DataReceived(ByVal obj As Object)
        ' A request with no expected command defaults to CONNECT, which is what the first reply
        ' after Connect is matched against.
        If m_ExpectedReturnCommand Is Nothing Then
            m_ExpectedReturnCommand = "CONNECT"
        End If
        ' A non-empty expected command accepts only a CRProcessCommand whose Command matches, or
        ' PROCESSSERVERERROR, or SENDCLIENTINFO. Anything else is ignored, so the timer keeps
        ' counting toward a timeout.
        If m_ExpectedReturnCommand.Trim <> "" Then
            'Make sure we are dealing with the correct object type.  
            If TypeOf obj Is CRProcessCommand Then
                'The correct object has been returned and it is of the CRProcessCommand type
                'Determine if it is the command that we are expecting
                If CType(obj, CRProcessCommand).Command = m_ExpectedReturnCommand Then
                    'The correct command has been returned.  Now get the object
                    m_RecFlag = True
                    m_Object = obj
                    m_completed = True
                ElseIf CType(obj, CRProcessCommand).Command = "PROCESSSERVERERROR" Then
                    'An error has been sent back to the client.  Now parse the CRServerError object
                    'and store the message as the last error.
                    BuildServerErrorMessage(CType(obj, CRProcessCommand).ObjectToProcess)
                    m_Timer.Enabled = True
                    m_RecFlag = True
                    m_Object = Nothing
                    ' The wait ends with ReturnObject empty; m_LastError holds the server's error
                    ' text.
                    m_completed = True
                ElseIf CType(obj, CRProcessCommand).Command = "SENDCLIENTINFO" Then
                    ' Answers the server's request for client info. SendClientInfoToServer resets
                    ' the state, and the flags below then end the current wait without counting it
                    ' as a reply.
                    SendClientInfoToServer(CType(obj, CRProcessCommand).ObjectToProcess)
                    m_Object = Nothing
                    m_Timer.Enabled = False
                    m_TimeoutCounter = 0
                    m_RecFlag = False
                    m_completed = True

                End If
            End If

        Else
            ' A blank expected command takes any object. Completion is left to the next tick,
            ' which sees m_RecFlag and ends the wait.
            m_Timer.Enabled = True
            m_RecFlag = True
            m_Object = obj
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so the whole tick holds the lock that Reset and the wait loop
    ''' also take.
    ''' </summary>
    Public Sub CRSendAndWait_TimerTick(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        SyncLock m_TickLock
            TimerTick()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Each tick either counts toward the limit or, once a reply is flagged, ends the wait. With
    ''' m_Timeout at 600, the timeout fires on tick 601, about 300.5 s after the timer starts.
    ''' </summary>
    Private Sub TimerTick()
        Dim cr As New CRGlobalFunctions


        'Disconnect and get out if the Kill flag is true
        If m_KillFlag Then
            m_Timer.Enabled = False
            m_KillFlag = False
            m_completed = True

        End If

        ' A connection that no longer validates ends the wait, but the reply and counter checks
        ' below still run on this tick.
        If cr.ValidateConnection(m_Conn, False) = False Then
            m_Timer.Enabled = False
            m_completed = True
        End If

        If m_RecFlag = False Then
            m_TimeoutCounter += 1
            If m_TimeoutCounter > m_Timeout Then
                'The response from the server has timed out.  Reset the variables.
                m_Timer.Enabled = False
                ' Reset zeroes the counter and keeps the same seconds limit, so the next request
                ' gets the full wait again.
                Reset(m_Conn, m_TimeoutInSeconds)
                m_Object = Nothing
                m_LastError = "Server response timed out."
                m_TimedOutFlag = True
                m_completed = True
            End If
        Else
            'Need to stop the timer so it doesn't keep running while the client processes.
            m_Timer.Enabled = False
            m_TimeoutCounter = 0
            m_RecFlag = False
            m_completed = True
        End If

    End Sub

    ''' <summary>
    ''' Turns a CRServerError into labelled lines stored as the last error. Any other object leaves
    ''' m_LastError unchanged. Str adds a leading space for non-negative numbers, so code 42 shows
    ''' as "Error Code:  42".
    ''' </summary>
    Public Sub BuildServerErrorMessage(ByVal obj As Object)
        Dim ErrStr As String
        Dim cr As String
        cr = vbCrLf
        ErrStr = ""
        If TypeOf obj Is CRServerError Then
            With CType(obj, CRServerError)
                ErrStr &= "Error Code: " & Str(.ErrorCode) & cr
                ErrStr &= "Error Message: " & .ErrorMessage & cr
                ErrStr &= "From Server Function: " & .FromServerFunction & cr
                ErrStr &= "Attempting: " & .AttemptingWhat & cr
                ErrStr &= "Other Info: " & .OtherInfo & cr
            End With
            m_LastError = ErrStr
        End If
    End Sub

End Class
