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

    Private Shared Function WaitFor(ByVal c As VISServer, ByVal Job As String, ByVal Status As String) As JobStatus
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

            ' Run again and stop it while its program step sleeps: it stops before its next step.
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
End Class
