Imports System.IO
Imports System.Reflection
Imports CRAdmin.QueueManagement
Imports Xunit

' The queue host: jobs added with AddQueueJob run at most NumberOfConcurrentRunningReports at a time,
' each copied to and started at the least busy execution location.
Public Class QueueTests

    ' A fresh DSQUEUE.DB beside the tests, the limit in BlueSkyConfig.xml and one execution location per name
    ' (root & name & "/"); returns the temp root.
    Private Shared Function NewQueue(ByVal limit As Integer, ByVal ParamArray locs() As String) As String
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*DSQUEUE.DB")
            File.Delete(f)
        Next
        Dim root As String = Path.Combine(Path.GetTempPath(), "queue_" & Guid.NewGuid().ToString("N")) & "/"
        Dim init As New CRServerInit.CR.CRServerInitFile()
        init.ConfigSettings.NumberOfConcurrentRunningReports = limit
        Assert.True(init.WriteConfigFile())
        init.Cleanup()
        Dim fns As New CRAdmin.CRAdmin.JobExecutionLocationFunctions
        fns.Locations = New CRAdmin.CRAdmin.JobExecutionLocations
        For Each l As String In locs
            fns.Locations.Add(New CRAdmin.CRAdmin.JobExecutionLocation(root & l & "/", "Loc " & l))
        Next
        fns.WriteLocationsFile()
        Return root
    End Function

    ' Queues a shell script job.sh in its own folder jobDir.
    Private Shared Sub AddJob(ByVal adder As QueueDataFunctions, ByVal name As String, ByVal jobDir As String, ByVal script As String)
        Directory.CreateDirectory(jobDir)
        File.WriteAllText(jobDir & "job.sh", "#!/bin/sh" & vbLf & script & vbLf)
        Process.Start("chmod", "+x " & jobDir & "job.sh").WaitForExit()
        adder.AddQueueJob(New QueueData(name, "JOB", "alice", "job.sh", "", jobDir))
    End Sub

    Private Shared Sub Service(ByVal svc As CRQueueService.CRQueueService, ByVal name As String, ByVal args As Object())
        GetType(CRQueueService.CRQueueService).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(svc, args)
    End Sub

    <Fact>
    Public Sub QueueHost_RunsUpToTheLimitEachAtTheLeastBusyLocation()
        Dim root As String = NewQueue(2, "L1", "L2")
        Dim adder As New QueueDataFunctions
        For i As Integer = 1 To 3
            AddJob(adder, "Job" & i, root & "job" & i & "/", "sleep 20")
        Next

        Dim svc As New CRQueueService.CRQueueService
        Service(svc, "OnStart", New Object() {New String() {}})
        Try
            Dim check As New QueueDataFunctions
            Dim running As New List(Of String)
            Dim queued As Integer = 0
            For Each qd As QueueData In check.Queue
                If qd.Status = QueueData.QueueStatus.Running Then running.Add(qd.ExecutionPathName)
                If qd.Status = QueueData.QueueStatus.Queued Then queued += 1
            Next
            Assert.Equal(1, queued)
            running.Sort()
            Assert.Equal(New String() {"Loc L1", "Loc L2"}, running.ToArray)
            Assert.Single(Directory.GetDirectories(root & "L1/Cache/"))
            Assert.Single(Directory.GetDirectories(root & "L2/Cache/"))
        Finally
            Service(svc, "OnStop", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub QueueHost_FinishesAnExitedJobCopiesItsOutputBackAndKeepsItsPath()
        Dim root As String = NewQueue(2, "L1")
        Dim jobDir As String = root & "job/"
        AddJob(New QueueDataFunctions, "Job", jobDir, "cd ""$(dirname ""$0"")"" && sleep 1 && echo done > out.txt")

        Dim svc As New CRQueueService.CRQueueService
        Service(svc, "OnStart", New Object() {New String() {}})
        Dim rows As DataTable = Nothing
        Try
            ' The host looks at its running jobs every 10 seconds.
            For i As Integer = 1 To 30
                Threading.Thread.Sleep(1000)
                rows = New QueueDataFunctions().GetQueueDataTable("Finished", "*")
                If rows.Rows.Count > 0 Then Exit For
            Next
        Finally
            Service(svc, "OnStop", Nothing)
        End Try
        Assert.Single(rows.Rows)
        Assert.Equal(jobDir & "\", CStr(rows.Rows(0)("OriginalPath")))
        Assert.StartsWith(root & "L1/\Cache\Job", CStr(rows.Rows(0)("ExecutionPath")))
        Assert.Equal("done", File.ReadAllText(jobDir & "out.txt").Trim)
        Assert.Empty(Directory.GetDirectories(root & "L1/Cache/"))
    End Sub

    <Fact>
    Public Sub QueueHost_StartsOnlyOneOfTwoQueuedJobsWithTheSamePath()
        Dim root As String = NewQueue(3, "L1")
        Dim adder As New QueueDataFunctions
        AddJob(adder, "Job", root & "job/", "sleep 20")
        AddJob(adder, "Job", root & "job/", "sleep 20")

        Dim svc As New CRQueueService.CRQueueService
        Service(svc, "OnStart", New Object() {New String() {}})
        Try
            Dim states As New List(Of String)
            For Each r As DataRow In New QueueDataFunctions().GetQueueDataTable("*", "*").Rows
                states.Add(CStr(r("Status")))
            Next
            states.Sort()
            Assert.Equal(New String() {"Errored", "Running"}, states.ToArray)
        Finally
            Service(svc, "OnStop", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub QueueData_KeepsItsStatusThroughBinarySerialization()
        Dim qd As New QueueData("Job", "JOB", "alice", "job.sh", "", "/tmp/job/")
        qd.Status = QueueData.QueueStatus.Running
        qd.PID = 42
        Dim f As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Using ms As New MemoryStream
            f.Serialize(ms, qd)
            ms.Position = 0
            Dim back As QueueData = CType(f.Deserialize(ms), QueueData)
            Assert.Equal(QueueData.QueueStatus.Running, back.Status)
            Assert.Equal(42, back.PID)
        End Using
    End Sub

End Class
