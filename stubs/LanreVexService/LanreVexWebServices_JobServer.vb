' Stand-in for the LanreVex web service, the ZENTAVIO methods: each is forwarded to the CR job server (parts 003/020/032)
' through 022's client, VISServer, signed on to the server that Web.config names (ZENTAVIOServer, ZENTAVIOPort,
' ZENTAVIOUserName, ZENTAVIOPassword): datasets compiled and run as jobs, their status, log, stop and cache, files on
' the server, schedules and programs started there. What the job server answers is handed back as it comes.
Imports System.Web.Services
Imports BeldeTia.LorsaBex
Imports PelreTo.PririRia

Partial Public Class LanreVexWebServices

    ''' <summary>A client signed on to the job server of Web.config.</summary>
    Private Function JobServer() As VISServer
        Dim server As New VISServer
        Dim info As VISServer.ConnectionInfo = server.Connect(Setting("ZENTAVIOServer"), Setting("ZENTAVIOPort"), Setting("ZENTAVIOUserName"), Setting("ZENTAVIOPassword"))
        If info <> VISServer.ConnectionInfo.OK Then
            server.Close()
            Throw New ApplicationException("Unable to sign on to the job server at " & Setting("ZENTAVIOServer") & ":" & Setting("ZENTAVIOPort") & " (" & info.ToString & ")")
        End If
        Return server
    End Function

    ''' <summary>Runs one request on a signed-on client and signs off.</summary>
    Private Function OnJobServer(Of T)(ByVal request As Func(Of VISServer, T)) As T
        Dim server As VISServer = JobServer()
        Try
            Return request(server)
        Finally
            server.Close()
        End Try
    End Function

    ''' <summary>The same, a failure's message going to the caller's error string.</summary>
    Private Function OnJobServer(Of T)(ByVal request As Func(Of VISServer, T), ByRef ErrString As String) As T
        ErrString = ""
        Try
            Return OnJobServer(request)
        Catch ex As Exception
            ErrString = ex.Message
            Return Nothing
        End Try
    End Function

#Region "Dataset jobs"

    <WebMethod()>
    Public Function zentavioCompileDatasetJob(ByVal dsXML As String, ByVal JobName As String, ByVal ExecuteIt As Boolean, ByVal CompileToLocation As VISServer.CompileToLocations,
                                              ByVal UserName As String, ByVal OwnerName As String, ByVal ReportId As Integer, ByVal AlertUserId As Integer,
                                              ByVal cert As String) As CompilationReturnObject
        Return OnJobServer(Function(s) s.CompileDatasetJob(dsXML, JobName, ExecuteIt, CompileToLocation, UserName, OwnerName, ReportId, AlertUserId))
    End Function

    <WebMethod()>
    Public Function zentavioGetJobStatusInFile(ByVal JobName As String, ByVal JobStatusFilePath As String, ByRef ErrString As String, ByVal cert As String) As JobStatus
        Return OnJobServer(Function(s) s.GetJobStatusInFile(JobName, JobStatusFilePath), ErrString)
    End Function

    <WebMethod()>
    Public Function zentavioGetJobLogEventsInFile(ByVal JobLogFilePath As String, ByVal JobName As String, ByRef ErrString As String, ByVal cert As String) As LogEvent()
        Return OnJobServer(Function(s) s.GetJobLogEventsInFile(JobLogFilePath, JobName).Cast(Of LogEvent).ToArray, ErrString)
    End Function

    <WebMethod()>
    Public Function zentavioStopJobInFile(ByVal JobControlFile As String, ByVal JobBaseDirectory As String, ByRef ErrString As String, ByVal cert As String) As Boolean
        Return OnJobServer(Function(s) s.StopJobInFile(JobControlFile, JobBaseDirectory), ErrString)
    End Function

    <WebMethod()>
    Public Function zentavioCleanupReportCache(ByVal JobBaseDirectory As String, ByVal JobControlFile As String, ByVal JobStatusFile As String, ByVal cert As String) As String
        Return OnJobServer(Function(s) s.CleanupReportCache(JobBaseDirectory, JobControlFile, JobStatusFile))
    End Function

#End Region

#Region "Files on the job server"

    <WebMethod()>
    Public Function zentavioDoesFileExist(ByVal FilePath As String, ByRef ErrString As String, ByVal cert As String) As Boolean
        Return OnJobServer(Function(s) s.DoesFileExist(FilePath), ErrString)
    End Function

    ''' <summary>A file of a job's folder, compressed by the job server (a dataset's CACHE.DB comes as its CACHE.BSZ archive).</summary>
    <WebMethod()>
    Public Function zentavioDownloadCompressedFile(ByVal FilePath As String, ByVal BasePath As String, ByRef ErrString As String, ByVal cert As String) As Byte()
        Return OnJobServer(Function(s)
                               Dim ms As IO.MemoryStream = s.DownloadCompressedFile(FilePath, BasePath)
                               Return If(ms Is Nothing, Nothing, ms.ToArray)
                           End Function, ErrString)
    End Function

    <WebMethod()>
    Public Function zentavioGetFileLastWriteDateAsDate(ByVal CacheDbFileOptional As String, ByRef ErrString As String, ByVal cert As String) As Date
        Return OnJobServer(Function(s) s.GetFileLastWriteDateAsDate(CacheDbFileOptional), ErrString)
    End Function

    <WebMethod()>
    Public Function zentavioGetFileLastWriteDateAsFormattedString(ByVal CacheDbFileOptional As String, ByVal cert As String) As String
        Return OnJobServer(Function(s) s.GetFileLastWriteDateAsFormattedString(CacheDbFileOptional))
    End Function

    <WebMethod()>
    Public Function zentavioReadTextFile(ByVal FilePath As String, ByVal cert As String) As String
        Return OnJobServer(Function(s) s.ReadTextFile(FilePath))
    End Function

    <WebMethod()>
    Public Function zentavioGetZENTAVIOServerPath(ByVal cert As String) As String
        Return OnJobServer(Function(s) s.GetZENTAVIOServerPath())
    End Function

    <WebMethod()>
    Public Function zentavioGetScheduledOlapWorkingPath(ByVal cert As String) As String
        Return OnJobServer(Function(s) s.GetScheduledOlapWorkingPath())
    End Function

    <WebMethod()>
    Public Function zentavioRunProgramAndNoWait(ByVal EXEFilePath As String, ByVal CmdLineParameters As String, ByVal cert As String) As String
        Return OnJobServer(Function(s) s.RunProgramAndNoWait(EXEFilePath, CmdLineParameters))
    End Function

