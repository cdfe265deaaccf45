Imports System.Windows.Forms
Imports PelreTo
Imports PelreTo.PririRia
Imports CRScheduler
Imports CRScheduler.CRServerObjects
Imports CRAdmin
Imports CRAdmin.CRAdmin

Public Class VISServer
    Private m_CRUserRoles As CRUsersRoles.CRAdmin.CRUsersAndRoleData
    Private m_CRCurrentRoles As ArrayList
    Private m_AppDomains() As CRAdmin.CRAdmin.CRApplicationDomain
    Private m_Server As VISServerInterface
    Private m_Username As String
    Private m_Password As String
    Private m_ServerName As String
    Private m_Port As String
    Private m_IsConnected As Boolean = False
    Private m_ServerTimeout As Integer
    Private Const DEFAULT_TIMEOUT As Integer = 600
    Private Const PING_TIMEOUT As Integer = 10

    Public Enum ConnectionInfo
        OK = 0
        ServerDownOrBad = 1
        InvalidUserPassword = 2
        UnableToObtainAppDomains = 3
    End Enum
    Public Enum CompileToLocations
        CACHE = 0
        SCHEDULED = 1
        SHAREDSCHEDULED = 2
    End Enum
    Public Sub New()
        m_Username = ""
        m_Password = ""
        m_ServerName = ""
        m_Port = "7570"
        m_ServerTimeout = DEFAULT_TIMEOUT
    End Sub
    Public Sub New(ByVal Server As String, ByVal Port As String, ByVal UserName As String, ByVal Password As String)
        m_Username = UserName
        m_Password = Password
        m_ServerName = Server
        m_Port = Port
        m_ServerTimeout = DEFAULT_TIMEOUT
    End Sub
    Public Sub New(ByVal Server As String, ByVal UserName As String, ByVal Password As String)
        m_Username = UserName
        m_Password = Password
        m_ServerName = Server
        m_Port = "7570"
        m_ServerTimeout = DEFAULT_TIMEOUT
    End Sub

#Region "Properties"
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
            Return m_ServerName
        End Get
        Set(ByVal Value As String)
            m_ServerName = Value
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
    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return m_IsConnected
        End Get
    End Property
    Public Property ServerTimeout() As Integer
        Get
            Return m_ServerTimeout
        End Get
        Set(ByVal Value As Integer)
            m_ServerTimeout = Value
        End Set
    End Property
#End Region

#Region "Connect/Reconnect"
    Public Function Connect() As Boolean
        Return _Connect(m_ServerName, m_Port, m_Username, m_Password)
    End Function
    Public Function Connect(ByVal ServerName As String, ByVal Port As String, ByVal UserName As String, ByVal Password As String) As ConnectionInfo
        m_ServerName = ServerName
        m_Port = Port
        m_Username = UserName
        m_Password = Password
        Return _Connect(m_ServerName, m_Port, m_Username, m_Password, "")
    End Function
    Private Function _Connect(ByVal Server As String, ByVal Port As String, ByVal UserName As String, ByVal Password As String) As Boolean
        Dim bOK As Boolean = False
        Close()
        m_IsConnected = False
        m_Server = New VISServerInterface()
        m_Server.UserName = m_Username
        m_Server.Password = m_Password
        m_Server.ServerName = m_ServerName
        m_Server.Port = m_Port
        m_Server.Timeout = m_ServerTimeout
        bOK = m_Server.Connect()
        If Not bOK Then
            Throw New VISException("BlueSky Integration Server returned ConnectionValid = False" & vbCrLf & "The server may not be running, or an invalid server address was given.")
        End If
        If m_Server.ConnectionValid Then
            If ProcessGetAppDomains(m_Server.ConnectionInfo) Then
                bOK = True
                If ProcessUserRoles(m_Server.ConnectionInfo) Then
                    bOK = True
                Else
                    bOK = False
                End If
            Else
                bOK = False
            End If
        Else
            Throw New VISException("BlueSky Integration Server returned ConnectionValid = False" & vbCrLf & "The server may not be running, or an invalid server address was given.")
        End If

        If bOK Then
            m_IsConnected = True
        Else
            Close()
        End If
        Return bOK
    End Function
    Private Function _Connect(ByVal Server As String, ByVal Port As String, ByVal UserName As String, ByVal Password As String, ByVal Buf As String) As ConnectionInfo
        Dim retEnum As ConnectionInfo = ConnectionInfo.OK
        Dim bOK As Boolean = False
        Dim bAppDomainOK As Boolean = True
        Dim bUserRoleOK As Boolean
        Dim ex As Exception
        bUserRoleOK = False
        Close()
        m_IsConnected = False
        m_Server = New VISServerInterface()
        m_Server.UserName = m_Username
        m_Server.Password = m_Password
        m_Server.ServerName = m_ServerName
        m_Server.Port = m_Port
        m_Server.Timeout = m_ServerTimeout
        bOK = m_Server.Connect()
        If Not bOK Then
            retEnum = ConnectionInfo.ServerDownOrBad
            Return retEnum
        End If

        If m_Server.ConnectionValid Then
            retEnum = ConnectionInfo.OK
            Try
                bAppDomainOK = ProcessGetAppDomains(m_Server.ConnectionInfo)
            Catch ex
                bAppDomainOK = False
            End Try
            If bAppDomainOK Then
                retEnum = ConnectionInfo.OK
                bOK = True
                Try
                    bUserRoleOK = ProcessUserRoles(m_Server.ConnectionInfo)
                Catch ex
                    bUserRoleOK = False
                End Try

                If bUserRoleOK Then
                    bOK = True
                    retEnum = ConnectionInfo.OK
                Else
                    bOK = False
                    retEnum = ConnectionInfo.InvalidUserPassword
                End If
            Else
                retEnum = ConnectionInfo.UnableToObtainAppDomains
                bOK = False
            End If
        Else
            retEnum = ConnectionInfo.ServerDownOrBad
            bOK = False
        End If

        If bOK Then
            m_IsConnected = True
        Else
            Close()
        End If
        Return retEnum
    End Function
    Public Sub Close()
        If Not m_Server Is Nothing Then
            m_Server.CloseConnection()
            m_Server = Nothing
        End If
        m_IsConnected = False
    End Sub
#End Region

#Region "Ping Test"
    Public Function PingTest(ByVal AutoReConnect As Boolean, ByVal PingTimeoutSeconds As Integer) As String
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ret As String = "NORESPONSE"
        Try
            If m_Server Is Nothing Then
                Throw New VISException("Not connected")
            End If

            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            If PingTimeoutSeconds < 3 Then PingTimeoutSeconds = 3
            m_Server.Timeout = PingTimeoutSeconds

            pcRequest = New CRProcessCommand("PING", CRProcessCommand.CRCommandState.CRS_NONE)
            pcRequest.ObjectToProcess = ""
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSPING"
            m_Server.Send()

            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is String Then
                            ret = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, String)
                        End If
                    End If
                End If
            Else
                ret = "TIMEOUT"
            End If
            If ret Is Nothing Then ret = "NORESPONSE"
            If ret = "" Then ret = "NORESPONSE"
        Catch ex As Exception
            ret = "ERROR: " & ex.Message
        Finally
            m_Server.Timeout = m_ServerTimeout
        End Try

        Try
            If AutoReConnect Then
                If Not ret.Trim.ToUpper = "OK" Then
                    Me.Connect()
                    If m_IsConnected Then
                        ret = "OK"
                    End If
                End If
            End If
        Catch ex As Exception
            ret = "ERROR: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return ret
    End Function
#End Region

#Region "Process Connection Object"
    Private Function ProcessUserRoles(ByVal obj As Object) As Boolean
        Dim gblFunctions As CRGlobalFunctions = New CRGlobalFunctions()
        Dim bOK As Boolean = False
        If obj Is Nothing = False Then
            If TypeOf obj Is CRAdmin.CRAdmin.CRConnObject Then
                m_CRUserRoles = CType(obj, CRAdmin.CRAdmin.CRConnObject).UserRoles
                bOK = m_CRUserRoles.Users.ValidateUser(m_Username, m_Password, CRUsersRoles.CRAdmin.CRUserRoleFunctions.eValidateMe)
                If bOK Then
                    m_CRCurrentRoles = m_CRUserRoles.UserRoles.GetRoles(m_Username)
                Else
                    bOK = False
                    Throw New VISException("User name or password is invalid, connection denied")
                End If
            Else
                Throw New VISException("Server returned invalid reference to Connection Info Object")
            End If
        Else
            Throw New VISException("Server returned null reference to Connection Info Object")
        End If
        ProcessUserRoles = bOK
    End Function
    Private Function ProcessGetAppDomains(ByVal obj As Object) As Boolean
        Dim bOK As Boolean = True
        If obj Is Nothing = False Then
            If TypeOf obj Is CRAdmin.CRAdmin.CRConnObject Then
                If Not CType(obj, CRAdmin.CRAdmin.CRConnObject).AppDomains Is Nothing Then
                    m_AppDomains = CType(obj, CRAdmin.CRAdmin.CRConnObject).AppDomains
                Else
                    Throw New VISException("Server returned null reference to AppDomains Object")
                End If
            End If
        Else
            Throw New VISException("Server returned null reference to Connection Info Object")
        End If
        ProcessGetAppDomains = bOK
    End Function
#End Region

