Imports System.IO
Imports CRAdmin.CRAdmin
Imports Xunit

' 017 CRAdmin: application domains, job status, log events, parameters, the job control flag and CRProcess.
Public Class CRAdminTests

    Private Shared Function TempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "cradmin_" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(d)
        Return d
    End Function

    <Fact>
    Public Sub ApplicationDomains_CreateWithFoldersAndFilesListEditPathDelete()
        Dim root As String = TempDir()
        Dim name As String = "Dom" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim ad As New Server_ApplicationDomainFunctions
        Assert.True(ad.CreateNew(name, "administrator", root))
        Assert.False(ad.CreateNew(name, "administrator", root)) ' already there
        Assert.True(Directory.Exists(root & name & "/Jobs"))
        Assert.True(File.Exists(root & name & "/CRJobStatus.xml"))
        Assert.True(File.Exists(root & name & "/CRScheduler.xml"))
        Dim conf As String = Path.GetDirectoryName(GetType(Server_ApplicationDomainFunctions).Assembly.Location) & "/conf/Users.dat"
        Assert.True(File.Exists(conf))

        Dim again As New Server_ApplicationDomainFunctions
        again.ReadAppDomainFile()
        Assert.Contains(again.AppDomains, Function(d) d.m_ApplicationDomainName = name)
        Assert.Contains(again.AppDomains, Function(d) d.m_ApplicationDomainName = "SharedDomain")

        Assert.True(again.EditApplicationDomainPath(name, root & "moved/"))
        Assert.Equal(root & "moved/", New Server_ApplicationDomainFunctions().GetAppDomain(name).m_FilePath)

        Assert.True(again.DeleteApplicationDomain(name))
        Assert.False(again.DeleteApplicationDomain(name))
        Dim last As New Server_ApplicationDomainFunctions
        last.ReadAppDomainFile()
        Assert.DoesNotContain(last.AppDomains, Function(d) d.m_ApplicationDomainName = name)
    End Sub

    <Fact>
    Public Sub ApplicationDomains_PathWithoutTrailingSeparatorIsStoredWithOne()
        Dim root As String = TempDir().TrimEnd("/"c)
        Dim name As String = "Dom" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Assert.True(New Server_ApplicationDomainFunctions().CreateNew(name, "administrator", root))
        ' Readers join the stored path and the name without a separator.
        Dim stored As String = New Server_ApplicationDomainFunctions().GetAppDomain(name).m_FilePath
        Assert.True(Directory.Exists(stored & name & "\Jobs"))
        Assert.True(File.Exists(stored & name & "\CRJobStatus.xml"))
        Assert.True(New Server_ApplicationDomainFunctions().DeleteApplicationDomain(name))
    End Sub

    <Fact>
    Public Sub JobStatus_AddUpdateReadAndDelete()
        Dim file As String = TempDir() & "CRJobStatus.xml"
        Dim js As New CRJobStatusFunctions(file, 30)
        js.CreateNew()
        Assert.True(js.AddOrUpdateStatus("Nightly", CRJobStatus.StatusTypes.Running, CRJobStatus.JobTypes.Job, CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "2026-12-15", "01:00", "4242", "Jobs\Nightly"))
        Assert.True(js.AddOrUpdateStatus("Nightly", CRJobStatus.StatusTypes.Finished, CRJobStatus.JobTypes.Job, CRJobStatusFunctions.UpdateFromToFlag.UpdateTo, "2026-12-15", "01:30", "4242", "Jobs\Nightly"))
        Dim st As CRJobStatus = New CRJobStatusFunctions(file, 30).GetJobStatus("Nightly")
        Assert.Equal(CRJobStatus.StatusTypes.Finished, st.JobStatus)
        Assert.Equal("01:00", st.RunFromTime)
        Assert.Equal("01:30", st.RunToTime)
        Assert.True(js.DeleteJob("Nightly", "Jobs\Nightly"))
        Assert.Equal(CRJobStatus.StatusTypes.NotCompiled, New CRJobStatusFunctions(file, 30).GetJobStatus("Nightly").JobStatus) ' no entry: defaults
    End Sub

    <Fact>
    Public Sub JobStatus_AChangeThatCannotBeWrittenIsNotReportedAsSaved()
        ' The status file's folder is not there, so the write cannot open the file.
        Dim file As String = TempDir() & "Removed/CRJobStatus.xml"
        Assert.False(New CRJobStatusFunctions(file, 30).AddOrUpdateStatus("Nightly", CRJobStatus.StatusTypes.Running, CRJobStatus.JobTypes.Job, CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "2026-12-15", "01:00", "4242", "Jobs\Nightly"))
    End Sub

    <Fact>
    Public Sub JobStatus_AFileNotWrittenYetIsAnsweredAtOnce()
        Dim file As String = TempDir() & "CRJobStatus.xml"
        Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Assert.Null(New CRJobStatusFunctions(file, 30).GetJobStatus("Nightly"))
        Assert.True(watch.Elapsed.TotalSeconds < 10, watch.Elapsed.ToString())
    End Sub

    <Fact>
    Public Sub LogEvents_AddReadAndKeepTheLastLines()
        Dim file As String = TempDir() & "Nightly.log"
        Dim log As New CRLogEventFunctions(file, 30)
        For i As Integer = 1 To 5
            log.AddLogEvent("Nightly", CRLogEvent.LogEventTypes.Informational, "step " & i)
        Next
        log.AddLogEvent("Nightly", CRLogEvent.LogEventTypes.Error, "failed, with a comma")
        log.Cleanup()

        Dim dt As DataTable = New CRLogEventFunctions(file, 30).GetDataTable(0)
        Assert.Equal(6, dt.Rows.Count)
        Assert.Equal("Error", dt.Rows(5)("LogEventType"))
        Assert.Equal("failed, with a comma", dt.Rows(5)("LogEventMessage"))

        Dim keep As New CRLogEventFunctions(file, 30)
        Assert.True(keep.ClearLogEventsKeepLastXLines(2))
        keep.Cleanup()
        dt = New CRLogEventFunctions(file, 30).GetDataTable(0)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("step 5", dt.Rows(0)("LogEventMessage"))
    End Sub

    <Fact>
    Public Sub LogEvents_JobNameWithACommaReadsBackAndTheShortAddReportsSuccess()
        Dim file As String = TempDir() & "Sales.log"
        Dim log As New CRLogEventFunctions(file, 30)
        Assert.True(log.AddLogEvent("Sales, EU", CRLogEvent.LogEventTypes.Informational, "loaded"))
        log.Cleanup()
        Dim dt As DataTable = New CRLogEventFunctions(file, 30).GetDataTable(0)
        Assert.Equal({"Sales, EU", "Informational", "loaded"}, {CStr(dt.Rows(0)("LogEventJobName")), CStr(dt.Rows(0)("LogEventType")), CStr(dt.Rows(0)("LogEventMessage"))})
    End Sub

    <Fact>
    Public Sub Parameters_AreStoredReplacedInTextAndCleared()
        Dim file As String = TempDir() & "Nightly.par"
        Dim p As New CRParameterFunctions(file, 30)
        Assert.True(p.AddParameter("Dir", "/data/in"))
        Assert.True(p.AddParameter("Day", "Monday"))
        Assert.True(p.AddParameter("dir ", "/data/new")) ' same name: value replaced
        Assert.Equal("/data/new/Monday.txt", New CRParameterFunctions(file, 30).Replace("<CRP>Dir</CRP>/<CRP>Day</CRP>.txt"))
        Assert.True(p.ClearParameters())
        Assert.Equal("<CRP>Dir</CRP>", New CRParameterFunctions(file, 30).Replace("<CRP>Dir</CRP>"))
    End Sub

    <Fact>
    Public Sub JobControlFlag_IsSetAndReadBack()
        Dim file As String = TempDir() & "Nightly.ctl"
        Dim ctl As New CRJobControl(file, 30)
        ctl.SetFlag(0)
        Assert.Equal(0, New CRJobControl(file, 30).GetFlag())
        ctl.SetFlag(2)
        Assert.Equal(2, New CRJobControl(file, 30).GetFlag())
    End Sub

    <Fact>
    Public Sub CRProcess_RunAndWaitReturnsOutputTailAndTimesOut()
        Dim p As New CRProcess("/bin/echo", "hello world")
        Assert.Equal("hello world" & vbLf, p.RunAndWait())
        p.TailOutput = 6
        Assert.Equal("world" & vbLf, p.RunAndWait())

        Dim slow As New CRProcess("/bin/sleep", "5")
        slow.Timeout = 1
        Assert.StartsWith("Timed out at 1 seconds", slow.RunAndWait())
        Assert.Throws(Of Exception)(Function() New CRProcess("/no/such/program", "").RunAndWait())
    End Sub

    <Fact>
    Public Sub CRProcess_OutputLargerThanThePipeComesBackWithinTheTimeout()
        Dim p As New CRProcess("/usr/bin/seq", "1 100000")
        p.Timeout = 10
        Dim output As String = p.RunAndWait()
        Assert.StartsWith("1" & vbLf & "2" & vbLf, output)
        Assert.EndsWith(vbLf & "100000" & vbLf, output)
    End Sub

    ' A job's program runs from its crj_ folder (CRJobWorld's JobPath): the files its own CRJobWorld names are the ones
    ' the server's CRJobWorld names for that job.
    <Fact>
    Public Sub JobWorld_AJobRunningFromItsFolderNamesTheServersFiles()
        Dim root As String = TempDir()
        Dim server As New CRJobWorld("Nightly", "\", "Dom", root)
        Dim jobDir As String = server.ExePathOnly.Replace("\", "/")
        Directory.CreateDirectory(jobDir)
        File.Copy(GetType(CRJobWorld).Assembly.Location, jobDir & "CRAdmin.dll")
        Dim d As AppDomain = AppDomain.CreateDomain("Nightly.exe", Nothing, New AppDomainSetup With {.ApplicationBase = jobDir})
        Try
            Dim job As CRJobWorld = CType(d.CreateInstanceAndUnwrap(GetType(CRJobWorld).Assembly.FullName, GetType(CRJobWorld).FullName), CRJobWorld)
            Dim files As Func(Of CRJobWorld, String()) = Function(w) {w.LogFileName, w.StatsFileName, w.ControlFileName, w.ParameterFileName}.Select(Function(f) f.Replace("\", "/").Replace("//", "/")).ToArray
            Assert.Equal(files(server), files(job))
        Finally
            AppDomain.Unload(d)
        End Try
    End Sub

End Class
