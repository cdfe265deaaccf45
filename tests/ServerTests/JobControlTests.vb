Imports System.IO
Imports System.Data.SQLite
Imports BeldeTia.LorsaBex
Imports PelreTo.PririRia
Imports XDoc.CRDocument
Imports Xunit

''' <summary>A job designed with XDoc, saved to the server and compiled there, then run and controlled through 022.</summary>
<Collection("server")>
Public Class JobControlTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    ''' <summary>SQL on an SQLite file, then a program, then more SQL.</summary>
    Private Shared Function Design(ByVal Name As String, ByVal Db As String, ByVal Marker As String) As XDocument
        Dim d As New XDocument With {.DesignName = Name, .AppDomain = "SharedDomain", .JobType = XDocument.JobTypes.SequenceJob}
        Dim first = CType(d.AddCRObjectIcon(Nothing, Nothing, False, "RUNSQL", 40, 20), RunSQLCRObjectIcon)
        first.Name = "Create table"
        first.ConnectString = "Data Source=" & Db
        first.SQL = "CREATE TABLE IF NOT EXISTS orders (id INTEGER)"
        Dim prog = CType(d.AddCRObjectIcon(Nothing, Nothing, False, "EXEC", 40, 200), ExecCRObjectIcon)
        prog.Name = "Write marker"
        prog.Command = "/bin/sh"
        prog.CommandLineArguments = "-c ""sleep 2; echo ran > '" & Marker & "'"""
        Dim last = CType(d.AddCRObjectIcon(Nothing, Nothing, False, "RUNSQL", 40, 400), RunSQLCRObjectIcon)
        last.Name = "Add row"
        last.ConnectString = first.ConnectString
        last.SQL = "INSERT INTO orders VALUES (7)"
        d.AddConnector(first, prog)
        d.AddConnector(prog, last)
        Return d
    End Function

    ''' <summary>Saves the design to the server's Jobs folder and compiles it there, as the designer does.</summary>
    Friend Shared Sub SaveAndCompile(ByVal S As ServerFixture, ByVal JobsPath As String, ByVal Doc As XDocument)
        Dim local As String = Path.GetTempFileName()
        Call New xDocumentIO().SerializeDocToFile(Doc, local)
        Dim design As New RemoteDesignObject With {.FilePath = JobsPath & Doc.DesignName & ".xml", .AppDomainName = "SharedDomain",
            .JobName = Doc.DesignName, .JobType = "Job", .MemStream = New MemoryStream(File.ReadAllBytes(local))}
        File.Delete(local)
        Assert.Equal("OK", CType(S.Ask("FILEIO_PROCESSSAVEDESIGN", design, "PROCESSSAVEDESIGN"), CRSimpleMessage).Message)
        Dim jobs As New UploadCompiledJobs
        jobs.Add(New UploadCompiledJob With {.FilePath = design.FilePath, .AppDomain = "SharedDomain", .JobName = Doc.DesignName})
        Dim results As CompilationReturnObjects = CType(S.Ask("FILEIO_COMPILEJOBS", jobs, "PROCESSCOMPILEJOBS"), CompilationReturnObjects)
        Dim result As CompilationReturnObject = CType(results(0), CompilationReturnObject)
        Assert.False(result.CompileErrors.HasErrors, String.Join(vbLf, result.CompileErrors.Cast(Of CRCompilerError).Select(Function(e) e.ErrorText)))
    End Sub

    Private Shared m_PauseCompiled As Boolean

    ''' <summary>
    ''' A job of two programs, a pause and then an echo, saved and compiled once for the tests that run and control a job
    ''' (stopped during the pause, it stops before the echo).
    ''' </summary>
    Friend Shared Function PauseJob(ByVal S As ServerFixture) As String
        If Not m_PauseCompiled Then
            Dim d As New XDocument With {.DesignName = "Pause", .AppDomain = "SharedDomain", .JobType = XDocument.JobTypes.SequenceJob}
            Dim pause = CType(d.AddCRObjectIcon(Nothing, Nothing, False, "EXEC", 40, 20), ExecCRObjectIcon)
            pause.Name = "Pause"
            pause.Command = "/bin/sleep"
            pause.CommandLineArguments = "3"
            Dim echo = CType(d.AddCRObjectIcon(Nothing, Nothing, False, "EXEC", 40, 200), ExecCRObjectIcon)
            echo.Name = "Echo"
            echo.Command = "/bin/echo"
            d.AddConnector(pause, echo)
            Dim c As VISServer = S.Connect()
            SaveAndCompile(S, c.GetJobsPath("SharedDomain") & "\", d)
            c.Close()
            m_PauseCompiled = True
        End If
        Return "Pause"
    End Function

    Friend Shared Function WaitFor(ByVal c As VISServer, ByVal Job As String, ByVal Status As String) As JobStatus
        Dim js As JobStatus = Nothing
        For i As Integer = 1 To 120
            js = c.GetJobStatus(Job, "SharedDomain")
            If js IsNot Nothing AndAlso js.JobStatus.ToString = Status Then Return js
            Threading.Thread.Sleep(500)
        Next
        Assert.Fail(Job & " never became " & Status & " (" & If(js Is Nothing, "no status", js.JobStatus.ToString) & ")")
        Return js
    End Function

    <Fact>
    Public Sub DesignedJobCompilesRunsAndReportsItsStatusLogAndStatistics()
        Dim c As VISServer = S.Connect()
        Dim work As String = Path.Combine(Path.GetTempPath(), "srvjob" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(work)
        Try
            Dim db As String = Path.Combine(work, "orders.db")
            Dim marker As String = Path.Combine(work, "marker.txt")
            SaveAndCompile(S, c.GetJobsPath("SharedDomain") & "\", Design("Orders", db, marker))
            Assert.Contains("Orders", c.GetJobs("SharedDomain").Cast(Of JobStatus).Select(Function(j) j.JobName))

            Assert.True(c.RunJob("Orders", "SharedDomain"))
            WaitFor(c, "Orders", "Finished")
            Assert.True(File.Exists(marker))
            Using cn As New SQLiteConnection("Data Source=" & db), cmd As New SQLiteCommand("SELECT id FROM orders", cn)
                cn.Open()
                Assert.Equal(7L, CLng(cmd.ExecuteScalar()))
            End Using
            Dim log As List(Of String) = c.GetJobLogEvents("Orders", "SharedDomain").Cast(Of LogEvent).Select(Function(e) e.LogEventMessage).ToList
            Assert.Contains("Job Orders finished", log)
            Assert.NotNull(c.GetJobStatistics("Orders", "SharedDomain"))

            ' Run again and stop it while its program step sleeps: the program is ended and the job stops.
            File.Delete(marker)
            Assert.True(c.RunJob("Orders", "SharedDomain"))
            Threading.Thread.Sleep(500)
            Assert.True(c.StopJob("Orders", "SharedDomain"))
            WaitFor(c, "Orders", "Stopped")
            Assert.True(c.ResetJob("Orders", "SharedDomain"))
            WaitFor(c, "Orders", "Ready")
        Finally
            c.Close()
        End Try
    End Sub

    <Fact>
    Public Sub JobIsScheduledAndUnscheduledAndItsLogCleared()
        Dim job As String = PauseJob(S)
        Dim c As VISServer = S.Connect()
        Try
            Assert.True(c.RunJob(job, "SharedDomain"))
            Dim js As JobStatus = WaitFor(c, job, "Finished")
            Assert.Contains("Job " & job & " finished", c.GetJobLogEvents(job, "SharedDomain").Cast(Of LogEvent).Select(Function(e) e.LogEventMessage))

            Dim world As New CRAdmin.CRAdmin.CRJobWorld(job, js.JobPath, "SharedDomain", S.Base & "\")
            Dim at As Date = Date.Today.AddDays(1).AddHours(6)
            Dim plan As New SchedulerObject With {.JobName = job, .SchedulerPath = world.SchedulerPath,
                .SchedulerObj = New Schedule With {.JobName = job, .JobPath = world.JobPath, .JobType = "BISJOB", .ScheduledBy = "administrator",
                    .rdoEvery = True, .lstDays = "Monday,Friday", .txtRunAt = at, .NextRun = at}}
            Assert.Equal("OK", c.SaveSchedule(plan))
            Dim saved As SchedulerObject = c.GetSchedule(job, "BISJOB", "administrator", world.SchedulerPath)
            Assert.Equal(world.JobPath, saved.SchedulerObj.JobPath)
            Assert.Equal("Monday,Friday", saved.SchedulerObj.lstDays)
            Assert.Equal(at, saved.SchedulerObj.txtRunAt)
            Assert.Equal("OK", c.ClearSchedule(job, "BISJOB", "administrator", world.SchedulerPath))
            Assert.Null(c.GetSchedule(job, "BISJOB", "administrator", world.SchedulerPath))

            ' The log viewer's Clear Log sends the job's log file and name; the reply is what is left of the log.
            Dim left = CType(S.Ask("ADMIN_CLEARJOBLOG", New CRSimpleMessage(world.LogFileName) With {.UDF1 = job}, "PROCESSREQUESTLOG"), CRAdmin.CRAdmin.CRLogEventCollection)
            Assert.Equal(0, left.Count)
            Assert.Empty(c.GetJobLogEvents(job, "SharedDomain"))
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>What the designer's run dialog asks before a run: the job is compiled, its status, a new unique id.</summary>
    <Fact>
    Public Sub ValidationInfoTellsACompiledJobFromOneNeverCompiled()
        Dim job As String = PauseJob(S)
        Dim c As VISServer = S.Connect()
        Dim jobs As String = c.GetJobsPath("SharedDomain") & "\"
        Dim domain As String = c.GetAppDomains().Cast(Of ApplicationDomain).First(Function(d) d.ApplicationDomainName = "SharedDomain").FilePath
        c.Close()
        Dim ask = Function(name As String) CType(S.Ask("ADMIN_REQUESTJOBVALIDATIONINFO", New JobValidationInfo With {.JobName = name, .JobFilename = jobs & name & ".xml",
            .AppDomain = "SharedDomain", .AppDomainPath = domain}, "PROCESSJOBVALIDATIONINFO"), JobValidationInfo)
        Dim compiled As JobValidationInfo = ask(job)
        Assert.True(compiled.FileExists)
        Assert.Contains(compiled.CurrentStatus, {"Ready", "Finished"})
        Dim never As JobValidationInfo = ask("NeverCompiled")
        Assert.False(never.FileExists)
        Assert.True(CLng(never.UniqueId) > CLng(compiled.UniqueId))
    End Sub

    ''' <summary>A saved design opened from the server comes with the date its job was compiled, and its save and compile stamps.</summary>
    <Fact>
    Public Sub DesignOpensWithItsCompileDateAndStamps()
        Dim job As String = PauseJob(S)
        Dim c As VISServer = S.Connect()
        Dim design As String = c.GetJobsPath("SharedDomain") & "\" & job & ".xml"
        c.Close()
        Dim opened = CType(S.Ask("FILEIO_PROCESSOPENDESIGN", New RemoteDesignObject With {.FilePath = design, .AppDomainName = "SharedDomain", .JobName = job},
                                 "PROCESSOPENDESIGN"), RemoteDesignObject)
        Assert.Equal(File.ReadAllText(design.Replace("\", "/")), Text.Encoding.UTF8.GetString(opened.MemStream.ToArray))
        Assert.Equal(Format(File.GetLastWriteTime(Path.Combine(S.Base, "SharedDomain", "Jobs", "crj_" & job, job & ".exe")), "MMM dd, yyyy - hh:mm:ss tt"), opened.EXEFileDate)

        Dim stamps = CType(S.Ask("FILEIO_GETJOBDATESTAMPS", New CRSimpleMessage(design) With {.UDF1 = "SharedDomain"}, "PROCESSGETJOBDATESTAMPS"), CRSimpleMessage)
        Assert.StartsWith("Last Saved on: ", stamps.Message)
        Assert.DoesNotContain("Unknown", stamps.Message)
        Assert.DoesNotContain("Not Compiled", stamps.UDF1)
        Assert.Equal("Last compiled on: Not Compiled", CType(S.Ask("FILEIO_GETJOBDATESTAMPS", New CRSimpleMessage(design.Replace(job & ".xml", "NeverCompiled.xml")) With {.UDF1 = "SharedDomain"}, "PROCESSGETJOBDATESTAMPS"), CRSimpleMessage).UDF1)
    End Sub

    ''' <summary>A design whose step is named with accented letters opens from the server with the bytes it was saved with.</summary>
    <Fact>
    Public Sub DesignWithAccentedNamesOpensAsItWasSaved()
        Dim c As VISServer = S.Connect()
        Dim jobs As String = c.GetJobsPath("SharedDomain") & "\"
        c.Close()
        Dim d As New XDocument With {.DesignName = "Accents", .AppDomain = "SharedDomain", .JobType = XDocument.JobTypes.SequenceJob}
        CType(d.AddCRObjectIcon(Nothing, Nothing, False, "RUNSQL", 40, 20), RunSQLCRObjectIcon).Name = "Prüfung der Aufträge"
        Dim local As String = Path.GetTempFileName()
        Call New xDocumentIO().SerializeDocToFile(d, local)
        Dim saved As Byte() = File.ReadAllBytes(local)
        File.Delete(local)
        Dim design As New RemoteDesignObject With {.FilePath = jobs & d.DesignName & ".xml", .AppDomainName = "SharedDomain",
            .JobName = d.DesignName, .JobType = "Job", .MemStream = New MemoryStream(saved)}
        Assert.Equal("OK", CType(S.Ask("FILEIO_PROCESSSAVEDESIGN", design, "PROCESSSAVEDESIGN"), CRSimpleMessage).Message)
        Dim opened = CType(S.Ask("FILEIO_PROCESSOPENDESIGN", New RemoteDesignObject With {.FilePath = design.FilePath, .AppDomainName = "SharedDomain", .JobName = d.DesignName},
                                 "PROCESSOPENDESIGN"), RemoteDesignObject)
        Assert.Equal(saved, opened.MemStream.ToArray)
    End Sub

    ''' <summary>A job left marked Running with no program behind it stays so on a reset; a forced reset marks it aborted, and it runs again.</summary>
    <Fact>
    Public Sub StuckJobRunsAgainOnlyAfterAForcedReset()
        Dim job As String = PauseJob(S)
        Dim c As VISServer = S.Connect()
        Try
            WaitFor(c, job, c.GetJobStatus(job, "SharedDomain").JobStatus.ToString)
            Dim status As New CRAdmin.CRAdmin.CRJobStatusFunctions(Path.Combine(S.Base, "SharedDomain", "CRJobStatus.xml"), 30)
            status.AddOrUpdateStatus(job, CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running, CRAdmin.CRAdmin.CRJobStatus.JobTypes.Job,
                                     CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "", "", "0", "\")
            status.Cleanup()
            Assert.Equal("Running", c.GetJobStatus(job, "SharedDomain").JobStatus.ToString)
            c.ResetJob(job, "SharedDomain")
            Assert.Equal("Running", c.GetJobStatus(job, "SharedDomain").JobStatus.ToString)
            Assert.True(c.ForceResetJob(job, "SharedDomain"))
            WaitFor(c, job, "Aborted")
            Assert.True(c.RunJob(job, "SharedDomain"))
            WaitFor(c, job, "Finished")
        Finally
            c.Close()
        End Try
    End Sub
End Class
