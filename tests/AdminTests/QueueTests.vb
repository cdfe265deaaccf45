Imports System.IO
Imports System.Reflection
Imports CRAdmin.QueueManagement
Imports Xunit

' The queue host: jobs added with AddQueueJob run at most NumberOfConcurrentRunningReports at a time,
' each copied to and started at the least busy execution location.
Public Class QueueTests

    <Fact>
    Public Sub QueueHost_RunsUpToTheLimitEachAtTheLeastBusyLocation()
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        For Each f As String In Directory.GetFiles(bin, "*DSQUEUE.DB")
            File.Delete(f)
        Next
        Dim root As String = Path.Combine(Path.GetTempPath(), "queue_" & Guid.NewGuid().ToString("N")) & "/"

        Dim init As New CRServerInit.CR.CRServerInitFile()
        init.ConfigSettings.NumberOfConcurrentRunningReports = 2
        Assert.True(init.WriteConfigFile())
        init.Cleanup()

        Dim locs As New CRAdmin.CRAdmin.JobExecutionLocationFunctions
        locs.Locations = New CRAdmin.CRAdmin.JobExecutionLocations
        locs.Locations.Add(New CRAdmin.CRAdmin.JobExecutionLocation(root & "L1/", "Loc 1"))
        locs.Locations.Add(New CRAdmin.CRAdmin.JobExecutionLocation(root & "L2/", "Loc 2"))
        locs.WriteLocationsFile()

        Dim adder As New QueueDataFunctions
        For i As Integer = 1 To 3
            Dim jobDir As String = root & "job" & i & "/"
            Directory.CreateDirectory(jobDir)
            File.WriteAllText(jobDir & "job.sh", "#!/bin/sh" & vbLf & "sleep 20" & vbLf)
            Process.Start("chmod", "+x " & jobDir & "job.sh").WaitForExit()
            adder.AddQueueJob(New QueueData("Job" & i, "JOB", "alice", "job.sh", "", jobDir))
        Next

        Dim svc As New CRQueueService.CRQueueService
        GetType(CRQueueService.CRQueueService).GetMethod("OnStart", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(svc, New Object() {New String() {}})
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
            Assert.Equal(New String() {"Loc 1", "Loc 2"}, running.ToArray)
            Assert.Single(Directory.GetDirectories(root & "L1/Cache/"))
            Assert.Single(Directory.GetDirectories(root & "L2/Cache/"))
        Finally
            GetType(CRQueueService.CRQueueService).GetMethod("OnStop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(svc, Nothing)
        End Try
    End Sub

End Class