#Region "Run/Stop/Reset/ForceReset Jobs"
    Public Function RunJob(ByVal JobName As String, ByVal AppDomainName As String) As Boolean
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim jName As String
        Dim sJobStatusFilePath As String
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim bOK As Boolean = True
        Dim bAppDomainOK As Boolean = False
        For Each app In m_AppDomains
            If app.m_ApplicationDomainName = AppDomainName Then
                ap = app
                bAppDomainOK = True
            End If
        Next

        If bAppDomainOK = False Then
            Throw New VISException("Invalid Application Domain Name")
        End If

        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If
        'PingTest will reconnect if necessary - must do before Reset
        Dim i As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
        sJobStatusFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
        sm = New CRSimpleMessage(sJobStatusFilePath)
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                        js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection))
                    End If
                End If
            End If
        End If

        'Need to reset the connection object for other socket communication
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

        If Not js Is Nothing Then
            jw = New CRJobWorld(JobName, js.JobPath, AppDomainName, ap.m_FilePath)
            jName = jw.JobPath
            If Not pcRequest Is Nothing Then pcRequest = Nothing
            pcRequest = New CRProcessCommand("ADMIN_STARTPROCESS", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(jName)
            sm.UDF1 = ""
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSSTARTPROCESS"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            sm = Nothing
                            sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If sm.Message = "OK" Then
                                bOK = True
                            Else
                                Throw New VISException(sm.Message)
                            End If
                        End If
                    End If
                End If
            End If
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Else
            Throw New VISException("Server returned a null Job Status object")
        End If
        Return bOK
    End Function
    Public Function StopJob(ByVal JobName As String, ByVal AppDomainName As String) As Boolean
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim jName As String
        Dim sControlFilePath As String
        Dim sJobStatusFilePath As String
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim bOK As Boolean = True
        Dim bAppDomainOK As Boolean = False
        For Each app In m_AppDomains
            If app.m_ApplicationDomainName = AppDomainName Then
                ap = app
                bAppDomainOK = True
            End If
        Next

        If bAppDomainOK = False Then
            Throw New VISException("Invalid Application Domain Name")
        End If
        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If

        'PingTest will reconnect if necessary - must do before Reset
        Dim i As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
        sJobStatusFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
        sm = New CRSimpleMessage(sJobStatusFilePath)
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                        js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection))
                    End If
                End If
            End If
        End If

        'Need to reset the connection object for other socket communication
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

        If Not js Is Nothing Then
            jw = New CRJobWorld(JobName, js.JobPath, AppDomainName, ap.m_FilePath)
            sJobStatusFilePath = jw.JobPath
            sControlFilePath = jw.ControlFileName
            If Not pcRequest Is Nothing Then pcRequest = Nothing
            pcRequest = New CRProcessCommand("ADMIN_STOPPROCESS", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(sControlFilePath)
            sm.UDF1 = ""
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSSTOPPROCESS"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            sm = Nothing
                            sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If sm.Message = "OK" Then
                                bOK = True
                            Else
                                Throw New VISException(sm.Message)
                            End If
                        End If
                    End If
                End If
            End If
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Else
            Throw New VISException("Server returned a null Job Status object")
        End If
        Return bOK
    End Function
    Public Function StopJobInFile(ByVal JobCtrlFilePath As String, ByVal JobEXEFilePath As String) As Boolean
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim ctrlPath As String
        Dim exePath As String
        Dim bOK As Boolean = True
        'PingTest will reconnect if necessary - must do before Reset
        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If
        Dim i As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        exePath = JobEXEFilePath
        ctrlPath = JobCtrlFilePath
        If Not pcRequest Is Nothing Then pcRequest = Nothing
        pcRequest = New CRProcessCommand("ADMIN_STOPPROCESS", CRProcessCommand.CRCommandState.CRS_NONE)
        sm = New CRSimpleMessage(ctrlPath)
        sm.UDF1 = ""
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSSTOPPROCESS"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                        sm = Nothing
                        sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                        If sm.Message = "OK" Then
                            bOK = True
                        Else
                            Throw New VISException(sm.Message)
                        End If
                    End If
                End If
            End If
        End If
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Return bOK
    End Function
    Public Function ResetJob(ByVal JobName As String, ByVal AppDomainName As String) As Boolean
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim jName As String
        Dim sJobStatusFilePath As String
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim bOK As Boolean = True
        Dim bAppDomainOK As Boolean = False
        For Each app In m_AppDomains
            If app.m_ApplicationDomainName = AppDomainName Then
                ap = app
                bAppDomainOK = True
            End If
        Next

        If bAppDomainOK = False Then
            Throw New VISException("Invalid Application Domain Name")
        End If
        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If

        'PingTest will reconnect if necessary - must do before Reset
        Dim i As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
        sJobStatusFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
        sm = New CRSimpleMessage(sJobStatusFilePath)
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                        js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection))
                    End If
                End If
            End If
        End If

        'Need to reset the connection object for other socket communication
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

        If Not js Is Nothing Then
            jw = New CRJobWorld(JobName, js.JobPath, AppDomainName, ap.m_FilePath)
            jName = jw.JobPath
            If Not pcRequest Is Nothing Then pcRequest = Nothing
            pcRequest = New CRProcessCommand("ADMIN_RESETPROCESS", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(jw.JobPath)
            sm.UDF1 = jw.JobName
            sm.UDF2 = jw.AppDomainName
            If js.JobType = CRAdmin.CRAdmin.CRJobStatus.JobTypes.Batch Then
                sm.UDF3 = "Batch"
            Else
                sm.UDF3 = "Job"
            End If
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSRESETPPROCESS"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            sm = Nothing
                            sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If sm.Message = "OK" Then
                                bOK = True
                            Else
                                Throw New VISException(sm.Message)
                            End If
                        End If
                    End If
                End If
            End If
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Else
            Throw New VISException("Server returned a null Job Status object")
        End If
        Return bOK
    End Function
    Public Function ForceResetJob(ByVal JobName As String, ByVal AppDomainName As String) As Boolean
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim jName As String
        Dim sJobStatusFilePath As String
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim bOK As Boolean = True
        Dim bAppDomainOK As Boolean = False
        For Each app In m_AppDomains
            If app.m_ApplicationDomainName = AppDomainName Then
                ap = app
                bAppDomainOK = True
            End If
        Next

        If bAppDomainOK = False Then
            Throw New VISException("Invalid Application Domain Name")
        End If
        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If

        'PingTest will reconnect if necessary - must do before Reset
        Dim i As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
        sJobStatusFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
        sm = New CRSimpleMessage(sJobStatusFilePath)
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                        js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection))
                    End If
                End If
            End If
        End If

        'Need to reset the connection object for other socket communication
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

        If Not js Is Nothing Then
            jw = New CRJobWorld(JobName, js.JobPath, AppDomainName, ap.m_FilePath)
            jName = jw.JobPath
            If Not pcRequest Is Nothing Then pcRequest = Nothing
            pcRequest = New CRProcessCommand("ADMIN_FORCERESETPROCESS", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(jw.JobPath)
            sm.UDF1 = jw.JobName
            sm.UDF2 = jw.AppDomainName
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSFORCERESETPPROCESS"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            sm = Nothing
                            sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If sm.Message = "OK" Then
                                bOK = True
                            Else
                                Throw New VISException(sm.Message)
                            End If
                        End If
                    End If
                End If
            End If
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Else
            Throw New VISException("Server returned a null Job Status object")
        End If
        Return bOK
    End Function
#End Region

#Region "Get JobStatus"
    Private Function _GetJobStatus(ByVal JobName As String, ByVal jsc As CRJobStatusCollection) As CRJobStatus
        Dim j As CRJobStatus
        Dim newJobStatus As CRJobStatus = Nothing

        If jsc Is Nothing = True Then Return newJobStatus

        For Each j In jsc
            If j.JobName = JobName Then
                newJobStatus = j
            End If
        Next
        Return newJobStatus
    End Function
    Public Function GetJobStatus(ByVal JobName As String, ByVal AppDomainName As String) As JobStatus
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim sJobStatusFilePath As String
        Dim jsReturn As JobStatus = Nothing
        Try
            Dim bAppDomainOK As Boolean = False
            For Each app In m_AppDomains
                If app.m_ApplicationDomainName = AppDomainName Then
                    ap = app
                    bAppDomainOK = True
                End If
            Next
            If bAppDomainOK = False Then Throw New VISException("Invalid Application Domain Name")
            If m_Server Is Nothing Then Throw New VISException("Not connected")

            'PingTest will reconnect if necessary - must do before Reset
            Dim pingObj As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            sJobStatusFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
            sm = New CRSimpleMessage(sJobStatusFilePath)
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                            js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection))
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            jsReturn = Nothing
            If Not js Is Nothing Then
                jsReturn = New JobStatus()
                jsReturn.JobName = js.JobName
                jsReturn.ProcessID = js.ProcessID
                jsReturn.RunFromDateTime = _GetDateTime(js.RunFromDate, js.RunFromTime)
                jsReturn.RunToDateTime = _GetDateTime(js.RunToDate, js.RunToTime)
                jsReturn.JobPath = js.JobPath
                Select Case js.JobType
                    Case CRJobStatus.JobTypes.Job : jsReturn.JobType = JobStatus.JobTypes.Job
                    Case CRJobStatus.JobTypes.Batch : jsReturn.JobType = JobStatus.JobTypes.Batch
                End Select
                Select Case js.JobStatus
                    Case CRJobStatus.StatusTypes.Aborted : jsReturn.JobStatus = JobStatus.JobStatusTypes.Aborted
                    Case CRJobStatus.StatusTypes.Finished : jsReturn.JobStatus = JobStatus.JobStatusTypes.Finished
                    Case CRJobStatus.StatusTypes.NotCompiled : jsReturn.JobStatus = JobStatus.JobStatusTypes.NotCompiled
                    Case CRJobStatus.StatusTypes.Ready : jsReturn.JobStatus = JobStatus.JobStatusTypes.Ready
                    Case CRJobStatus.StatusTypes.Running : jsReturn.JobStatus = JobStatus.JobStatusTypes.Running
                    Case CRJobStatus.StatusTypes.Stopped : jsReturn.JobStatus = JobStatus.JobStatusTypes.Stopped
                    Case Else : jsReturn.JobStatus = JobStatus.JobStatusTypes.NotCompiled
                End Select
                If jsReturn.JobName Is Nothing Then jsReturn.JobName = ""
                If jsReturn.ProcessID Is Nothing Then jsReturn.ProcessID = "0"
                If jsReturn.RunFromDateTime = Nothing Then jsReturn.RunFromDateTime = Nothing
                If jsReturn.RunToDateTime = Nothing Then jsReturn.RunToDateTime = Nothing
                If jsReturn.JobPath Is Nothing Then jsReturn.JobPath = ""
            End If
        Catch ex As Exception
            Throw ex
        Finally
            js = Nothing
        End Try

        Return jsReturn
    End Function
    Public Function GetJobStatusInFile(ByVal JobName As String, ByVal JobStatusFilePath As String) As JobStatus
        Dim pcRequest As CRProcessCommand = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim sJobStatusFilePath As String
        Dim sm As CRSimpleMessage = Nothing
        Dim jsReturn As JobStatus = Nothing
        Try

            If m_Server Is Nothing Then Throw New VISException("Not connected")
            'PingTest will reconnect if necessary - must do before Reset
            Dim pingObj As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            sJobStatusFilePath = JobStatusFilePath
            sm = New CRSimpleMessage(sJobStatusFilePath)
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                            js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection))
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            jsReturn = Nothing
            If Not js Is Nothing Then
                jsReturn = New JobStatus()
                jsReturn.JobName = js.JobName
                jsReturn.ProcessID = js.ProcessID
                jsReturn.RunFromDateTime = _GetDateTime(js.RunFromDate, js.RunFromTime)
                jsReturn.RunToDateTime = _GetDateTime(js.RunToDate, js.RunToTime)
                jsReturn.JobPath = js.JobPath
                Select Case js.JobType
                    Case CRJobStatus.JobTypes.Job : jsReturn.JobType = JobStatus.JobTypes.Job
                    Case CRJobStatus.JobTypes.Batch : jsReturn.JobType = JobStatus.JobTypes.Batch
                End Select
                Select Case js.JobStatus
                    Case CRJobStatus.StatusTypes.Aborted : jsReturn.JobStatus = JobStatus.JobStatusTypes.Aborted
                    Case CRJobStatus.StatusTypes.Finished : jsReturn.JobStatus = JobStatus.JobStatusTypes.Finished
                    Case CRJobStatus.StatusTypes.NotCompiled : jsReturn.JobStatus = JobStatus.JobStatusTypes.NotCompiled
                    Case CRJobStatus.StatusTypes.Ready : jsReturn.JobStatus = JobStatus.JobStatusTypes.Ready
                    Case CRJobStatus.StatusTypes.Running : jsReturn.JobStatus = JobStatus.JobStatusTypes.Running
                    Case CRJobStatus.StatusTypes.Stopped : jsReturn.JobStatus = JobStatus.JobStatusTypes.Stopped
                    Case Else : jsReturn.JobStatus = JobStatus.JobStatusTypes.NotCompiled
                End Select
                If jsReturn.JobName Is Nothing Then jsReturn.JobName = ""
                If jsReturn.ProcessID Is Nothing Then jsReturn.ProcessID = "0"
                If jsReturn.RunFromDateTime = Nothing Then jsReturn.RunFromDateTime = Nothing
                If jsReturn.RunToDateTime = Nothing Then jsReturn.RunToDateTime = Nothing
                If jsReturn.JobPath Is Nothing Then jsReturn.JobPath = ""
            End If

        Catch ex As Exception
            Throw ex
        Finally
            js = Nothing
        End Try
        Return jsReturn
    End Function
    Public Function GetJobStatusForAllJobs(ByVal AppDomainName As String) As JobStatusCollection
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim jsc As CRAdmin.CRAdmin.CRJobStatusCollection = Nothing
        Dim sJobStatusFilePath As String
        Dim jsReturn As JobStatus = Nothing
        Dim jscReturn As JobStatusCollection = Nothing
        Try
            jscReturn = New JobStatusCollection()
            Dim bAppDomainOK As Boolean = False
            For Each app In m_AppDomains
                If app.m_ApplicationDomainName = AppDomainName Then
                    ap = app
                    bAppDomainOK = True
                End If
            Next
            If bAppDomainOK = False Then Throw New VISException("Invalid Application Domain Name")

            If m_Server Is Nothing Then
                Throw New VISException("Not connected")
            End If
            'PingTest will reconnect if necessary - must do before Reset
            Dim s As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            sJobStatusFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
            sm = New CRSimpleMessage(sJobStatusFilePath)
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                            jsc = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection)
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            jsReturn = Nothing
            For Each js In jsc
                jsReturn = New JobStatus()
                jsReturn.JobName = js.JobName
                jsReturn.ProcessID = js.ProcessID
                jsReturn.RunFromDateTime = _GetDateTime(js.RunFromDate, js.RunFromTime)
                jsReturn.RunToDateTime = _GetDateTime(js.RunToDate, js.RunToTime)
                jsReturn.JobPath = js.JobPath
                Select Case js.JobType
                    Case CRJobStatus.JobTypes.Job : jsReturn.JobType = JobStatus.JobTypes.Job
                    Case CRJobStatus.JobTypes.Batch : jsReturn.JobType = JobStatus.JobTypes.Batch
                End Select
                Select Case js.JobStatus
                    Case CRJobStatus.StatusTypes.Aborted : jsReturn.JobStatus = JobStatus.JobStatusTypes.Aborted
                    Case CRJobStatus.StatusTypes.Finished : jsReturn.JobStatus = JobStatus.JobStatusTypes.Finished
                    Case CRJobStatus.StatusTypes.NotCompiled : jsReturn.JobStatus = JobStatus.JobStatusTypes.NotCompiled
                    Case CRJobStatus.StatusTypes.Ready : jsReturn.JobStatus = JobStatus.JobStatusTypes.Ready
                    Case CRJobStatus.StatusTypes.Running : jsReturn.JobStatus = JobStatus.JobStatusTypes.Running
                    Case CRJobStatus.StatusTypes.Stopped : jsReturn.JobStatus = JobStatus.JobStatusTypes.Stopped
                    Case Else : jsReturn.JobStatus = JobStatus.JobStatusTypes.NotCompiled
                End Select
                If jsReturn.JobName Is Nothing Then jsReturn.JobName = ""
                If jsReturn.ProcessID Is Nothing Then jsReturn.ProcessID = "0"
                If jsReturn.RunFromDateTime = Nothing Then jsReturn.RunFromDateTime = Nothing
                If jsReturn.RunToDateTime = Nothing Then jsReturn.RunToDateTime = Nothing
                If jsReturn.JobPath Is Nothing Then jsReturn.JobPath = ""
                jscReturn.Add(jsReturn)
            Next
        Catch ex As Exception
            Throw ex
        Finally
            js = Nothing
        End Try
        Return jscReturn
    End Function
