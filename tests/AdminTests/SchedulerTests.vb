Imports System.IO
Imports System.Reflection
Imports CRScheduler.CRServerObjects
Imports Xunit

' 013's next-run rules and 019's scheduler service: due jobs run and their run times go back to the
' schedule file; custom commands 201/202/203 add, restart and remove schedulers.
Public Class SchedulerTests

    <Fact>
    Public Sub CalculateNextRun_FollowsEachScheduleMode()
        Dim wed As New DateTime(2026, 12, 16, 10, 0, 0) ' a Wednesday
        Dim s As New CRScheduler.CRServerObjects.CRScheduler
        s.txtRunAt = New DateTime(2000, 1, 1, 9, 0, 0)

        s.rdoEvery = True
        s.lstDays = "Mon,Fri"
        Assert.Equal(New DateTime(2026, 12, 18, 9, 0, 0), s.CalculateNextRun(wed))
        s.lstDays = "{5},{16}"
        Assert.Equal(New DateTime(2027, 1, 5, 9, 0, 0), s.CalculateNextRun(wed))

        s.rdoEvery = False
        s.rdoLastDayOfEachMonth = True
        Assert.Equal(New DateTime(2026, 12, 31, 9, 0, 0), s.CalculateNextRun(wed))

        s.rdoLastDayOfEachMonth = False
        s.rdoOn = True
        s.cboOnDate = wed
        Assert.Equal(Nothing, s.CalculateNextRun(wed)) ' 09:00 that day has passed: it does not run again
        s.cboOnDate = wed.AddDays(1)
        Assert.Equal(New DateTime(2026, 12, 17, 9, 0, 0), s.CalculateNextRun(wed))

        s.rdoOn = False
        s.rdoFrequency = True
        s.txtMinutes = 30
        s.rdoBetween = True
        s.txtBetweenFrom = New DateTime(2000, 1, 1, 8, 0, 0)
        s.txtBetweenTo = New DateTime(2000, 1, 1, 10, 25, 0)
        s.LastRan = wed.AddMinutes(-10)
        Assert.Equal(wed.AddMinutes(20), s.CalculateNextRun(wed))
        s.LastRan = wed
        Assert.Equal(New DateTime(2026, 12, 17, 8, 0, 0), s.CalculateNextRun(wed)) ' 10:30 is outside 8:00-10:25

        s.rdoExpireOn = True
        s.rdoExpireOnDate = wed
        s.rdoExpireOnTime = New DateTime(2000, 1, 1, 23, 0, 0)
        Assert.Equal(Nothing, s.CalculateNextRun(wed))
        s.rdoExpireOn = False
        s.rdoHoldFlag = True
        Assert.Equal(Nothing, s.CalculateNextRun(wed))
    End Sub

    <Fact>
    Public Sub CalculateNextRun_MonthlyDayThatAMonthLacksWaitsForAMonthThatHasIt()
        Dim s As New CRScheduler.CRServerObjects.CRScheduler
        s.txtRunAt = New DateTime(2000, 1, 1, 9, 0, 0)
        s.rdoEvery = True
        s.lstDays = "{5},{31}"
        Assert.Equal(New DateTime(2026, 12, 5, 9, 0, 0), s.CalculateNextRun(New DateTime(2026, 11, 20, 10, 0, 0)))
        s.lstDays = "{31}"
        Assert.Equal(New DateTime(2027, 3, 31, 9, 0, 0), s.CalculateNextRun(New DateTime(2027, 1, 31, 10, 0, 0)))
    End Sub

    Private Shared Function Schedulers(ByVal svc As CRSchService.CRSchService) As ArrayList
        Return CType(GetType(CRSchService.CRSchService).GetField("m_Schedulers", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(svc), ArrayList)
    End Function

    Private Shared Sub Invoke(ByVal svc As CRSchService.CRSchService, ByVal name As String, ByVal ParamArray args() As Object)
        GetType(CRSchService.CRSchService).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(svc, args)
    End Sub

    Private Shared Function Find(ByVal list As ArrayList, ByVal domain As String) As CRSchService.SchedulerProcess
        For Each sp As CRSchService.SchedulerProcess In list
            If sp.AppDomain.m_ApplicationDomainName = domain Then Return sp
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub SchedulerService_RunsTheDueJobWritesItsNextRunAndFollowsCustomCommands()
        If Now.Second > 50 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
        Dim root As String = Path.Combine(Path.GetTempPath(), "sched_" & Guid.NewGuid().ToString("N")) & "/"
        Dim domain As String = "Sched" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim ad As New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
        Assert.True(ad.CreateNew(domain, "administrator", root))
        Dim schedFile As String = root & domain & "/CRScheduler.xml"
        Assert.True(File.Exists(schedFile))

        Dim marker As String = root & "ran.txt"
        Dim job As New CRScheduler.CRServerObjects.CRScheduler
        job.JobName = "Touch"
        job.JobPath = "/usr/bin/touch"
        job.JobParameters = marker
        job.rdoFrequency = True
        job.txtMinutes = 5
        job.LastRan = Now.AddMinutes(-5) ' due this minute
        Assert.True(New CRSchedulerFunctions(schedFile, 30).AddScheduleRecord(job))

        Dim svc As New CRSchService.CRSchService
        Invoke(svc, "OnStart", New Object() {New String() {}})
        Try
            Dim mine As CRSchService.SchedulerProcess = Find(Schedulers(svc), domain)
            Assert.NotNull(mine)
            mine.Scheduler.IntervalSeconds = 1
            Dim until As DateTime = Now.AddSeconds(15)
            While Not File.Exists(marker) AndAlso Now < until
                Threading.Thread.Sleep(200)
            End While
            Assert.True(File.Exists(marker))
            Threading.Thread.Sleep(500)
            Dim sf As New CRSchedulerFunctions(schedFile, 30)
            Assert.True(sf.LoadSchedule())
            Dim saved As CRScheduler.CRServerObjects.CRScheduler = sf.Schedule.ItemData("Touch")
            sf.Cleanup()
            Assert.True(Now.Subtract(saved.LastRan).TotalSeconds < 20)
            Assert.Equal(New DateTime(saved.LastRan.Year, saved.LastRan.Month, saved.LastRan.Day, saved.LastRan.Hour, saved.LastRan.Minute, 0).AddMinutes(5), saved.NextRun)

            ' 201 adds a scheduler for a domain created since the start; 202 restarts it; 203 removes it
            ' once its domain is deleted, and the others keep running.
            Dim domain2 As String = domain & "b"
            Assert.True(ad.CreateNew(domain2, "administrator", root))
            Assert.Null(Find(Schedulers(svc), domain2))
            Invoke(svc, "OnCustomCommand", 201)
            Dim added As CRSchService.SchedulerProcess = Find(Schedulers(svc), domain2)
            Assert.NotNull(added)
            Invoke(svc, "OnCustomCommand", 202)
            Assert.NotSame(added.Scheduler, Find(Schedulers(svc), domain2).Scheduler)
            Assert.True(added.Scheduler.StopTimer)
            ad.DeleteApplicationDomain(domain2)
            Invoke(svc, "OnCustomCommand", 203)
            Assert.Null(Find(Schedulers(svc), domain2))
            Assert.NotNull(Find(Schedulers(svc), domain))
        Finally
            Invoke(svc, "OnStop")
            ad.DeleteApplicationDomain(domain)
        End Try
    End Sub

End Class
