''' <summary>
''' Runs as a Windows service that starts one CRSchedulerProcess for each application domain
''' returned by Server_ApplicationDomainFunctions. It also starts one for a ScheduledOlapReports
''' folder under the service directory when that folder's CRScheduler.xml exists. Each running
''' scheduler is paired with its domain in a SchedulerProcess and kept in m_Schedulers: OnStart
''' fills the list, OnCustomCommand adjusts it through SyncSchedulers, and OnStop empties it.
''' OnStart must run before any sync, because it sets m_ServerPath and creates the list, and once
''' OnStop has run the list is Nothing, so a sync does nothing. Progress and errors are written
''' through ProcessException and the shared TraceLog, which writes only while a flag file exists.
''' </summary>
Public Class CRSchService
    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' Base directory of the service, always ending in a backslash. It is set in OnStart and reused
    ''' by SyncSchedulers to build the ScheduledOlapReports domain.
    ''' </summary>
    Private m_ServerPath As String
    ''' <summary>
    ''' Domains last read from the domain file; SyncSchedulers replaces the array on every call and
    ''' appends the ScheduledOlapReports domain to it.
    ''' </summary>
    Private m_AppDomains As CRAdmin.CRAdmin.CRApplicationDomain()
    ''' <summary>
    ''' Holds SchedulerProcess entries, one per running scheduler; it is Nothing before OnStart and
    ''' after OnStop.
    ''' </summary>
    Private m_Schedulers As ArrayList

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'UserService overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one NT Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New CRSchService}

        ' Run blocks and hands the process to the Service Control Manager, which then calls
        ' OnStart, OnStop and OnCustomCommand on this instance.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'CRSchService
        '
        Me.ServiceName = "VISEnterpriseScheduler"

    End Sub