#End Region

#Region "Get Job Statistics"
    Public Function GetJobStatistics(ByVal JobName As String, ByVal AppDomainName As String) As JobStatisticsCollection
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sStatsFilePath As String = ""
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim jsc As CRAdmin.CRAdmin.CRJobStatisticsCollection = Nothing
        Dim sJobStatisticsFilePath As String
        Dim jsReturn As JobStatistics = Nothing
        Dim jscReturn As JobStatisticsCollection = Nothing
        Dim jt As CRAdmin.CRAdmin.CRJobStatistics = Nothing
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim bOK As Boolean = True
        Try
            Dim bAppDomainOK As Boolean = False
            For Each app In m_AppDomains
                If app.m_ApplicationDomainName = AppDomainName Then
                    ap = app
                    bAppDomainOK = True
                End If
            Next
            If bAppDomainOK = False Then Throw New VISException("Invalid Application Domain Name")

            If m_Server Is Nothing Then
                Throw New VISException("Not connected")
            End If

            'PingTest will reconnect if necessary - must do before Reset
            Dim s As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            sJobStatisticsFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
            sm = New CRSimpleMessage(sJobStatisticsFilePath)
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                            js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection))
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            If Not js Is Nothing Then
                jw = New CRJobWorld(JobName, js.JobPath, AppDomainName, ap.m_FilePath)
                sStatsFilePath = jw.StatsFileName
                pcRequest = New CRProcessCommand("SERVER_DOESFILEEXIST", CRProcessCommand.CRCommandState.CRS_NONE)
                pcRequest.ObjectToProcess = sStatsFilePath
                m_Server.SendObject = pcRequest
                m_Server.ExpectedReturnCommand = "SERVER_DOESFILEEXIST"
                m_Server.Send()
                If m_Server.TimedOutFlag = False Then
                    If m_Server.ReturnObject IsNot Nothing Then
                        If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                            If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is String Then
                                s = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, String)
                                If s = "NO" Then
                                    jsc = Nothing
                                    bOK = False
                                End If
                            End If
                        End If
                    End If
                End If
                'Need to reset the connection object for other socket communication
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
                If Not pcRequest Is Nothing Then pcRequest = Nothing

                If bOK Then
                    pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATISTICSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
                    sm = New CRSimpleMessage(sStatsFilePath)
                    pcRequest.ObjectToProcess = sm
                    m_Server.SendObject = pcRequest
                    m_Server.ExpectedReturnCommand = "PROCESSJOBSTATISTICSFILE"
                    m_Server.Send()
                    If m_Server.TimedOutFlag = False Then
                        If m_Server.ReturnObject IsNot Nothing Then
                            If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                                If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatisticsCollection Then
                                    jsc = Nothing
                                    jsc = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatisticsCollection)
                                End If
                            End If
                        End If
                    End If
                End If
                'Need to reset the connection object for other socket communication
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            Else
                Throw New VISException("Server returned a null Job Status Collection object")
            End If

            jscReturn = Nothing
            jscReturn = New JobStatisticsCollection
            If Not jsc Is Nothing Then
                Dim ts As TimeSpan
                Dim sHours As String
                Dim sMinutes As String
                Dim sSeconds As String
                ts = New TimeSpan(0, 0, 0)
                sHours = ""
                sMinutes = ""
                sSeconds = ""
                If jsc.Count > 0 Then
                    For Each jt In jsc
                        jsReturn = New JobStatistics()
                        jsReturn.JobName = jt.JobName
                        jsReturn.ObjectName = jt.JobObj
                        jsReturn.ObjectType = jt.JobObjType
                        jsReturn.RecordCount = jt.JobObjRecordCount
                        jsReturn.RecordsPerSecond = jt.JobObjRecsPerSecond
                        jsReturn.RecordsPerMinute = CInt(jt.JobObjRecsPerSecond * 60)
                        jsReturn.SecondsDiff = jt.JobObjSecondsDiff
                        jsReturn.StartTime = jt.JobObjStartTime
                        Select Case jt.JobObjStatus
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Aborted : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Aborted
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Finished : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Finished
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.NotCompiled : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.NotCompiled
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Ready : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Ready
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Running : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Running
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Stopped : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Stopped
                        End Select
                        ts = New TimeSpan(0, 0, CInt(jt.JobObjSecondsDiff))

                        sHours = Format(ts.Hours, "#00")
                        sMinutes = Format(ts.Minutes, "#00")
                        sSeconds = Format(ts.Seconds, "00")
                        If ts.Hours = 0 Then
                            jsReturn.RunTime = (sMinutes & ":" & sSeconds)
                        Else
                            jsReturn.RunTime = (sHours & ":" & sMinutes & ":" & sSeconds)
                        End If

                        If jsReturn.JobName Is Nothing Then jsReturn.JobName = ""
                        If jsReturn.ObjectName Is Nothing Then jsReturn.ObjectName = ""
                        If jsReturn.ObjectType Is Nothing Then jsReturn.ObjectType = ""
                        If jsReturn.RecordCount = Nothing Then jsReturn.RecordCount = 0
                        If jsReturn.RecordsPerSecond = Nothing Then jsReturn.RecordsPerSecond = 0
                        If jsReturn.StartTime = Nothing Then jsReturn.StartTime = Nothing
                        If jsReturn.SecondsDiff = Nothing Then jsReturn.SecondsDiff = 0
                        If jsReturn.JobName <> "" And jsReturn.ObjectName <> "" Then
                            jscReturn.Add(jsReturn)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            jt = Nothing
            jsc = Nothing
            js = Nothing
        End Try
        Return jscReturn
    End Function
    Public Function GetJobStatisticsInFile(ByVal StatisticsFilePath As String, ByVal JobName As String) As JobStatisticsCollection
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sStatsFilePath As String = ""
        Dim sm As CRSimpleMessage = Nothing
        Dim jsc As CRAdmin.CRAdmin.CRJobStatisticsCollection = Nothing
        Dim jsReturn As JobStatistics = Nothing
        Dim jscReturn As JobStatisticsCollection = Nothing
        Dim jt As CRAdmin.CRAdmin.CRJobStatistics = Nothing
        Dim bOK As Boolean = True
        Dim ts As TimeSpan = New TimeSpan(0, 0, 0)
        Dim sHours As String = ""
        Dim sMinutes As String = ""
        Dim sSeconds As String = ""
        Try

            If m_Server Is Nothing Then
                Throw New VISException("Not connected")
            End If

            'PingTest will reconnect if necessary - must do before Reset
            Dim s As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            sStatsFilePath = StatisticsFilePath
            pcRequest = New CRProcessCommand("SERVER_DOESFILEEXIST", CRProcessCommand.CRCommandState.CRS_NONE)
            pcRequest.ObjectToProcess = sStatsFilePath
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "SERVER_DOESFILEEXIST"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is String Then
                            s = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, String)
                            If s = "NO" Then
                                jsc = Nothing
                                bOK = False
                            End If
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            If Not pcRequest Is Nothing Then pcRequest = Nothing

            If bOK Then
                pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATISTICSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
                sm = New CRSimpleMessage(sStatsFilePath)
                pcRequest.ObjectToProcess = sm
                m_Server.SendObject = pcRequest
                m_Server.ExpectedReturnCommand = "PROCESSJOBSTATISTICSFILE"
                m_Server.Send()
                If m_Server.TimedOutFlag = False Then
                    If m_Server.ReturnObject IsNot Nothing Then
                        If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                            If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatisticsCollection Then
                                jsc = Nothing
                                jsc = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatisticsCollection)
                            End If
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            jscReturn = Nothing
            jscReturn = New JobStatisticsCollection
            If Not jsc Is Nothing Then
                If jsc.Count > 0 Then
                    For Each jt In jsc
                        jsReturn = New JobStatistics()
                        jsReturn.JobName = jt.JobName
                        jsReturn.ObjectName = jt.JobObj
                        jsReturn.ObjectType = jt.JobObjType
                        jsReturn.RecordCount = jt.JobObjRecordCount
                        jsReturn.RecordsPerSecond = jt.JobObjRecsPerSecond
                        jsReturn.RecordsPerMinute = CInt(jt.JobObjRecsPerSecond * 60)
                        jsReturn.SecondsDiff = jt.JobObjSecondsDiff
                        jsReturn.StartTime = jt.JobObjStartTime
                        Select Case jt.JobObjStatus
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Aborted : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Aborted
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Finished : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Finished
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.NotCompiled : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.NotCompiled
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Ready : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Ready
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Running : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Running
                            Case CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Stopped : jsReturn.ObjectStatus = JobStatus.JobStatusTypes.Stopped
                        End Select

                        Try
                            ts = New TimeSpan(0, 0, CInt(jt.JobObjSecondsDiff))
                        Catch ex As Exception
                            ts = New TimeSpan(0, 0, 0)
                        End Try

                        sHours = Format(ts.Hours, "#00")
                        sMinutes = Format(ts.Minutes, "#00")
                        sSeconds = Format(ts.Seconds, "00")
                        If ts.Hours = 0 Then
                            jsReturn.RunTime = (sMinutes & ":" & sSeconds)
                        Else
                            jsReturn.RunTime = (sHours & ":" & sMinutes & ":" & sSeconds)
                        End If

                        If jsReturn.JobName Is Nothing Then jsReturn.JobName = ""
                        If jsReturn.ObjectName Is Nothing Then jsReturn.ObjectName = ""
                        If jsReturn.ObjectType Is Nothing Then jsReturn.ObjectType = ""
                        If jsReturn.RecordCount = Nothing Then jsReturn.RecordCount = 0
                        If jsReturn.RecordsPerSecond = Nothing Then jsReturn.RecordsPerSecond = 0
                        If jsReturn.StartTime = Nothing Then jsReturn.StartTime = Nothing
                        If jsReturn.SecondsDiff = Nothing Then jsReturn.SecondsDiff = 0
                        If jsReturn.JobName <> "" And jsReturn.ObjectName <> "" Then
                            jscReturn.Add(jsReturn)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            jt = Nothing
            jsc = Nothing
        End Try
        Return jscReturn
    End Function
