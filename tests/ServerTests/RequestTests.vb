Imports System.IO
Imports BeldeTia.LorsaBex
Imports Xunit

''' <summary>The requests 022 sends that the server had no handler for, through 022 as a program calls them.</summary>
<Collection("server")>
Public Class RequestTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    <Fact>
    Public Sub WebServiceUrlIsKeptInTheServersConfigAndThePathsAreTheServers()
        Dim c As VISServer = S.Connect()
        Try
            Assert.True(c.SetBlueSkyWebServiceURL("http://127.0.0.1:8084/LanreVex/LanreVexWebServices.asmx"))
            Assert.Equal("http://127.0.0.1:8084/LanreVex/LanreVexWebServices.asmx", c.GetBlueSkyWebServiceURL())
            Dim ini As New CRServerInit.CR.CRServerInitFile
            Assert.Equal("http://127.0.0.1:8084/LanreVex/LanreVexWebServices.asmx", ini.ConfigSettings.BlueSkyEnterpriseWebServiceURL)
            ini.Cleanup()
            Assert.StartsWith(S.Base, c.GetZENTAVIOServerPath())
            Dim olap As String = c.GetScheduledOlapWorkingPath()
            Assert.EndsWith("ScheduledOlapReports\", olap)
            Assert.True(Directory.Exists(olap))
        Finally
            c.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TextFileWrittenThroughTheServerReadsBackWithItsDate()
        Dim c As VISServer = S.Connect()
        Dim file As String = Path.Combine(Path.GetTempPath(), "srv" & Guid.NewGuid.ToString("N") & ".txt")
        Try
            Assert.Equal("OK", c.WriteTextFile(file, "first line" & vbCrLf & "second"))
            Assert.Equal("first line" & vbCrLf & "second", c.ReadTextFile(file))
            Assert.True(c.DoesFileExist(file))
            Assert.Equal(IO.File.GetLastWriteTime(file).ToString("yyyy-MM-dd HH:mm:ss"), c.GetFileLastWriteDateAsDate(file).ToString("yyyy-MM-dd HH:mm:ss"))
            Assert.Equal(IO.File.GetLastWriteTime(file).ToString("yyyy-MM-dd HH:mm:ss"), c.GetFileLastWriteDateAsFormattedString(file))
            Assert.StartsWith("[ERROR]", c.ReadTextFile(file & ".missing"))
        Finally
            IO.File.Delete(file)
            c.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ProgramsRunOnTheServerWithAndWithoutWaiting()
        Dim c As VISServer = S.Connect()
        Dim marker As String = Path.Combine(Path.GetTempPath(), "srv" & Guid.NewGuid.ToString("N"))
        Try
            Assert.Equal("OK" & vbCrLf & "hello" & vbLf, c.RunProgramAndWait("/bin/echo", "hello", 30))
            Assert.StartsWith("OK" & vbCrLf & "Timed out at 1 seconds", c.RunProgramAndWait("/bin/sleep", "5", 1))
            Assert.StartsWith("[ERROR]", c.RunProgramAndWait("/no/such/program", "", 5))
            Assert.Equal("OK" & vbCrLf, c.RunProgramAndNoWait("/bin/sh", "-c ""echo ran > '" & marker & "'"""))
            Dim waited As Integer = 0
            While Not File.Exists(marker) AndAlso waited < 100
                Threading.Thread.Sleep(100)
                waited += 1
            End While
            Assert.True(File.Exists(marker))
        Finally
            File.Delete(marker)
            c.Close()
        End Try
    End Sub

    <Fact>
    Public Sub JobQueueComesBackFilteredByStatusAndUser()
        Dim q As New CRAdmin.QueueManagement.QueueDataFunctions()
        q.AddQueueJob(New CRAdmin.QueueManagement.QueueData("Sales", "Job", "ann", "/bin/true", "", "/tmp"))
        q.AddQueueJob(New CRAdmin.QueueManagement.QueueData("Stock", "Job", "bob", "/bin/true", "", "/tmp"))
        Dim c As VISServer = S.Connect()
        Try
            Dim ann As DataTable = c.GetJobQueueDataTable("ann", "Queued")
            Assert.Equal({"Sales"}, ann.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("JobName"))).Distinct.ToArray)
            Assert.Empty(c.GetJobQueueDataTable("ann", "Running").Rows)
        Finally
            c.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ReportCacheFolderGoesOnlyUnderTheReportCache()
        Dim c As VISServer = S.Connect()
        Dim ini As New CRServerInit.CR.CRServerInitFile
        Dim cache As String = ini.ConfigSettings.ReportCacheDirectory & "RptCache42\"
        ini.Cleanup()
        Dim outside As String = Path.Combine(Path.GetTempPath(), "srv" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(cache)
        Directory.CreateDirectory(outside)
        Try
            File.WriteAllText(cache & "CACHE.DB", "")
            ' The cache job has finished: its control and status files say so.
            File.WriteAllText(cache & "Ctrl.crf", "1")
            Dim st As New CRAdmin.CRAdmin.CRJobStatusFunctions(cache & "Status.crf", 30)
            st.AddOrUpdateStatus("RptCache42", CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Finished, CRAdmin.CRAdmin.CRJobStatus.JobTypes.Job, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateBoth, "", "", "0", "")
            st.Cleanup()
            Assert.Equal("OK", c.CleanupReportCache(cache, cache & "Ctrl.crf", cache & "Status.crf"))
            Assert.False(Directory.Exists(cache))
            Assert.StartsWith("Illegal operation", c.CleanupReportCache(outside, "", ""))
            Assert.True(Directory.Exists(outside))
        Finally
            Directory.Delete(outside, True)
            c.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ReportCacheJobWhoseStatusCannotBeReadIsAskedToStop()
        Dim c As VISServer = S.Connect()
        Dim ini As New CRServerInit.CR.CRServerInitFile
        Dim cache As String = ini.ConfigSettings.ReportCacheDirectory & "RptCache43\"
        ini.Cleanup()
        Directory.CreateDirectory(cache)
        Try
            File.WriteAllText(cache & "Ctrl.crf", "1")
            ' The status file holds no job yet, so the job's state cannot be read from it.
            Call New CRAdmin.CRAdmin.CRJobStatusFunctions(cache & "Status.crf", 30).CreateNew()
            Assert.Equal("Unable to delete report cache directory", c.CleanupReportCache(cache, cache & "Ctrl.crf", cache & "Status.crf"))
            Assert.Equal(0, New CRAdmin.CRAdmin.CRJobControl(cache & "Ctrl.crf", 30).GetFlag())
        Finally
            Directory.Delete(cache, True)
            c.Close()
        End Try
    End Sub
End Class
