Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports NorteVo.LanreVex
Imports QueryDesigner.Documents
Imports QueryDesigner.QueryDesignObjects
Imports Xunit

''' <summary>The ZENTAVIO methods of the LanreVex stand-in, called through the proxy as 039's dataset manager and alert
''' windows call them, forwarded to the CR job server that the tests start on the port the service's Web.config names.</summary>
Partial Public Class LanreVexServiceTests

    ''' <summary>The CR job server as a user starts it: 020's window on the service's ZENTAVIO port, its Run button clicked.</summary>
    Private Function StartJobServer() As CRServer.CRServerForm
        Dim ini As New CRServerInit.CR.CRServerInitFile
        ini.ConfigSettings.DefaultPort = S.ZentavioPort.ToString
        ini.ConfigSettings.AutoStart = False
        ini.WriteConfigFile()
        ini.Cleanup()
        Dim server As New CRServer.CRServerForm
        server.Show()
        ClickOn(server, "lblRun")
        Return server
    End Function

    Private Shared Sub StopJobServer(ByVal server As CRServer.CRServerForm)
        ClickOn(server, "lblStop")
        server.Dispose()
    End Sub

    ''' <summary>Clicks a control of a window (its handler, as a click raises it).</summary>
    Private Shared Sub ClickOn(ByVal form As Form, ByVal control As String)
        form.GetType.GetMethod(control & "_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Zentavio_ADatasetJobRunsOnTheJobServerAndItsCacheComesDown()
        Dim ws = S.Proxy()
        Dim err As String = Nothing
        Dim work As String = Path.Combine(S.Folder, "dataset" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(work)
        ' A dataset of one world query over SQLite, its SQL and connection as the dataset manager's runtime initialisation sets them.
        Dim query As New DatasetQuery With {.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World, .Alias = "q1", .Name = "Output"}
        query.QueryDoc = New QueryDocument With {.RuntimeSQL = "SELECT LINE, QTY FROM OUTPUT", .RuntimeParameters = New QueryDesigner.BSParametersCollection,
            .RuntimeConnectionObj = New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.SqlLite, .Server = OutputDatabase()}}
        Dim dataset As New DatasetDocument With {.DesignName = "Output"}
        dataset.DatasetArray.Add(query)
        Dim xml As String = New DatasetDocumentManager With {.Document = dataset}.SerializeToText()

        Dim server As CRServer.CRServerForm = StartJobServer()
        Try
            Dim job As CompilationReturnObject = ws.zentavioCompileDatasetJob(xml, "Output", True, CompileToLocations.CACHE, "", "", 0, 0, "c")
            Assert.Empty(job.CompileErrors)
            Assert.StartsWith("YES:", job.IsJobRunning)
            Dim status As JobStatus = Nothing
            For i As Integer = 1 To 120
                status = ws.zentavioGetJobStatusInFile("ZENTAVIODatasetJob", job.JobStatusFile, err, "c")
                If status IsNot Nothing AndAlso status.JobStatus1 <> JobStatusTypes.Running Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Dim log As String = String.Join(vbLf, ws.zentavioGetJobLogEventsInFile(job.JobLogFile, "ZENTAVIODatasetJob", err, "c").Select(Function(e) e.LogEventMessage))
            Assert.True(status.JobStatus1 = JobStatusTypes.Finished, log)
            Assert.True(ws.zentavioDoesFileExist(job.JobCacheDbFile, err, "c"), err)
            Assert.NotEqual(Date.MinValue, ws.zentavioGetFileLastWriteDateAsDate(job.JobCacheDbFile, err, "c"))

            ' The download the dataset manager unzips into its local cache: CACHE.BSZ holding CACHE.DB.
            File.WriteAllBytes(Path.Combine(work, "CACHE.BSZ"), ws.zentavioDownloadCompressedFile(job.JobCacheDbFile, job.JobBaseDirectory, err, "c"))
            Call New ICSharpCode.SharpZipLib.Zip.FastZip With {.Password = "ZIP_PASSWORD_PLACEHOLDER"}.ExtractZip(Path.Combine(work, "CACHE.BSZ"), work, "CACHE.DB")
            Using cn As New SqliteConnection("Data Source=" & Path.Combine(work, "CACHE.DB")), cmd As New SqliteCommand("SELECT group_concat(LINE || ':' || QTY) FROM (SELECT * FROM q1 ORDER BY LINE)", cn)
                cn.Open()
                Assert.Equal("A:5,B:7", cmd.ExecuteScalar())
            End Using

            ' The run's folder goes once the client has its copy; its files are then gone from the server.
            Assert.Equal("OK", ws.zentavioCleanupReportCache(job.JobBaseDirectory, job.JobControlFile, job.JobStatusFile, "c"))
            Assert.False(ws.zentavioDoesFileExist(job.JobCacheDbFile, err, "c"))
        Finally
            StopJobServer(server)
        End Try
        ' With the server stopped, the caller gets the sign-on failure in its error string.
        Assert.False(ws.zentavioDoesFileExist(work, err, "c"))
        Assert.Contains("Unable to sign on to the job server", err)
    End Sub

    <Fact>
    Public Sub Zentavio_SchedulesProgramsAndTheAlertMailOfTheJobServer()
        Dim ws = S.Proxy()
        Dim err As String = Nothing
        Dim marker As String = Path.Combine(S.Folder, "ran" & Guid.NewGuid.ToString("N"))
        Dim server As CRServer.CRServerForm = StartJobServer()
        Try
            ' The alert console's paths: the server's program folder and its scheduled workbooks' folder.
            Assert.StartsWith(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c), ws.zentavioGetZENTAVIOServerPath("c"))
            Dim olap As String = ws.zentavioGetScheduledOlapWorkingPath("c")
            Assert.EndsWith("ScheduledOlapReports\", olap)

            ' A workbook's schedule in that folder's scheduler, found as the report windows look for it, and cleared.
            Dim schedule As New SchedulerObject With {.JobName = "Margins", .SchedulerPath = olap & "CRScheduler.xml",
                .SchedulerObj = New Schedule With {.JobName = "Margins", .JobType = "DATASET", .ScheduledBy = "admin", .JobPath = olap & "admin\Margins\",
                                                   .rdoEvery = True, .lstDays = "1111111", .txtMinutes = 60, .txtRunAt = Now, .NextRun = Now.AddHours(1)}}
            Assert.Equal("OK", ws.zentavioSaveSchedule(schedule, "c"))
            Dim lastWrite As String = Nothing
            Assert.True(ws.zentavioIsScheduledEx("Margins", "DATASET", "admin", err, "", lastWrite, "c"), err)
            Assert.Equal(60, ws.zentavioGetSchedule("Margins", "DATASET", "admin", olap & "CRScheduler.xml", err, "c").SchedulerObj.txtMinutes)
            Assert.Equal("OK", ws.zentavioClearSchedule("Margins", "DATASET", "admin", olap & "CRScheduler.xml", "c"))
            Assert.False(ws.zentavioIsScheduledEx("Margins", "DATASET", "admin", err, "", lastWrite, "c"))

            ' A program started on the server without waiting, and the text file it wrote read there.
            ws.zentavioRunProgramAndNoWait("/bin/sh", "-c ""echo ran > '" & marker & "'""", "c")
            For i As Integer = 1 To 100
                If File.Exists(marker) AndAlso File.ReadAllText(marker) <> "" Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("ran" & vbLf, ws.zentavioReadTextFile(marker, "c"))
            Assert.Equal(File.GetLastWriteTime(marker).ToString("yyyy-MM-dd HH:mm:ss"), ws.zentavioGetFileLastWriteDateAsFormattedString(marker, "c"))

            ' The alert mail's settings kept by the server, and a mail sent with them.
            Using smtp As New SmtpSink(S.SmtpPort)
                Dim settings As New AlertEmailConfiguration With {.SMTPServer = "127.0.0.1", .Port = CStr(S.SmtpPort), .SendFrom = "alerts@example.com", .SubjectLine = "Stock alert"}
                Assert.Equal("OK", ws.zentavioSaveBlueSkyEmailAlertConfigData(settings, "<h1>head</h1>", "<p>body</p>", "<i>foot</i>", "c"))
                Dim header As String = Nothing, body As String = Nothing, footer As String = Nothing
                Dim back As AlertEmailConfiguration = ws.zentavioGetBlueSkyEmailAlertConfigData(header, body, footer, err, "c")
                Assert.Equal({"alerts@example.com", "Stock alert", "<p>body</p>"}, {back.SendFrom, back.SubjectLine, body})
                Assert.StartsWith("paul@example.com     Success", ws.zentavioSendAlertEmail(back, "paul@example.com", "Low stock", "<p>nut: 15</p>", "c"))
                Assert.Contains("<p>nut: 15</p>", smtp.MailTo("paul@example.com"))
            End Using
        Finally
            StopJobServer(server)
        End Try
    End Sub

End Class