#End Region

#Region "Get Log Events"
    Public Function GetJobLogEvents(ByVal JobName As String, ByVal AppDomainName As String) As LogEventCollection
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim jLog As CRAdmin.CRAdmin.CRLogEvent = Nothing
        Dim jslc As CRAdmin.CRAdmin.CRLogEventCollection = Nothing
        Dim sLogEventFilePath As String
        Dim jsReturn As LogEvent = Nothing
        Dim jscReturn As LogEventCollection = Nothing
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim bOK As Boolean = True
        Try
            Dim bAppDomainOK As Boolean = False
            For Each app In m_AppDomains
                If app.m_ApplicationDomainName = AppDomainName Then
                    ap = app
                    bAppDomainOK = True
                End If
            Next
            If bAppDomainOK = False Then Throw New VISException("Invalid Application Domain Name")

            If m_Server Is Nothing Then
                Throw New VISException("Not connected")
            End If
            'PingTest will reconnect if necessary - must do before Reset
            Dim s As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            sLogEventFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
            sm = New CRSimpleMessage(sLogEventFilePath)
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                            js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection))
                        End If
                    End If
                End If
            End If

            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            If Not js Is Nothing Then
                jw = New CRJobWorld(JobName, js.JobPath, AppDomainName, ap.m_FilePath)
                sLogEventFilePath = jw.LogFileName
                If Not pcRequest Is Nothing Then pcRequest = Nothing
                pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBLOG", CRProcessCommand.CRCommandState.CRS_NONE)
                sm = New CRSimpleMessage(sLogEventFilePath)
                sm.UDF1 = JobName
                pcRequest.ObjectToProcess = sm
                m_Server.SendObject = pcRequest
                m_Server.ExpectedReturnCommand = "PROCESSREQUESTLOG"
                m_Server.Send()
                If m_Server.TimedOutFlag = False Then
                    If m_Server.ReturnObject IsNot Nothing Then
                        If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                            If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRLogEventCollection Then
                                jslc = Nothing
                                jslc = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRLogEventCollection)
                            End If
                        End If
                    End If
                End If
                'Need to reset the connection object for other socket communication
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            Else
                Throw New VISException("Server returned a null Job Statistics Collection object")
            End If

            jscReturn = Nothing
            jscReturn = New LogEventCollection()
            If Not jslc Is Nothing Then
                If jslc.Count > 0 Then
                    Dim ic As Integer = 0
                    For Each jLog In jslc
                        jsReturn = New LogEvent()
                        jsReturn.LogEventDateTime = jLog.LogEventDateTime
                        jsReturn.LogEventID = jLog.LogEventID
                        jsReturn.LogEventJobName = jLog.LogEventJobName
                        jsReturn.LogEventMessage = jLog.LogEventMessage
                        jsReturn.LogEventPID = jLog.LogEventPID
                        Select Case jLog.LogEventType
                            Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Error : jsReturn.LogEventType = LogEvent.LogEventTypes.Error
                            Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Fatal : jsReturn.LogEventType = LogEvent.LogEventTypes.Fatal
                            Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational : jsReturn.LogEventType = LogEvent.LogEventTypes.Informational
                            Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Warning : jsReturn.LogEventType = LogEvent.LogEventTypes.Warning
                            Case Else : jsReturn.LogEventType = LogEvent.LogEventTypes.Informational
                        End Select
                        If jsReturn.LogEventDateTime = Nothing Then jsReturn.LogEventDateTime = Nothing
                        If jsReturn.LogEventID = Nothing Then jsReturn.LogEventID = 0
                        If jsReturn.LogEventJobName = Nothing Then jsReturn.LogEventJobName = JobName
                        If jsReturn.LogEventMessage = Nothing Then jsReturn.LogEventMessage = ""
                        If jsReturn.LogEventPID = Nothing Then jsReturn.LogEventPID = 0
                        jscReturn.Add(jsReturn)
                        ic += 1
                    Next
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            jLog = Nothing
            jslc = Nothing
            jLog = Nothing
        End Try
        Return Me.GetSortedLogEvents(jscReturn)
    End Function
    Public Function GetJobLogEventsInFile(ByVal JobLogFilePath As String, ByVal JobName As String) As LogEventCollection
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim jLog As CRAdmin.CRAdmin.CRLogEvent = Nothing
        Dim jslc As CRAdmin.CRAdmin.CRLogEventCollection = Nothing
        Dim sLogEventFilePath As String
        Dim jsReturn As LogEvent = Nothing
        Dim jscReturn As LogEventCollection = Nothing
        Dim bOK As Boolean = True
        Try
            If m_Server Is Nothing Then
                Throw New VISException("Not connected")
            End If

            'PingTest will reconnect if necessary - must do before Reset
            Dim s As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            sLogEventFilePath = JobLogFilePath
            If Not pcRequest Is Nothing Then pcRequest = Nothing
            pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBLOG", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(sLogEventFilePath)
            sm.UDF1 = JobName
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSREQUESTLOG"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRLogEventCollection Then
                            jslc = Nothing
                            jslc = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRLogEventCollection)
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)


            jscReturn = Nothing
            jscReturn = New LogEventCollection()
            If Not jslc Is Nothing Then
                If jslc.Count > 0 Then
                    Dim ic As Integer = 0
                    For Each jLog In jslc
                        jsReturn = New LogEvent()
                        jsReturn.LogEventDateTime = jLog.LogEventDateTime
                        jsReturn.LogEventID = jLog.LogEventID
                        jsReturn.LogEventJobName = jLog.LogEventJobName
                        jsReturn.LogEventMessage = jLog.LogEventMessage
                        jsReturn.LogEventPID = jLog.LogEventPID
                        Select Case jLog.LogEventType
                            Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Error : jsReturn.LogEventType = LogEvent.LogEventTypes.Error
                            Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Fatal : jsReturn.LogEventType = LogEvent.LogEventTypes.Fatal
                            Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational : jsReturn.LogEventType = LogEvent.LogEventTypes.Informational
                            Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Warning : jsReturn.LogEventType = LogEvent.LogEventTypes.Warning
                            Case Else : jsReturn.LogEventType = LogEvent.LogEventTypes.Informational
                        End Select
                        If jsReturn.LogEventDateTime = Nothing Then jsReturn.LogEventDateTime = Nothing
                        If jsReturn.LogEventID = Nothing Then jsReturn.LogEventID = 0
                        If jsReturn.LogEventJobName = Nothing Then jsReturn.LogEventJobName = JobName
                        If jsReturn.LogEventMessage = Nothing Then jsReturn.LogEventMessage = ""
                        If jsReturn.LogEventPID = Nothing Then jsReturn.LogEventPID = 0
                        jscReturn.Add(jsReturn)
                        ic += 1
                    Next
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            jLog = Nothing
            jslc = Nothing
            jLog = Nothing
        End Try
        Return Me.GetSortedLogEvents(jscReturn)
    End Function
    Private Function GetSortedLogEvents(ByVal coll As LogEventCollection) As LogEventCollection
        Dim l As SortedList = New System.Collections.SortedList()
        Dim dtgrp As Hashtable = Nothing
        Dim le As LogEvent
        Dim ld As SortedLogEvent
        Dim dt, pid As String
        Dim cdt As Integer = 0
        Dim ck As Integer = 0

        dtgrp = New Hashtable()
        dt = ""
        pid = ""
        cdt = 1
        ck = 1

        For Each le In coll
            If le.LogEventDateTime.ToShortDateString <> dt Or le.LogEventPID.ToString.Trim <> pid Then
                'Changing
                cdt += 1
                Try
                    dtgrp.Add(cdt, le.LogEventDateTime.ToLongDateString)
                Catch ex As Exception

                End Try
            End If
            le.Sequence = 0
            le.Group = cdt
            le.LogEventDateString = "[" & le.Group.ToString & "]:  " & Format(le.LogEventDateTime, "dddd - MMM dd, yyyy")
            ld = New SortedLogEvent(0, le)
            ld.Group = cdt
            l.Add(ck, ld)
            dt = ld.LogEvent.LogEventDateTime.ToShortDateString
            pid = ld.LogEvent.LogEventPID.ToString.Trim
            ck += 1
        Next
        Dim coll2 As LogEventCollection = New LogEventCollection()

        For Each ld In l.Values
            coll2.Add(ld.LogEvent)
        Next
        Return coll2
    End Function