#End Region

    Protected Overrides Sub OnStart(ByVal args() As String)
        Dim Sch As SchedulerProcess
        Dim SchedulerX As CRScheduler.CRServerObjects.CRSchedulerProcess
        Dim AppDomain As CRAdmin.CRAdmin.CRApplicationDomain
        Dim ServerADFunctions As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
        Dim sMsg As String
        Dim vbCRLF As String

        vbCRLF = Chr(13) & Chr(10)

        Try
            m_ServerPath = System.AppDomain.CurrentDomain.BaseDirectory()
            ' The backslash is added so concatenations such as m_ServerPath &
            ' "SCHEDULER_TRACE.LOG" form valid paths, e.g. "C:\Svc" becomes "C:\Svc\", while
            ' "C:\Svc\" is left as it is.
            If m_ServerPath(m_ServerPath.Length - 1) <> "\" Then
                m_ServerPath &= "\"
            End If

            'SCHEDULER_TRACE.LOG will have the current messages while SCHEDULER_TRACE.LOG.arc will have the archived messages
            Try
                ' Each start begins with a fresh trace log; a failed delete, such as on a locked
                ' file, is ignored so startup goes on.
                If System.IO.File.Exists(m_ServerPath & "SCHEDULER_TRACE.LOG") Then
                    System.IO.File.Delete(m_ServerPath & "SCHEDULER_TRACE.LOG")
                End If
            Catch exDelete As Exception
            End Try

            ServerADFunctions = New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
            Call ServerADFunctions.ReadAppDomainFile()
            ' If AppDomains comes back Nothing, no per-domain scheduler starts, but the
            ' ScheduledOlapReports check below still runs.
            m_AppDomains = ServerADFunctions.AppDomains

            m_Schedulers = New ArrayList

            If m_AppDomains IsNot Nothing Then
                For Each AppDomain In m_AppDomains
                    ' The config path is m_FilePath & name & "\CRScheduler.xml", e.g. "D:\Apps\"
                    ' and "Sales" give "D:\Apps\Sales\CRScheduler.xml"; the same expression is
                    ' rebuilt for trace messages and in SyncSchedulers, so all copies must stay in
                    ' step.
                    SchedulerX = New CRScheduler.CRServerObjects.CRSchedulerProcess(AppDomain.m_FilePath & AppDomain.m_ApplicationDomainName & "\CRScheduler.xml", 30)
                    Sch = New SchedulerProcess(AppDomain, SchedulerX)
                    ' The entry is stored before StartTimer; if StartTimer throws, the outer Catch
                    ' ends the loop, so later domains are not started while this entry stays in
                    ' the list.
                    m_Schedulers.Add(Sch)
                    SchedulerX.StartTimer()
                    sMsg = "ZENTAVIOEnterpriseScheduler started for: " & AppDomain.m_ApplicationDomainName & vbCRLF
                    sMsg &= "Config file located at: " & AppDomain.m_FilePath & AppDomain.m_ApplicationDomainName & "\CRScheduler.xml"
                    Call TraceLog(sMsg)
                Next
            End If

            ' Wrapped in its own Try so a failure here is logged without touching the schedulers
            ' already started above.
            Try
                If System.IO.File.Exists(m_ServerPath & "ScheduledOlapReports\CRScheduler.xml") Then
                    SchedulerX = New CRScheduler.CRServerObjects.CRSchedulerProcess(m_ServerPath & "ScheduledOlapReports\CRScheduler.xml", 30)
                    ' This domain is not read from the domain file but built by hand with fixed
                    ' values, and only when its config file exists in the service directory.
                    AppDomain = New CRAdmin.CRAdmin.CRApplicationDomain(m_ServerPath, "ScheduledOlapReports", "6.0", Now.Date.ToShortDateString, "administrator")
                    Sch = New SchedulerProcess(AppDomain, SchedulerX)
                    m_Schedulers.Add(Sch)
                    SchedulerX.StartTimer()
                    sMsg = "ZENTAVIOEnterpriseScheduler started for: ScheduledOlapReports" & vbCRLF
                    sMsg &= "Config file located at: " & AppDomain.m_FilePath & AppDomain.m_ApplicationDomainName & "\CRScheduler.xml"
                    Call TraceLog(sMsg)
                End If
            Catch ex As Exception
                sMsg = ProcessException(ex, "ZENTAVIOEnterpriseScheduler In OnStart")
                Call TraceLog(sMsg)
            End Try

        Catch ex As Exception
            ' Startup errors are logged rather than thrown, so OnStart returns normally and the
            ' service is reported as started even when no scheduler is running.
            sMsg = ProcessException(ex, "ZENTAVIOEnterpriseScheduler In OnStart")
            Call TraceLog(sMsg)
        Finally

        End Try
    End Sub


    Protected Overrides Sub OnStop()
        Dim Sch As SchedulerProcess
        Dim vbCRLF As String
        Dim sMsg As String

        vbCRLF = Chr(13) & Chr(10)

        Try
            If m_Schedulers IsNot Nothing Then
                For Each Sch In m_Schedulers
                    If Sch.Scheduler IsNot Nothing Then
                        ' Setting StopTimer to True is how a scheduler is told to stop; the
                        ' references are then cleared so the entry no longer holds the scheduler
                        ' or its domain.
                        Sch.Scheduler.StopTimer = True
                        Sch.Scheduler = Nothing
                        sMsg = "ZENTAVIOEnterpriseScheduler stopped for: " & Sch.AppDomain.m_ApplicationDomainName & vbCRLF
                        sMsg &= "Config file located at: " & Sch.AppDomain.m_FilePath & Sch.AppDomain.m_ApplicationDomainName & "\CRScheduler.xml"
                        Call TraceLog(sMsg)
                    End If
                    If Sch.AppDomain IsNot Nothing Then
                        Sch.AppDomain = Nothing
                    End If
                Next
            End If
        Catch ex As Exception
            sMsg = ProcessException(ex, "ZENTAVIOEnterpriseScheduler In OnStop")
            Call TraceLog(sMsg)
        Finally
            If m_Schedulers IsNot Nothing Then
                ' Done in Finally so the list is emptied and dropped even if stopping one
                ' scheduler threw; a later OnStart then builds a fresh list.
                m_Schedulers.Clear()
            End If
            m_Schedulers = Nothing
        End Try
    End Sub


    Protected Overrides Sub OnCustomCommand(ByVal command As Integer)
        ' Codes arrive through ServiceController.ExecuteCommand, and Windows only passes 128 to
        ' 255 to a service; any code other than these three is ignored.
        Select Case command
            Case 201 'user command add
                Call SyncSchedulers(SyncTypes.Add)
            Case 202
                Call SyncSchedulers(SyncTypes.Edit)
            Case 203
                Call SyncSchedulers(SyncTypes.Delete)
        End Select

    End Sub

    ''' <summary>
    ''' Appends one timestamped entry to SCHEDULER_TRACE.LOG in the base directory, opening and
    ''' closing the file on every call. If the main log cannot be opened it falls back to a dated
    ''' file name, and if neither opens the entry is silently dropped.
    ''' </summary>
    Shared Sub TraceLog(ByVal sOutput As String)
        'It will check to see if the input file length has exceeeded 51200 bytes. If exceeded
        'then it will delete the file and start a fresh file
        Dim vbCRLF As String
        Dim s_OutputLine As String
        Dim MaxFileLength As Integer
        Dim CurrentDir As String
        Dim LogFile As String
        Dim LogFileInfo As System.IO.FileInfo
        Dim TraceWriter As System.IO.StreamWriter = Nothing
        Dim TraceRowsCount As Integer

        Dim fs As System.IO.FileStream
        fs = Nothing
        vbCRLF = Chr(13) & Chr(10)
        Try
            MaxFileLength = 1000
            CurrentDir = System.AppDomain.CurrentDomain.BaseDirectory()
            If CurrentDir(CurrentDir.Length - 1) <> "\" Then
                CurrentDir &= "\"
            End If

            ' The flag is checked on every call, so creating or deleting TraceScheduler.txt turns
            ' tracing on or off without a restart.
            If System.IO.File.Exists(CurrentDir & "TraceScheduler.txt") = False Then
                Return 'Return back if Tracescheduler.txt does not exists as it serves as flag
            End If

            LogFile = CurrentDir & "SCHEDULER_TRACE.LOG"
            Try
                ' Errors while reading the size or deleting the file are swallowed, so an
                ' oversized file that cannot be deleted is simply appended to.
                If System.IO.File.Exists(LogFile) Then
                    LogFileInfo = New System.IO.FileInfo(LogFile)
                    If (LogFileInfo.Length > 51200) Then
                        Try
                            System.IO.File.Delete(LogFile)
                        Catch e11 As Exception
                        End Try
                    End If
                End If
            Catch e15 As Exception
            End Try

            TraceRowsCount = 0
            If System.IO.File.Exists(LogFile) = False Then
                Try
                    ' FileShare.ReadWrite lets other processes keep the file open for reading or
                    ' writing while this entry is written.
                    fs = New System.IO.FileStream(LogFile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                Catch e110 As Exception
                    ' On failure the name switches to SCHEDULER_TRACE0 followed by day, month and
                    ' four-digit year, then .LOG; fs stays Nothing so the retry block below takes
                    ' over.
                    LogFile = CurrentDir & "SCHEDULER_TRACE0" & Format(Now, "ddMMyyyy") & ".LOG"
                    fs = Nothing
                End Try
            Else
                Try
                    fs = New System.IO.FileStream(LogFile, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.ReadWrite)
                Catch e15 As Exception
                    LogFile = CurrentDir & "SCHEDULER_TRACE0" & Format(Now, "ddMMyyyy") & ".LOG"
                    fs = Nothing
                End Try
            End If

            If fs Is Nothing Then
                Try
                    If System.IO.File.Exists(LogFile) Then
                        ' The fallback file is deleted before each write, so after a successful
                        ' delete it holds only the latest entry written this way.
                        System.IO.File.Delete(LogFile)
                    End If
                Catch en2 As Exception
                End Try
                If System.IO.File.Exists(LogFile) = False Then
                    Try
                        fs = New System.IO.FileStream(LogFile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                    Catch e11 As Exception
                    End Try
                Else
                    Try
                        ' Appending is reached only when the delete above failed and the file
                        ' still exists.
                        fs = New System.IO.FileStream(LogFile, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.ReadWrite)
                    Catch e15 As Exception
                    End Try
                End If
            End If

            If fs Is Nothing Then
                ' With no stream the entry is dropped without raising an error.
                Exit Sub
            End If

            s_OutputLine = Now.ToShortDateString & " " & Now.ToShortTimeString & ": "
            TraceWriter = New System.IO.StreamWriter(fs)
            ' The extra CRLF plus the line break from WriteLine leaves a blank line after each
            ' entry; the prefix uses the current culture's short date and time.
            TraceWriter.WriteLine(s_OutputLine & sOutput & vbCRLF)
            TraceWriter.Flush()
            fs.Flush()
        Catch ex As Exception
            ' Errors raised after a stream is opened reach the caller, while Finally still closes
            ' the file.
            Throw ex
        Finally
            If TraceWriter IsNot Nothing Then
                ' Closing the writer also closes fs, so the later fs.Close has nothing left to
                ' release.
                TraceWriter.Close()
                TraceWriter = Nothing
            End If
            If fs IsNot Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
    End Sub

    Private Enum SyncTypes : Add : Edit : Delete : End Enum

    ''' <summary>
    ''' Rereads the domain file and matches domains to running schedulers by name, ignoring case
    ''' ("sales" matches "SALES"). Add starts schedulers for names not yet running, Edit restarts
    ''' the scheduler of every name that is running so its config file is read again, and Delete
    ''' stops schedulers whose name is no longer listed.
    ''' </summary>
    Private Sub SyncSchedulers(ByVal SyncType As SyncTypes)
        Dim Sch As SchedulerProcess
        Dim SchMatch As SchedulerProcess = Nothing
        Dim SchedulerX As CRScheduler.CRServerObjects.CRSchedulerProcess
        Dim AppDomain As CRAdmin.CRAdmin.CRApplicationDomain
        Dim ServerADFunctions As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
        Dim SchFound As Boolean
        Dim sMsg As String
        Dim vbCRLF As String

        vbCRLF = Chr(13) & Chr(10)

        Try
            ServerADFunctions = New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
            Call ServerADFunctions.ReadAppDomainFile()
            m_AppDomains = ServerADFunctions.AppDomains
            AppDomain = New CRAdmin.CRAdmin.CRApplicationDomain(m_ServerPath, "ScheduledOlapReports", "6.0", Now.Date.ToShortDateString, "administrator")
            If m_AppDomains IsNot Nothing Then
                ' The array grows by one to hold the OLAP domain, e.g. three domains (upper bound
                ' 2) become four with the OLAP domain at index 3; because Delete only stops names
                ' missing from this array, the OLAP scheduler survives a Delete whenever the file
                ' yields domains.
                ReDim Preserve m_AppDomains(m_AppDomains.GetUpperBound(0) + 1)
                m_AppDomains(m_AppDomains.GetUpperBound(0)) = AppDomain
            End If

            If m_Schedulers IsNot Nothing AndAlso m_AppDomains IsNot Nothing Then
                For Each AppDomain In m_AppDomains
                    SchFound = False
                    For Each Sch In m_Schedulers
                        ' If several entries share a name, the last one checked becomes SchMatch.
                        If Sch.AppDomain.m_ApplicationDomainName.ToUpper = AppDomain.m_ApplicationDomainName.ToUpper Then
                            SchFound = True
                            SchMatch = Sch
                        End If
                    Next

                    If SyncType = SyncTypes.Add Then
                        If SchFound = False Then
                            SchedulerX = New CRScheduler.CRServerObjects.CRSchedulerProcess(AppDomain.m_FilePath & AppDomain.m_ApplicationDomainName & "\CRScheduler.xml", 30)
                            ' Here StartTimer runs before the entry is added, the reverse of the
                            ' order used in OnStart.
                            SchedulerX.StartTimer()
                            Sch = New SchedulerProcess(AppDomain, SchedulerX)
                            m_Schedulers.Add(Sch)

                            sMsg = "ZENTAVIOEnterpriseScheduler added for: " & AppDomain.m_ApplicationDomainName & vbCRLF
                            sMsg &= "Config file located at: " & AppDomain.m_FilePath & AppDomain.m_ApplicationDomainName & "\CRScheduler.xml"
                            Call TraceLog(sMsg)
                        End If
                    End If

                    If SyncType = SyncTypes.Edit Then
                        If SchFound = True Then
                            ' The old scheduler is stopped and removed before a replacement is
                            ' built from the same config path.
                            SchMatch.Scheduler.StopTimer = True
                            m_Schedulers.Remove(SchMatch)
                            SchMatch = Nothing
                            SchedulerX = New CRScheduler.CRServerObjects.CRSchedulerProcess(AppDomain.m_FilePath & AppDomain.m_ApplicationDomainName & "\CRScheduler.xml", 30)
                            SchedulerX.StartTimer()
                            Sch = New SchedulerProcess(AppDomain, SchedulerX)
                            m_Schedulers.Add(Sch)

                            'TraceLog
                            sMsg = "ZENTAVIOEnterpriseScheduler edited for: " & AppDomain.m_ApplicationDomainName & vbCRLF
                            sMsg &= "Config file located at: " & AppDomain.m_FilePath & AppDomain.m_ApplicationDomainName & "\CRScheduler.xml"
                            Call TraceLog(sMsg)
                        End If
                    End If

                Next

                ' Delete stops and removes every running scheduler whose domain is no longer
                ' read from the file.
                If SyncType = SyncTypes.Delete Then
                    ' The loop runs over a copy because removing items from an ArrayList while
                    ' enumerating it throws an InvalidOperationException.
                    For Each SchMatch In CType(m_Schedulers.ToArray(GetType(SchedulerProcess)), SchedulerProcess())
                        SchFound = False
                        For Each AppDomain In m_AppDomains
                            If SchMatch.AppDomain.m_ApplicationDomainName.ToUpper = AppDomain.m_ApplicationDomainName.ToUpper Then
                                SchFound = True
                            End If
                        Next
                        If SchFound = False Then
                            SchMatch.Scheduler.StopTimer = True

                            sMsg = "Removed ZENTAVIOEnterpriseScheduler for: " & SchMatch.AppDomain.m_ApplicationDomainName & vbCRLF
                            sMsg &= "Config file located at: " & SchMatch.AppDomain.m_FilePath & SchMatch.AppDomain.m_ApplicationDomainName & "\CRScheduler.xml"
                            Call TraceLog(sMsg)

                            m_Schedulers.Remove(SchMatch)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' A failure midway leaves m_Schedulers partly updated; it is logged, not thrown.
            sMsg = ProcessException(ex, "ZENTAVIOEnterpriseScheduler In OnStart")
            Call TraceLog(sMsg)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string for Nothing; otherwise it builds the message, a CRLF plus " [inner
    ''' message]" for the first inner exception only, a CRLF plus the label, then a blank line and
    ''' the stack trace.
    ''' </summary>
    Private Function ProcessException(ByVal Ex As Exception, ByVal udf As String) As String
        Dim Msg As String
        Dim vbCRLF As String

        vbCRLF = Chr(13) & Chr(10)
        Msg = ""
        If Ex IsNot Nothing Then
            Msg = Ex.Message
            If Ex.InnerException IsNot Nothing Then
                Msg &= vbCRLF & " [" & Ex.InnerException.Message & "]"
            End If
            If udf IsNot Nothing Then
                Msg &= vbCRLF & udf
            End If
            If Ex.StackTrace IsNot Nothing Then
                Msg &= vbCRLF & vbCRLF & Ex.StackTrace
            End If
        End If
        ProcessException = Msg
    End Function
End Class

''' <summary>
''' Pairs a domain with the scheduler started for it; OnStop clears both properties after telling
''' the scheduler to stop.
''' </summary>
Public Class SchedulerProcess

    Private m_AppDomain As CRAdmin.CRAdmin.CRApplicationDomain
    Private m_Scheduler As CRScheduler.CRServerObjects.CRSchedulerProcess

    Public Sub New(ByVal ad As CRAdmin.CRAdmin.CRApplicationDomain, ByVal Sch As CRScheduler.CRServerObjects.CRSchedulerProcess)
        m_AppDomain = ad
        m_Scheduler = Sch
    End Sub

    Public Property AppDomain() As CRAdmin.CRAdmin.CRApplicationDomain
        Get
            Return m_AppDomain
        End Get
        Set(ByVal value As CRAdmin.CRAdmin.CRApplicationDomain)
            m_AppDomain = value
        End Set
    End Property

    Public Property Scheduler() As CRScheduler.CRServerObjects.CRSchedulerProcess
        Get
            Return m_Scheduler
        End Get
        Set(ByVal value As CRScheduler.CRServerObjects.CRSchedulerProcess)
            m_Scheduler = value
        End Set
    End Property

End Class
