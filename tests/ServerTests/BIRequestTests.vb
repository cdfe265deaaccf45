Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Data.SQLite
Imports BeldeTia.LorsaBex
Imports DBInstance.DatabaseClasses
Imports QueryDesigner.Documents
Imports QueryDesigner.QueryDesignObjects
Imports Xunit

''' <summary>The BI programs' requests through 022: a dataset built into its cache by a job on the server (and stopped by a
''' failing query), the alert e-mail settings, and an alert e-mail sent over SMTP.</summary>
<Collection("server")>
Public Class BIRequestTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    ''' <summary>A world query of a dataset, its SQL and connection as the client's runtime initialisation sets them.</summary>
    Private Shared Function WorldQuery(ByVal [Alias] As String, ByVal Kind As ConnectionTypes, ByVal Server As String, ByVal Sql As String) As DatasetQuery
        Dim q As New DatasetQuery With {.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World, .Alias = [Alias], .Name = [Alias] & " query"}
        q.QueryDoc = New QueryDocument With {.RuntimeSQL = Sql, .RuntimeParameters = New QueryDesigner.BSParametersCollection}
        q.QueryDoc.RuntimeConnectionObj = New ConnectionObject With {.ConnectionType = Kind, .Server = Server, .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"}
        Return q
    End Function

    ''' <summary>Has the server compile and run the dataset's job, as the client asks it to (022), and waits for the job to end
    ''' with Status; Log gets its log.</summary>
    Private Shared Function BuildAndWait(ByVal c As VISServer, ByVal Doc As DatasetDocument, ByVal Status As JobStatus.JobStatusTypes, ByRef Log As String) As PelreTo.PririRia.CompilationReturnObject
        Dim xml As String = New DatasetDocumentManager With {.Document = Doc}.SerializeToText()
        Dim cro As PelreTo.PririRia.CompilationReturnObject = c.CompileDatasetJob(xml, Doc.DesignName, True, VISServer.CompileToLocations.CACHE, "administrator", "administrator", 0, 0)
        Assert.False(cro.CompileErrors.HasErrors, cro.Output)
        Assert.StartsWith("YES:", cro.IsJobRunning)
        Dim js As JobStatus = Nothing
        For i As Integer = 1 To 120
            js = c.GetJobStatusInFile("ZENTAVIODatasetJob", cro.JobStatusFile)
            If js IsNot Nothing AndAlso js.JobStatus <> JobStatus.JobStatusTypes.Running Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Log = String.Join(vbLf, c.GetJobLogEventsInFile(cro.JobLogFile, "ZENTAVIODatasetJob").Cast(Of LogEvent).Select(Function(e) e.LogEventMessage))
        Assert.True(js.JobStatus = Status, Log)
        Return cro
    End Function

    <Fact>
    Public Sub DatasetBuiltOnTheServerComesDownAsItsZippedCache()
        Dim work As String = Path.Combine(Path.GetTempPath(), "srvds" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(work)
        Dim world As String = Path.Combine(work, "world.db")
        Using cn As New SQLiteConnection("Data Source=" & world), cmd As New SQLiteCommand("CREATE TABLE sales (region TEXT, amount REAL, sold DATE); " &
                "INSERT INTO sales VALUES ('North', 12.5, '2024-03-01'), ('South', 7, '2024-03-02'), ('North', 3.25, '2024-03-03')", cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim err As String = ""
        Dim maria As New ConnectionObject With {.ConnectionType = ConnectionTypes.MySQL, .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"}
        Call New DBInstance.DatabaseClasses.DBInstance().RunNonQuery(maria, "CREATE TABLE IF NOT EXISTS ds_stock (item VARCHAR(20), qty INT)", 30, err)
        Call New DBInstance.DatabaseClasses.DBInstance().RunNonQuery(maria, "DELETE FROM ds_stock; INSERT INTO ds_stock VALUES ('bolt', 40), ('nut', 15)", 30, err)

        Dim sales As DatasetQuery = WorldQuery("q1", ConnectionTypes.SqlLite, world, "SELECT region, amount, sold FROM sales WHERE region = '<CRP>REGION</CRP>'")
        sales.QueryDoc.RuntimeParameters.AddOrUpdateParameter("REGION", "North")
        Dim doc As New DatasetDocument With {.DesignName = "Sales"}
        doc.DatasetArray.Add(sales)
        doc.DatasetArray.Add(WorldQuery("q2", ConnectionTypes.MySQL, "127.0.0.1", "SELECT item, qty FROM ds_stock"))

        Dim c As VISServer = S.Connect()
        Try
            Dim log As String = ""
            Dim cro As PelreTo.PririRia.CompilationReturnObject = BuildAndWait(c, doc, JobStatus.JobStatusTypes.Finished, log)
            Assert.Contains("Query q2: q2 query: 2 rows", log)

            ' The client's download: the server zips CACHE.DB as CACHE.BSZ, the client unzips it.
            Dim zipped As MemoryStream = c.DownloadCompressedFile(cro.JobCacheDbFile, cro.JobBaseDirectory)
            Assert.True(File.Exists(Path.Combine(cro.JobBaseDirectory.Replace("\", "/"), "CACHE.BSZ")))
            File.WriteAllBytes(Path.Combine(work, "CACHE.BSZ"), zipped.ToArray)
            Dim fz As New ICSharpCode.SharpZipLib.Zip.FastZip With {.Password = "ZIP_PASSWORD_PLACEHOLDER"}
            fz.ExtractZip(Path.Combine(work, "CACHE.BSZ"), work, "CACHE.DB")
            Using cn As New SQLiteConnection("Data Source=" & Path.Combine(work, "CACHE.DB"))
                cn.Open()
                Dim rows = Function(sql As String) New SQLiteCommand(sql, cn).ExecuteScalar().ToString()
                Assert.Equal("2|15.75|2024-03-03 00:00:00", rows("SELECT COUNT(*) || '|' || SUM(amount) || '|' || MAX(sold) FROM q1"))
                Assert.Equal("bolt:40,nut:15", rows("SELECT group_concat(item || ':' || qty) FROM (SELECT * FROM q2 ORDER BY item)"))
            End Using
        Finally
            c.Close()
            Directory.Delete(work, True)
        End Try
    End Sub

    <Fact>
    Public Sub DatasetJobStopsAtAFailingQueryWithTheDatabasesError()
        Dim doc As New DatasetDocument With {.DesignName = "Broken"}
        doc.DatasetArray.Add(WorldQuery("q1", ConnectionTypes.MySQL, "127.0.0.1", "SELECT nothing FROM no_such_table"))
        doc.DatasetArray.Add(WorldQuery("q2", ConnectionTypes.MySQL, "127.0.0.1", "SELECT 1"))
        Dim c As VISServer = S.Connect()
        Try
            Dim log As String = ""
            BuildAndWait(c, doc, JobStatus.JobStatusTypes.Aborted, log)
            Assert.Contains("q1: q1 query failed: Table 'crtest.no_such_table' doesn't exist", log)
            Assert.DoesNotContain("q2", log)
        Finally
            c.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AlertSettingsSavedThroughTheServerReadBack()
        Dim c As VISServer = S.Connect()
        Try
            Dim cfg As New QueryDesigner.AlertEmailConfiguration With {.SMTPServer = "127.0.0.1", .Port = "2525", .SendFrom = "alerts@example.test",
                .UserName = "mailer", .Password = "s3cret", .SubjectLine = "Stock alert"}
            Assert.Equal("OK", c.SaveBlueSkyEmailAlertConfigData(cfg, "<h1>head</h1>", "<p>body</p>", "<i>foot</i>"))
            Dim header As String = "", body As String = "", footer As String = ""
            Dim back = CType(c.GetBlueSkyEmailAlertConfigData(header, body, footer), QueryDesigner.AlertEmailConfiguration)
            Assert.Equal({"127.0.0.1", "2525", "alerts@example.test", "mailer", "s3cret", "Stock alert"},
                         {back.SMTPServer, back.Port, back.SendFrom, back.UserName, back.Password, back.SubjectLine})
            Assert.Equal({"<h1>head</h1>", "<p>body</p>", "<i>foot</i>"}, {header, body, footer})
            Assert.DoesNotContain("s3cret", File.ReadAllText(Path.Combine(S.Base, "AlertEmailConfig.xml")))
        Finally
            c.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AlertEmailGoesOutOverSmtp()
        Dim sink As New TcpListener(IPAddress.Loopback, 0)
        sink.Start()
        Dim received As Threading.Tasks.Task(Of String) = Threading.Tasks.Task.Run(Function() SmtpSession(sink))
        Dim c As VISServer = S.Connect()
        Try
            Dim cfg As New QueryDesigner.AlertEmailConfiguration With {.SMTPServer = "127.0.0.1", .Port = CType(sink.LocalEndpoint, IPEndPoint).Port.ToString,
                .SendFrom = "alerts@example.test", .DisplayAs = "Alerts"}
            Dim answer As String = c.SendAlertEmail(cfg, "ann@example.test", "Low stock", "<p>nut: 15</p>")
            Assert.StartsWith("ann@example.test     Success", answer)
            Assert.True(received.Wait(30000))
            Assert.Contains("RCPT TO:<ann@example.test>", received.Result)
            Assert.Contains("Subject: Low stock", received.Result)
            Assert.Contains("<p>nut: 15</p>", received.Result)
        Finally
            c.Close()
            sink.Stop()
        End Try
    End Sub

    ''' <summary>A mail sink: takes one SMTP session and returns what the client sent.</summary>
    Private Shared Function SmtpSession(ByVal Listener As TcpListener) As String
        Using client As TcpClient = Listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream(),
              reader As New StreamReader(stream), writer As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim seen As New Text.StringBuilder
            writer.WriteLine("220 sink")
            Dim inData As Boolean = False
            Do
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Exit Do
                seen.AppendLine(line)
                If inData Then
                    If line = "." Then inData = False : writer.WriteLine("250 queued")
                ElseIf line.StartsWith("DATA") Then
                    inData = True : writer.WriteLine("354 go on")
                ElseIf line.StartsWith("QUIT") Then
                    writer.WriteLine("221 bye") : Exit Do
                Else
                    writer.WriteLine("250 ok")
                End If
            Loop
            Return seen.ToString
        End Using
    End Function
End Class