#End Region

#Region "Get/Find Jobs/AppDomains"
    Public Function GetJobs(ByVal AppDomainName As String) As JobStatusCollection
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim jsc As CRAdmin.CRAdmin.CRJobStatusCollection = Nothing
        Dim sJobStatusFilePath As String
        Dim jsReturn As JobStatus = Nothing
        Dim jscReturn As JobStatusCollection = Nothing
        Try
            Dim bAppDomainOK As Boolean = False
            For Each app In m_AppDomains
                If app.m_ApplicationDomainName = AppDomainName Then
                    ap = app
                    bAppDomainOK = True
                End If
            Next
            If bAppDomainOK = False Then Throw New VISException("Invalid Application Domain Name")

            If m_Server Is Nothing Then
                Throw New VISException("Not connected")
            End If

            'PingTest will reconnect if necessary - must do before Reset
            Dim s As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            sJobStatusFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
            sm = New CRSimpleMessage(sJobStatusFilePath)
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRJobStatusCollection Then
                            jsc = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRJobStatusCollection)
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            jscReturn = Nothing
            jscReturn = New JobStatusCollection()
            jsReturn = Nothing
            If Not jsc Is Nothing Then
                If jsc.Count > 0 Then
                    Dim i As Integer = 0
                    For Each js In jsc
                        jsReturn = New JobStatus()
                        jsReturn.JobName = js.JobName
                        jsReturn.JobPath = js.JobPath
                        jsReturn.ProcessID = js.ProcessID
                        jsReturn.RunFromDateTime = _GetDateTime(js.RunFromDate, js.RunFromTime)
                        jsReturn.RunToDateTime = _GetDateTime(js.RunToDate, js.RunToTime)
                        Select Case js.JobStatus
                            Case CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Aborted : jsReturn.JobStatus = JobStatus.JobStatusTypes.Aborted
                            Case CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Finished : jsReturn.JobStatus = JobStatus.JobStatusTypes.Finished
                            Case CRAdmin.CRAdmin.CRJobStatus.StatusTypes.NotCompiled : jsReturn.JobStatus = JobStatus.JobStatusTypes.NotCompiled
                            Case CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Ready : jsReturn.JobStatus = JobStatus.JobStatusTypes.Ready
                            Case CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running : jsReturn.JobStatus = JobStatus.JobStatusTypes.Running
                            Case CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Stopped : jsReturn.JobStatus = JobStatus.JobStatusTypes.Stopped
                        End Select
                        If jsReturn.JobName Is Nothing Then jsReturn.JobName = ""
                        If jsReturn.JobPath Is Nothing Then jsReturn.JobPath = ""
                        If jsReturn.ProcessID Is Nothing Then jsReturn.ProcessID = "0"
                        If jsReturn.RunFromDateTime = Nothing Then jsReturn.RunFromDateTime = Nothing
                        If jsReturn.RunToDateTime = Nothing Then jsReturn.RunToDateTime = Nothing
                        jscReturn.Add(jsReturn)
                        i += 1
                    Next
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            jsc = Nothing
            js = Nothing
        End Try
        Return jscReturn
    End Function
    Public Function GetJobTreeNodes(ByVal AppDomainName As String, ByVal FoldersOnly As Boolean) As TreeNode
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim jName As String = ""
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim tn As TreeNode = Nothing
        Dim th As CRAdmin.CRAdmin.TreeHelpers = New CRAdmin.CRAdmin.TreeHelpers()
        Try
            Dim bAppDomainOK As Boolean = False
            For Each app In m_AppDomains
                If app.m_ApplicationDomainName.ToUpper = AppDomainName.ToUpper Then
                    ap = app
                    bAppDomainOK = True
                End If
            Next
            If bAppDomainOK = False Then Throw New VISException("Invalid Application Domain Name")
            If m_Server Is Nothing Then Throw New VISException("Not connected")
            jName = ap.m_FilePath
            If jName(jName.Length - 1) <> "\" Then
                jName = jName & "\"
            End If
            jName = jName & ap.m_ApplicationDomainName.Trim() & "\Jobs\"

            'PingTest will reconnect if necessary - must do before Reset
            Dim s As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            pcRequest = New CRProcessCommand("FILEIO_GETJOBSTREENODES", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(jName)
            If FoldersOnly Then
                sm.UDF1 = "False"
            Else
                sm.UDF1 = "True"
            End If
            sm.UDF2 = ap.m_ApplicationDomainName
            pcRequest.ObjectToProcess = sm

            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSTREENODES"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is TreeNode Then
                            tn = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, TreeNode)
                            th.BuildTreeNodeImageIndexes(tn)
                        End If
                    End If
                End If
            End If
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Catch ex As Exception
            Throw ex
        Finally

        End Try
        Return tn
    End Function
    Public Function GetJobsPath(ByVal AppDomainName As String) As String
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim jName As String = ""
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim tn As TreeNode = Nothing
        Dim th As CRAdmin.CRAdmin.TreeHelpers = New CRAdmin.CRAdmin.TreeHelpers()
        Try
            Dim bAppDomainOK As Boolean = False
            For Each app In m_AppDomains
                If app.m_ApplicationDomainName.ToUpper = AppDomainName.ToUpper Then
                    ap = app
                    bAppDomainOK = True
                End If
            Next
            If bAppDomainOK = False Then Throw New VISException("Invalid Application Domain Name")
            If m_Server Is Nothing Then Throw New VISException("Not connected")
            jName = ap.m_FilePath
            If jName(jName.Length - 1) <> "\" Then
                jName = jName & "\"
            End If
            jName = jName & ap.m_ApplicationDomainName.Trim() & "\Jobs"
        Catch ex As Exception
            Throw ex
        Finally

        End Try
        Return jName
    End Function
    Public Function GetAppDomains() As ApplicationDomainCollection
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim newAppDomain As ApplicationDomain
        Dim retAppDomains As ApplicationDomainCollection
        Try
            Dim i As Integer = 0
            retAppDomains = New ApplicationDomainCollection()
            For Each ap In m_AppDomains
                newAppDomain = New ApplicationDomain()
                newAppDomain.ApplicationDomainName = ap.m_ApplicationDomainName
                newAppDomain.CreatedOn = ap.m_CreatedOn
                newAppDomain.FilePath = ap.m_FilePath
                newAppDomain.UserWhoCreated = ap.m_UserWhoCreated
                newAppDomain.Version = ap.m_Version
                retAppDomains.Add(newAppDomain)
                i += 1
            Next
        Catch ex As Exception
            Throw ex
        Finally
            ap = Nothing
        End Try
        Return retAppDomains
    End Function
#End Region