#End Region

#Region "Schedules"

    <WebMethod()>
    Public Function zentavioGetSchedule(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String,
                                        ByRef ErrString As String, ByVal cert As String) As SchedulerObject
        Return OnJobServer(Function(s) s.GetSchedule(JobName, JobType, ScheduledBy, SchedulerPath), ErrString)
    End Function

    <WebMethod()>
    Public Function zentavioSaveSchedule(ByVal so As SchedulerObject, ByVal cert As String) As String
        Return OnJobServer(Function(s) s.SaveSchedule(so))
    End Function

    <WebMethod()>
    Public Function zentavioClearSchedule(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String, ByVal cert As String) As String
        Return OnJobServer(Function(s) s.ClearSchedule(JobName, JobType, ScheduledBy, SchedulerPath))
    End Function

    ''' <summary>Whether a job has a schedule in the job server's scheduled-workbook scheduler (its working path's CRScheduler.xml),
    ''' with the last write date of the job's cache database when one is named.</summary>
    <WebMethod()>
    Public Function zentavioIsScheduledEx(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByRef ErrString As String,
                                          ByVal CacheDbFileOptional As String, ByRef sLastWriteDate As String, ByVal cert As String) As Boolean
        Dim lastWrite As String = ""
        Dim scheduled As Boolean = OnJobServer(Function(s)
                                                   Dim folder As String = s.GetScheduledOlapWorkingPath()
                                                   If Not folder.EndsWith("\") AndAlso Not folder.EndsWith("/") Then folder &= "\"
                                                   If Not String.IsNullOrEmpty(CacheDbFileOptional) Then lastWrite = s.GetFileLastWriteDateAsFormattedString(CacheDbFileOptional)
                                                   Return s.GetSchedule(JobName, JobType, ScheduledBy, folder & "CRScheduler.xml") IsNot Nothing
                                               End Function, ErrString)
        sLastWriteDate = lastWrite
        Return scheduled
    End Function

#End Region

End Class