#Region "Get/Set Job Parameters"
    Public Function GetParameters(ByVal JobName As String, ByVal AppDomainName As String) As ParameterCollection
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim jp As CRAdmin.CRAdmin.CRParameter = Nothing
        Dim sParamFilePath As String
        Dim jsReturn As Parameter = Nothing
        Dim jscReturn As ParameterCollection = Nothing
        Dim pmObj As CRAdmin.CRAdmin.CRParametersCollection = Nothing
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim bOK As Boolean = True
        Try
            Dim bAppDomainOK As Boolean = False
            For Each app In m_AppDomains
                If app.m_ApplicationDomainName = AppDomainName Then
                    ap = app
                    bAppDomainOK = True
                End If
            Next
            If bAppDomainOK = False Then Throw New VISException("Invalid Application Domain Name")

            If m_Server Is Nothing Then
                Throw New VISException("Not connected")
            End If

            'PingTest will reconnect if necessary - must do before Reset
            Dim s As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            sParamFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
            sm = New CRSimpleMessage(sParamFilePath)
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRAdmin.CRAdmin.CRJobStatusCollection Then
                            js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRAdmin.CRAdmin.CRJobStatusCollection))
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            If Not js Is Nothing Then
                jw = New CRAdmin.CRAdmin.CRJobWorld(JobName, js.JobPath, AppDomainName, ap.m_FilePath)
                sParamFilePath = jw.ParameterFileName
                If Not pcRequest Is Nothing Then pcRequest = Nothing
                pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBPARAMETERS", CRProcessCommand.CRCommandState.CRS_NONE)
                sm = New CRSimpleMessage(sParamFilePath)
                pcRequest.ObjectToProcess = sm
                m_Server.SendObject = pcRequest
                m_Server.ExpectedReturnCommand = "PROCESSJOBPARAMETERS"
                m_Server.Send()
                If m_Server.TimedOutFlag = False Then
                    If m_Server.ReturnObject IsNot Nothing Then
                        If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                            If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRAdmin.CRAdmin.CRParametersCollection Then
                                pmObj = Nothing
                                pmObj = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRAdmin.CRAdmin.CRParametersCollection)
                            End If
                        End If
                    End If
                End If
                'Need to reset the connection object for other socket communication
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            Else
                Throw New VISException("Server returned a null Job Statistics Collection object")
            End If

            jscReturn = Nothing
            jscReturn = New ParameterCollection
            If Not pmObj Is Nothing Then
                If pmObj.Count > 0 Then
                    Dim i As Integer = 0
                    For Each jp In pmObj
                        jsReturn = New Parameter()
                        jsReturn.pName = jp.pName
                        jsReturn.pValue = jp.pValue
                        If jsReturn.pName = Nothing Then jsReturn.pName = ""
                        If jsReturn.pValue = Nothing Then jsReturn.pValue = ""
                        jscReturn.Add(jsReturn)
                        i += 1
                    Next
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            jp = Nothing
            pmObj = Nothing
        End Try
        Return jscReturn
    End Function
    Public Function ClearParameters(ByVal JobName As String, ByVal AppDomainName As String) As Boolean
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim sParamFilePath As String
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim bOK As Boolean = True
        Dim bAppDomainOK As Boolean = False

        For Each app In m_AppDomains
            If app.m_ApplicationDomainName = AppDomainName Then
                ap = app
                bAppDomainOK = True
            End If
        Next

        If bAppDomainOK = False Then
            Throw New VISException("Invalid Application Domain Name")
        End If
        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If

        'PingTest will reconnect if necessary - must do before Reset
        Dim s As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
        sParamFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
        sm = New CRSimpleMessage(sParamFilePath)
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRAdmin.CRAdmin.CRJobStatusCollection Then
                        js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRAdmin.CRAdmin.CRJobStatusCollection))
                    End If
                End If
            End If
        End If
        'Need to reset the connection object for other socket communication
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

        If Not js Is Nothing Then
            jw = New CRAdmin.CRAdmin.CRJobWorld(JobName, js.JobPath, AppDomainName, ap.m_FilePath)
            sParamFilePath = jw.ParameterFileName
            If Not pcRequest Is Nothing Then pcRequest = Nothing
            pcRequest = New CRProcessCommand("ADMIN_CLEARPARAMETERS", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(sParamFilePath)
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSCLEARPARAMETERS"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            sm = Nothing
                            sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If sm.Message = "OK" Then
                                bOK = True
                            Else
                                Throw New VISException(sm.Message)
                            End If
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Else
            Throw New VISException("Server returned a null Job Status object")
        End If
        Return bOK
    End Function
    Public Function SetParameterValue(ByVal JobName As String, ByVal AppDomainName As String, ByVal ParameterName As String, ByVal ParameterValue As String) As Boolean
        Dim ap As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim app As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim sParamFilePath As String
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim bOK As Boolean = True
        Dim bAppDomainOK As Boolean = False
        For Each app In m_AppDomains
            If app.m_ApplicationDomainName = AppDomainName Then
                ap = app
                bAppDomainOK = True
            End If
        Next

        If bAppDomainOK = False Then
            Throw New VISException("Invalid Application Domain Name")
        End If

        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If

        'PingTest will reconnect if necessary - must do before Reset
        Dim s As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        pcRequest = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.CRS_NONE)
        sParamFilePath = ap.m_FilePath & ap.m_ApplicationDomainName & "\CRJobStatus.xml"
        sm = New CRSimpleMessage(sParamFilePath)
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRAdmin.CRAdmin.CRJobStatusCollection Then
                        js = _GetJobStatus(JobName, CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRAdmin.CRAdmin.CRJobStatusCollection))
                    End If
                End If
            End If
        End If

        'Need to reset the connection object for other socket communication
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

        If Not js Is Nothing Then
            jw = New CRAdmin.CRAdmin.CRJobWorld(JobName, js.JobPath, AppDomainName, ap.m_FilePath)
            sParamFilePath = jw.ParameterFileName
            If Not pcRequest Is Nothing Then pcRequest = Nothing
            pcRequest = New CRProcessCommand("ADMIN_SETJOBPARAMETER", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(sParamFilePath)
            sm.UDF1 = ParameterName
            sm.UDF2 = ParameterValue
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSSETJOBPARAMETER"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            sm = Nothing
                            sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If sm.Message = "OK" Then
                                bOK = True
                            Else
                                Throw New VISException(sm.Message)
                            End If
                        End If
                    End If
                End If
            End If
            'Need to reset the connection object for other socket communication
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Else
            Throw New VISException("Server returned a null Job Status object")
        End If
        Return bOK
    End Function
    Public Function SetParameterValue(ByVal ParametersFilePath As String, ByVal ParameterName As String, ByVal ParameterValue As String) As Boolean
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim bOK As Boolean = True

        'PingTest will reconnect if necessary - must do before Reset
        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If

        Dim s As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        If Not pcRequest Is Nothing Then pcRequest = Nothing
        pcRequest = New CRProcessCommand("ADMIN_SETJOBPARAMETER", CRProcessCommand.CRCommandState.CRS_NONE)
        sm = New CRSimpleMessage(ParametersFilePath)
        sm.UDF1 = ParameterName
        sm.UDF2 = ParameterValue
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSSETJOBPARAMETER"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                        sm = Nothing
                        sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                        If sm.Message = "OK" Then
                            bOK = True
                        Else
                            Throw New VISException(sm.Message)
                        End If
                    End If
                End If
            End If
        End If
        'Need to reset the connection object for other socket communication
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Return bOK
    End Function
#End Region

#Region "Jobs Directory Tree"
    Public Function GetJobDirectories(ByVal appDomain As String) As VISDirectoryInfo
        Dim appDom As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim basePath As String = ""
        Dim jobsPath As String = ""
        Dim pcRequest As CRProcessCommand = Nothing
        Dim notUsed As String
        Dim tn As TreeNode = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim root As VISDirectoryInfo = Nothing
        Dim prefix As String = ""
        Dim n As TreeNode = Nothing


        Try
            For Each app As CRAdmin.CRAdmin.CRApplicationDomain In m_AppDomains
                If app.m_ApplicationDomainName.ToUpper.Trim = appDomain.ToUpper.Trim Then
                    basePath = app.m_FilePath
                    Exit For
                End If
            Next
            If basePath(basePath.Length() - 1) <> "\" Then
                basePath &= "\"
            End If
            jobsPath = basePath & appDomain.Trim & "\Jobs\"

            If m_Server Is Nothing Then
                Throw New VISException("Not connected")
            End If

            'PingTest will reconnect if necessary - must do before Reset
            Dim s As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)

            pcRequest = New CRProcessCommand("FILEIO_GETJOBSTREENODES", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(jobsPath)
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSTREENODES"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If m_Server.ReturnObject IsNot Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is TreeNode Then
                            tn = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, TreeNode)
                        End If
                    End If
                End If
            End If
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            root = New VISDirectoryInfo
            root.Node = "Jobs"
            root.Tag = CType(tn.Tag, String)
            prefix = jobsPath
            If prefix.EndsWith("\") = True Then
                prefix = prefix.Substring(0, prefix.Length - 1)
            End If
            RecurseNodes(root, tn, prefix)
        Catch ex As Exception
            Throw (ex)
        End Try

        Return root
    End Function
    Private Sub RecurseNodes(ByRef nodeData As VISDirectoryInfo, ByVal root As TreeNode, ByVal JobPath As String)
        Dim node As TreeNode
        Dim returnData As VISDirectoryInfo
        For Each node In root.Nodes
            returnData = New VISDirectoryInfo
            returnData.Node = node.Text
            returnData.Tag = CType(node.Tag, String)
            returnData.RelativePath = returnData.Tag.Replace(JobPath, "")
            nodeData.Nodes.Add(returnData)
            RecurseNodes(returnData, node, JobPath)
        Next
        Return
    End Sub
#End Region

#Region "Bluesky commands"
    Public Function SetBlueSkyWebServiceURL(ByVal sURL As String) As Boolean
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim bOK As Boolean = True
        'PingTest will reconnect if necessary - must do before Reset
        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If
        Dim i As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        If Not pcRequest Is Nothing Then pcRequest = Nothing
        pcRequest = New CRProcessCommand("ADMIN_SETBLUESKYWEBSERVICE", CRProcessCommand.CRCommandState.CRS_NONE)
        sm = New CRSimpleMessage(sURL)
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSSETBLUESKYWEBSERVICE"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                        sm = Nothing
                        sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                        If sm.Message = "OK" Then
                            bOK = True
                        Else
                            Throw New VISException(sm.Message)
                        End If
                    End If
                End If
            End If
        End If
        'Need to reset the connection object for other socket communication
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Return bOK
    End Function
    Public Function GetBlueSkyWebServiceURL() As String
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim ret As String = ""
        Dim bOK As Boolean = True
        'PingTest will reconnect if necessary - must do before Reset
        If m_Server Is Nothing Then
            Throw New VISException("Not connected")
        End If
        Dim i As String = PingTest(True, PING_TIMEOUT)
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        If Not pcRequest Is Nothing Then pcRequest = Nothing
        pcRequest = New CRProcessCommand("ADMIN_GETBLUESKYWEBSERVICE", CRProcessCommand.CRCommandState.CRS_NONE)
        sm = New CRSimpleMessage("")
        pcRequest.ObjectToProcess = sm
        m_Server.SendObject = pcRequest
        m_Server.ExpectedReturnCommand = "PROCESSGETBLUESKYWEBSERVICE"
        m_Server.Send()
        If m_Server.TimedOutFlag = False Then
            If m_Server.ReturnObject IsNot Nothing Then
                If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                        sm = Nothing
                        sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                        If sm.Message.ToUpper.StartsWith("ERROR") = False Then
                            bOK = True
                            ret = sm.Message
                        Else
                            Throw New VISException(sm.Message)
                        End If
                    End If
                End If
            End If
        End If
        'Need to reset the connection object for other socket communication
        m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
        Return ret
    End Function
#End Region


#Region "Helper functions"
    Public Function DoesFileExist(ByVal FilePath As String) As Boolean
        Dim pcRequest As CRProcessCommand = Nothing
        Dim s As String = ""
        Dim bOK As Boolean = False
        Try
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("SERVER_DOESFILEEXIST", CRProcessCommand.CRCommandState.CRS_NONE)
            pcRequest.ObjectToProcess = FilePath
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "SERVER_DOESFILEEXIST"
            m_Server.Send()
            If Not m_Server.TimedOutFlag Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is String Then
                            s = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, String)
                            If s Is Nothing Then s = ""
                            Select Case s.ToUpper
                                Case "YES" : bOK = True
                                Case "NO" : bOK = False
                            End Select
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw (ex)
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return bOK
    End Function
#End Region

#Region "Compile Dataset Job"
    Public Function CompileDatasetJob(ByVal DataSetXML As String, ByVal JobName As String, ByVal ExecuteIt As Boolean, ByVal CompileTo As CompileToLocations, ByVal UserName As String, ByVal OwnerName As String, ByVal ReportId As Integer, ByVal AlertUserId As Integer) As CompilationReturnObject
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ret As String = ""
        Dim ra As CRSimpleMessage = Nothing
        Dim ddfo As CompilationReturnObject = Nothing
        Try
            If m_Server Is Nothing Then
                Throw (New VISException("Not connected"))
            End If

            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("BLUESKY_BUILDDATASET", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(DataSetXML)
            ra.UDF1 = JobName
            ra.UDF2 = ExecuteIt.ToString
            ra.UDF3 = CompileTo.ToString
            ra.UDF4 = UserName
            ra.UDF5 = OwnerName
            ra.UDF6 = ReportId.ToString
            ra.UDF7 = AlertUserId.ToString
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSBUILDDATASET"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ddfo = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage).Obj
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw (ex)
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try

        Return ddfo
    End Function
#End Region

#Region "File IO"
    Public Function DownloadCompressedFile(ByVal FilePath As String, ByVal BasePath As String) As System.IO.MemoryStream
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ret As System.IO.MemoryStream = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Dim s As String = ""
        Dim dfo As DownloadFileObject = Nothing
        Try
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("FILEIO_DOWNLOADCOMPRESSEDFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(FilePath)
            ra.UDF1 = BasePath
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSDOWNLOADCOMPRESSEDFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            dfo = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage).Obj
                            If Not dfo Is Nothing Then
                                ret = dfo.MemStream
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw (ex)
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return ret
    End Function
    Public Function CleanupReportCache(ByVal BasePath As String, ByVal ControlFile As String, ByVal StatusFile As String) As String
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sret As String = "OK"
        Dim s As String = ""
        Dim ret As System.IO.MemoryStream = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Dim dfo As DownloadFileObject = Nothing
        Try
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("FILEIO_DELETEREPORTCACHEDIRECTORY", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(BasePath)
            ra.UDF1 = ControlFile
            ra.UDF2 = StatusFile
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSDELETEREPORTCACHEDIRECTORY"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            sret = ra.Message
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            sret = ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return sret
    End Function
#End Region

#Region "Scheduling"
    Public Function SaveSchedule(ByVal s As SchedulerObject) As String
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim so As New CRSchedulerObject()
        Try
            '1. Check for server
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            so.JobName = s.JobName
            so.SchedulerPath = s.SchedulerPath
            so.SchedulerObj = New CRScheduler.CRServerObjects.CRScheduler
            so.SchedulerObj.JobName = s.SchedulerObj.JobName
            so.SchedulerObj.JobPath = s.SchedulerObj.JobPath
            so.SchedulerObj.JobParameters = s.SchedulerObj.JobParameters
            so.SchedulerObj.JobType = s.SchedulerObj.JobType
            so.SchedulerObj.IsAlert = s.SchedulerObj.IsAlert
            so.SchedulerObj.ScheduledBy = s.SchedulerObj.ScheduledBy
            so.SchedulerObj.ScheduleId = s.SchedulerObj.ScheduleId
            so.SchedulerObj.cboOnDate = s.SchedulerObj.cboOnDate
            so.SchedulerObj.LastRan = s.SchedulerObj.LastRan
            so.SchedulerObj.lstDays = s.SchedulerObj.lstDays
            so.SchedulerObj.NextRun = s.SchedulerObj.NextRun
            so.SchedulerObj.rdoBetween = s.SchedulerObj.rdoBetween
            so.SchedulerObj.rdoEvery = s.SchedulerObj.rdoEvery
            so.SchedulerObj.rdoExpireOn = s.SchedulerObj.rdoExpireOn
            so.SchedulerObj.rdoExpireOnDate = s.SchedulerObj.rdoExpireOnDate
            so.SchedulerObj.rdoExpireOnTime = s.SchedulerObj.rdoExpireOnTime
            so.SchedulerObj.rdoFrequency = s.SchedulerObj.rdoFrequency
            so.SchedulerObj.rdoHoldFlag = s.SchedulerObj.rdoHoldFlag
            so.SchedulerObj.rdoLastDayOfEachMonth = s.SchedulerObj.rdoLastDayOfEachMonth
            so.SchedulerObj.rdoOn = s.SchedulerObj.rdoOn
            so.SchedulerObj.rdoPublishToZENTAVIO = s.SchedulerObj.rdoPublishToZENTAVIO
            so.SchedulerObj.txtBetweenFrom = s.SchedulerObj.txtBetweenFrom
            so.SchedulerObj.txtBetweenTo = s.SchedulerObj.txtBetweenTo
            so.SchedulerObj.txtMinutes = s.SchedulerObj.txtMinutes
            so.SchedulerObj.txtRunAt = s.SchedulerObj.txtRunAt
            'PingTest will reconnect if necessary - must do before Reset
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_SAVESCHEDULE", CRProcessCommand.CRCommandState.CRS_NONE)
            pcRequest.ObjectToProcess = so
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSSAVESCHEDULE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            sm = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            sReturn = sm.Message
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            sReturn = ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return sReturn
    End Function
    Public Function ClearSchedule(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String) As String
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Try
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            'PingTest will reconnect if necessary - must do before Reset
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_CLEARSCHEDULE", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(JobName)
            sm.UDF1 = SchedulerPath
            sm.UDF2 = JobType
            sm.UDF3 = ScheduledBy
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSCLEARSCHEDULE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    sReturn = "OK"
                End If
            End If
        Catch ex As Exception
            sReturn = ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return sReturn
    End Function
    Public Function GetSchedule(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String) As SchedulerObject
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim s As CRScheduler.CRServerObjects.CRScheduler = Nothing
        Dim sm As CRSimpleMessage = Nothing
        Dim sr As SchedulerObject = Nothing
        Try
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            'PingTest will reconnect if necessary - must do before Reset
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            m_Server.Timeout = 20
            pcRequest = New CRProcessCommand("ADMIN_REQUESTSCHEDULE", CRProcessCommand.CRCommandState.CRS_NONE)
            sm = New CRSimpleMessage(SchedulerPath)
            sm.UDF1 = JobName
            sm.UDF2 = JobType
            sm.UDF3 = ScheduledBy
            pcRequest.ObjectToProcess = sm
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSSCHEDULE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    sReturn = "OK"
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRScheduler.CRServerObjects.CRScheduler Then
                            s = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRScheduler.CRServerObjects.CRScheduler)
                            sr = New SchedulerObject
                            sr.JobName = JobName
                            sr.SchedulerPath = SchedulerPath
                            sr.SchedulerObj = New Schedule
                            sr.SchedulerObj.JobName = s.JobName
                            sr.SchedulerObj.JobPath = s.JobPath
                            sr.SchedulerObj.JobParameters = s.JobParameters
                            sr.SchedulerObj.JobType = s.JobType
                            sr.SchedulerObj.IsAlert = s.IsAlert
                            sr.SchedulerObj.ScheduledBy = s.ScheduledBy
                            sr.SchedulerObj.ScheduleId = s.ScheduleId
                            sr.SchedulerObj.cboOnDate = s.cboOnDate
                            sr.SchedulerObj.LastRan = s.LastRan
                            sr.SchedulerObj.lstDays = s.lstDays
                            sr.SchedulerObj.NextRun = s.NextRun
                            sr.SchedulerObj.rdoBetween = s.rdoBetween
                            sr.SchedulerObj.rdoEvery = s.rdoEvery
                            sr.SchedulerObj.rdoExpireOn = s.rdoExpireOn
                            sr.SchedulerObj.rdoExpireOnDate = s.rdoExpireOnDate
                            sr.SchedulerObj.rdoExpireOnTime = s.rdoExpireOnTime
                            sr.SchedulerObj.rdoFrequency = s.rdoFrequency
                            sr.SchedulerObj.rdoHoldFlag = s.rdoHoldFlag
                            sr.SchedulerObj.rdoLastDayOfEachMonth = s.rdoLastDayOfEachMonth
                            sr.SchedulerObj.rdoOn = s.rdoOn
                            sr.SchedulerObj.rdoPublishToZENTAVIO = s.rdoPublishToZENTAVIO
                            sr.SchedulerObj.txtBetweenFrom = s.txtBetweenFrom
                            sr.SchedulerObj.txtBetweenTo = s.txtBetweenTo
                            sr.SchedulerObj.txtMinutes = s.txtMinutes
                            sr.SchedulerObj.txtRunAt = s.txtRunAt
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            sr = Nothing
            Throw ex
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return sr
    End Function
#End Region

#Region "OLAP properties"
    Public Function GetScheduledOlapWorkingPath() As String
        Dim sReturn As String = "C:\Program Files\PelroDor\VisualIntegrationStudio\EnterpriseServer\ScheduledOlapReports\"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Dim s As String = ""
        Try
            'PingTest will reconnect if necessary - must do before Reset
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            s = PingTest(True, PING_TIMEOUT)
            If s = "OK" Then
                m_Server.Timeout = PING_TIMEOUT
                pcRequest = New CRProcessCommand("BLUESKY_REQUESTSCHEDULEDOLAPPATH", CRProcessCommand.CRCommandState.CRS_NONE)
                ra = New CRSimpleMessage("")
                pcRequest.ObjectToProcess = ra
                m_Server.SendObject = pcRequest
                m_Server.ExpectedReturnCommand = "PROCESSREQUESTSCHEDULEDOLAPPATH"
                m_Server.Send()
                If m_Server.TimedOutFlag = True Then
                    'Return original sReturn value
                Else
                    If Not m_Server.ReturnObject Is Nothing Then
                        sReturn = ""
                        If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                            If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                                ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                                sReturn = ra.Message
                            End If
                        End If
                    End If
                End If
            Else
                sReturn = "ERROR: BlueSky Integration Studio ping test failed. [" & s & "]"
            End If
        Catch ex As Exception
            sReturn = "ERROR: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return sReturn
    End Function
    Public Function GetZENTAVIOServerPath() As String
        Dim sReturn As String = ""
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Try
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            'PingTest will reconnect if necessary - must do before Reset
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            m_Server.Timeout = 20
            pcRequest = New CRProcessCommand("BLUESKY_REQUESTBISSTARTUPPATH", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage("")
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSREQUESTBISSTARTUPPATH"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    sReturn = ""
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            sReturn = ra.Message
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            sReturn = "ERROR: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return sReturn
    End Function
#End Region

#Region "File properties"
    Public Function GetFileLastWriteDateAsFormattedString(ByVal sFilePath As String) As String
        Dim sReturn As String = ""
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Dim s As String = ""
        Try
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            'PingTest will reconnect if necessary - must do before Reset
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            m_Server.Timeout = PING_TIMEOUT
            pcRequest = New CRProcessCommand("FILEIO_GETFILELASTWRITEDATE", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(sFilePath)
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSGETFILELASTWRITEDATE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    sReturn = ""
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            s = ra.Message
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            s = ""
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return s
    End Function
    Public Function GetFileLastWriteDateAsDate(ByVal sFilePath As String) As Date
        Dim sReturn As String = ""
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Dim s As Date = Nothing
        Try
            If m_Server Is Nothing Then Throw (New VISException("Not connected"))
            'PingTest will reconnect if necessary - must do before Reset
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            m_Server.Timeout = PING_TIMEOUT
            pcRequest = New CRProcessCommand("FILEIO_GETFILELASTWRITEDATE", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(sFilePath)
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSGETFILELASTWRITEDATE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    sReturn = ""
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            s = CType(ra.Obj, Date)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            s = Nothing
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return s
    End Function
#End Region

#Region "BlueSky"
    Public Function GetJobQueueDataTable(ByVal UserName As String, ByVal TypeFilter As String) As DataTable
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim dt As DataTable = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Try
            'PingTest will reconnect if necessary - must do before Reset
            If m_Server Is Nothing Then
                dt = CreateErrorDataTable("Not connected")
                Return dt
            End If
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("BLUESKY_REQUESTJOBQUEUE", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(UserName)
            ra.UDF1 = TypeFilter
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSREQUESTJOBQUEUE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is DataTable Then
                            dt = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, DataTable)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            dt = CreateErrorDataTable(ex.Message)
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return dt
    End Function
#End Region

#Region "Run program as thing"
    Public Function RunProgramAndWait(ByVal Command As String, ByVal CommandLineParams As String, ByVal Timeout As Integer) As String
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Dim s As String = ""
        Try
            'PingTest will reconnect if necessary - must do before Reset
            If m_Server Is Nothing Then Return "[ERROR]: Not connected to BlueSky Integration Studio"
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_RUNPROGRAMANDWAIT", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(Command)
            ra.UDF1 = CommandLineParams
            ra.UDF2 = Timeout.ToString
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSRUNPROGRAMANDWAIT"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If Not ra Is Nothing Then
                                If Not ra.Message Is Nothing Then s = ra.Message
                                If Not ra.UDF1 Is Nothing Then s = s & ControlChars.NewLine & ra.UDF1
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            s = "[ERROR]: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return s
    End Function
    Public Function RunProgramAndNoWait(ByVal Command As String, ByVal CommandLineParams As String) As String
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Dim s As String = ""
        Try
            'PingTest will reconnect if necessary - must do before Reset
            If m_Server Is Nothing Then Return "[ERROR]: Not connected to BlueSky Integration Studio"
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("ADMIN_RUNPROGRAMANDNOWAIT", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(Command)
            ra.UDF1 = CommandLineParams
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSRUNPROGRAMANDNOWAIT"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If Not ra Is Nothing Then
                                If Not ra.Message Is Nothing Then s = ra.Message
                                If Not ra.UDF1 Is Nothing Then s = s & ControlChars.NewLine & ra.UDF1
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            s = "[ERROR]: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return s
    End Function
#End Region

#Region "BlueSky Alerts Email Settings"
    Public Function GetBlueSkyEmailAlertConfigData(ByRef HeaderHTML As String, ByRef BodyHTML As String, ByRef FooterHTML As String) As Object
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ret As Object = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Try
            'PingTest will reconnect if necessary - must do before Reset
            If m_Server Is Nothing Then Return "[ERROR]: Not connected to BlueSky Integration Studio"
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("BLUESKY_REQUESTALERTCONFIGDATA", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage("")
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSREQUESTALERTCONFIGDATA"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If Not ra Is Nothing Then
                                ret = ra.Obj
                                HeaderHTML = ra.UDF1
                                BodyHTML = ra.UDF2
                                FooterHTML = ra.UDF3
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ret = "[ERROR]: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return ret
    End Function
    Public Function SaveBlueSkyEmailAlertConfigData(ByVal ConfigData As Object, ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String) As String
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ret As Object = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Try
            'PingTest will reconnect if necessary - must do before Reset
            If m_Server Is Nothing Then Return "[ERROR]: Not connected to BlueSky Integration Studio"
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("BLUESKY_SAVEALERTCONFIGDATA", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage("")
            ra.Obj = ConfigData
            ra.UDF1 = HeaderHTML
            ra.UDF2 = BodyHTML
            ra.UDF3 = FooterHTML
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSSAVEALERTCONFIGDATA"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If Not ra Is Nothing Then
                                ret = ra.Message
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ret = "[ERROR]: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return ret
    End Function
    Public Function SendAlertEmail(ByVal ConfigData As Object, ByVal EmailAddress As String, ByVal SubjectLine As String, ByVal HTML As String) As String
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ret As Object = Nothing
        Dim ra As CRSimpleMessage = Nothing
        Try
            'PingTest will reconnect if necessary - must do before Reset
            If m_Server Is Nothing Then Return "[ERROR]: Not connected to BlueSky Integration Studio"
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("BLUESKY_SENDALERTEMAIL", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage("")
            ra.Obj = ConfigData
            ra.UDF1 = EmailAddress
            ra.UDF2 = SubjectLine
            ra.UDF3 = HTML
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSSENDALERTSMTPEMAIL"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If Not ra Is Nothing Then
                                ret = ra.Message
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ret = "[ERROR]: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return ret
    End Function
#End Region

#Region "Simple File IO"
    Public Function ReadTextFile(ByVal PathAndFilename As String) As String
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ret As String = ""
        Dim ra As CRSimpleMessage = Nothing
        Try
            'PingTest will reconnect if necessary - must do before Reset
            If m_Server Is Nothing Then Return "[ERROR]: Not connected to BlueSky Integration Studio"
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("FILEIO_READTEXTFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(PathAndFilename)
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSREADTEXTFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If Not ra Is Nothing Then
                                If Not ra.Message Is Nothing Then ret = ra.Message
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ret = "[ERROR]: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return ret
    End Function
    Public Function WriteTextFile(ByVal PathAndFilename As String, ByVal TheText As String) As String
        Dim sReturn As String = "OK"
        Dim pcRequest As CRProcessCommand = Nothing
        Dim ret As String = ""
        Dim ra As CRSimpleMessage = Nothing
        Try
            'PingTest will reconnect if necessary - must do before Reset
            If m_Server Is Nothing Then Return "[ERROR]: Not connected to BlueSky Integration Studio"
            Dim p As String = PingTest(True, PING_TIMEOUT)
            m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            pcRequest = New CRProcessCommand("FILEIO_WRITETEXTFILE", CRProcessCommand.CRCommandState.CRS_NONE)
            ra = New CRSimpleMessage(PathAndFilename)
            ra.UDF1 = TheText
            pcRequest.ObjectToProcess = ra
            m_Server.SendObject = pcRequest
            m_Server.ExpectedReturnCommand = "PROCESSWRITETEXTFILE"
            m_Server.Send()
            If m_Server.TimedOutFlag = False Then
                If Not m_Server.ReturnObject Is Nothing Then
                    If TypeOf m_Server.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess Is CRSimpleMessage Then
                            ra = CType(CType(m_Server.ReturnObject, CRProcessCommand).ObjectToProcess, CRSimpleMessage)
                            If Not ra Is Nothing Then
                                If Not ra.Message Is Nothing Then ret = ra.Message
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ret = "[ERROR]: " & ex.Message
        Finally
            If Not m_Server Is Nothing Then
                m_Server.Reset(m_Server.ConnectionObject, m_ServerTimeout)
            End If
        End Try
        Return ret
    End Function
#End Region

#Region "PrivateFunctions"
    Private Function CreateErrorDataTable(ByVal sError As String) As DataTable
        Dim dt As New DataTable("ERRORS")
        Dim dc As New DataColumn("ERRORMESSAGE", GetType(System.String))
        dt.Columns.Add(dc)
        Dim dr As DataRow = dt.NewRow
        dr("ERRORMESSAGE") = sError
        dt.Rows.Add(dr)
        Return dt
    End Function
    Private Function _GetDateTime(ByVal TheDate As String, ByVal TheTime As String) As DateTime
        Dim ret As DateTime
        Dim dt, tm As DateTime
        If TheDate Is Nothing = False And TheTime Is Nothing = False Then
            If TheDate.Trim <> "" And TheTime.Trim <> "" Then
                dt = CType(TheDate, DateTime)
                tm = CType(TheTime, DateTime)
                ret = New DateTime(dt.Year, dt.Month, dt.Day, tm.Hour, tm.Minute, tm.Second)
            End If
            If TheDate.Trim <> "" And TheTime.Trim = "" Then
                dt = CType(TheDate, DateTime)
                ret = New DateTime(dt.Year, dt.Month, dt.Day)
            End If
            If TheDate.Trim = "" And TheTime.Trim <> "" Then
                tm = CType(TheTime, DateTime)
                ret = New DateTime(1, 1, 1, tm.Hour, tm.Minute, tm.Second)
            End If
            If TheDate.Trim = "" And TheTime.Trim = "" Then
                ret = Nothing
            End If
        Else
            ret = Nothing
        End If
        Return ret

    End Function
    Private Function ProcessException(ByVal Ex As Exception, ByVal udf As String) As String
        Dim sMsg As String = ""
        Dim sCRLF As String = ControlChars.NewLine
        If Not Ex Is Nothing Then
            sMsg = Ex.Message
            If Not Ex.InnerException Is Nothing Then
                sMsg = sMsg & sCRLF & " [" & Ex.InnerException.Message & "]"
            End If
            If Not udf Is Nothing Then
                sMsg = sMsg & sCRLF & udf
            End If
            If Not Ex.StackTrace Is Nothing Then
                sMsg = sMsg & sCRLF & sCRLF & Ex.StackTrace
            End If
        End If
        Return sMsg
    End Function
#End Region
End Class
