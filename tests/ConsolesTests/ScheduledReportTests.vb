Imports System.IO
Imports Mono.Data.Sqlite
Imports NorteVo
Imports NorteVo.LanreVex
Imports QueryDesigner.Documents
Imports QueryDesigner.QueryDesignObjects
Imports Xunit

''' <summary>The consoles of a scheduled workbook (033 BuildSSOlapDatasets, 042 UpdateAlertCount) run from their exe on a
''' workbook made as 039 makes one, against the LanreVex stand-in and the CR job server (032) it forwards the zentavio
''' methods to.</summary>
Public Class ScheduledReportTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
        ' 039's own calls to the web service wait as long as the proxy's (see ServiceFixture.Proxy).
        Globals.SetWebServiceTimeoutSeconds(300)
    End Sub

    ''' <summary>A workbook over a world of an SQLite file: its dataset (one query of the world's table OUTPUT, the lines A
    ''' and B), the workbook's record and its alert, run for the owner and for a second user it is shared with.</summary>
    Private Function MakeWorkbook(ByVal name As String, ByRef dataset As DatasetDocument, ByRef alertUser As Integer, ByRef alertUserName As String) As Integer
        Dim ws As LanreVexWebServices = S.Proxy()
        Dim dbFile As String = Path.Combine(S.Folder, name & ".db")
        Using cn As New SqliteConnection("Data Source=" & dbFile), cmd As New SqliteCommand("CREATE TABLE OUTPUT (LINE TEXT, QTY INTEGER); INSERT INTO OUTPUT VALUES ('A', 5), ('B', 7)", cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        ' The world as the world designer saves it, on the file's table.
        Dim worldId As Integer = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID
        Dim table As New BrasaZa.DatabaseClasses.TableObject With {.TableName = "OUTPUT", .SimpleTableName = "OUTPUT", .CanonicalTableName = "OUTPUT",
            .OriginalConnection = New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.SqlLite, .Server = dbFile},
            .FileStructure = New Global.DBInstance.DatabaseClasses.FileStructureCollection}
        For Each column As String In {"LINE", "QTY"}
            table.FileStructure.Add(New Global.DBInstance.DatabaseClasses.FileStructure With {.ActualColumnName = column, .SimpleColumnName = column, .AliasColumnName = column})
        Next
        Dim world As New ERDocument With {.WorldName = name, .Id = worldId}
        world.AddTableObject(table, 0, 0, Drawing.Color.Gray)
        Assert.Equal("[OK]", ws.SaveWorld(worldId, S.Home & "\World\" & name & ".XML", world.SerializeToXMLText, False, name, name, S.AdminId, "", "c"))
        ' The dataset as the quick-query wizard makes it: the query of every column of the world, alias q1.
        Dim query As New QueryDocument With {.QueryName = name, .SourceId = worldId, .SourceType = QueryDocument.SourceTypes.WORLD}
        For Each column As Global.DBInstance.DatabaseClasses.FileStructure In table.FileStructure
            query.SelectedTree.Nodes.Add(New WorldTreeNode With {.NodeText = column.SimpleColumnName, .NodeTag = column.Id & BrasaZa.Globals.MyTagDelimiter(0) & column.QueryId})
        Next
        dataset = New DatasetDocument With {.DesignName = name, .Id = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID}
        dataset.DatasetArray.Add(New DatasetQuery With {.QueryDoc = query, .Alias = "q1", .Name = name, .DatasetQueryType = DatasetQuery.DatasetQueryTypes.World})
        Assert.Equal("[OK]", ws.SaveDataset(dataset.Id, S.Home & "\SPDatasets\admin\" & name & ".XML", New DatasetDocumentManager With {.Document = dataset}.SerializeToText, False, name, "", S.AdminId, "", "c"))
        ' The workbook, its alert and the user the alert wizard shares it with.
        Dim report As Integer = S.AddDocument("OLAPREPORT", "/OlapReports/admin/" & name & ".XML", name, S.AdminId)
        alertUserName = "lena" & Guid.NewGuid.ToString("N").Substring(0, 6)
        alertUser = CInt(S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD) VALUES (@p0, 'x'); SELECT last_insert_rowid()", alertUserName))
        ws.SaveAlert(report, name, "Lines on the floor", "Y", "Y", "Y", 1, "Floor", "c")
        ws.SetAlertSharesForUsers(report, New Object() {alertUser}, "c")
        Return report
    End Function

    ''' <summary>RECORD_COUNT and LAST_RAN_ON of a user's alert on a workbook, as "count@date".</summary>
    Private Function AlertCount(ByVal report As Integer, ByVal user As Integer) As Object
        Return S.Exec("SELECT RECORD_COUNT || '@' || LAST_RAN_ON FROM ALERT_USER_DETAIL WHERE REPORT_ID = @p0 AND USER_ID = @p1", report, user)
    End Function

    <Fact>
    Public Sub BuildSSOlapDatasets_RebuildsAScheduledWorkbookForItsOwnerAndTheUsersItIsSharedWith()
        Dim dataset As DatasetDocument = Nothing, lena As Integer, lenaName As String = Nothing
        Dim report As Integer = MakeWorkbook("Floor", dataset, lena, lenaName)
        ' A second user, whose profile in the workbook's world lets her see line A only.
        Dim monaName As String = "mona" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim mona As Integer = CInt(S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD) VALUES (@p0, 'x'); SELECT last_insert_rowid()", monaName))
        Dim profile As Integer = CInt(S.Exec("INSERT INTO PROFILES (PROFILE_NAME, WORLD_ID, TABLE_ALIAS, COLUMN_NAME, OPERATOR, VALUE1) VALUES ('Line A', @p0, 'a', 'LINE', '=', '''A'''); SELECT last_insert_rowid()",
                                             dataset.DatasetArray(0).QueryDoc.SourceId))
        S.Exec("INSERT INTO PROFILE_MEMBERS (PROFILE_ID, USER_ID) VALUES (@p0, @p1)", profile, mona)
        S.Proxy().SetAlertSharesForUsers(report, New Object() {lena, mona}, "c")
        Using server As New JobServer(S)
            ' Scheduled as the workbook window schedules it: its dataset compiled to the owner's scheduled folder.
            Dim errors As String = Nothing
            Dim manager As New DatasetDocumentManager(S.Url, S.AdminId, "admin", True) With {.Document = dataset}
            Assert.True(manager.CompileScheduledDataset(report, "Floor", "admin", "admin", S.AdminId, S.Url, S.Sep, False, errors, False,
                                                        BeldeTia.LorsaBex.VISServer.CompileToLocations.SCHEDULED), errors)
            Dim run As New ConsoleRun("033_BuildSSOlapDatasetsLanreVex", "BuildSSOlapDatasets.exe")
            server.Configure(run.Folder)
            run.Start(report & " TRACE")
            Dim trace As String = File.ReadAllText(Path.Combine(server.Scheduled, "Trace", "BuildSSOlapDatasets" & report & ".log"))
            Dim queued As String
            Using cn As New SqliteConnection("Data Source=" & Path.Combine(run.Folder, "DSQUEUE.DB")), cmd As New SqliteCommand("SELECT OriginalPath || EXEName FROM JobQueue", cn)
                cn.Open()
                queued = CStr(cmd.ExecuteScalar()).Replace("\"c, "/"c)
            End Using
            Directory.Delete(run.Folder, True)
            ' The owner's job run and counted; the user without a profile given the owner's cache and its count.
            Dim today As String = Now.ToString("yyyyMMdd")
            Assert.True("2@" & today = CStr(AlertCount(report, S.AdminId)), trace)
            Assert.Equal("2@" & today, AlertCount(report, lena))
            Assert.True(File.Exists(Path.Combine(server.Scheduled, "SharedOlapReports", lenaName, "admin", "Floor", "CACHE.DB")), trace)
            ' The profiled user's own job compiled into her folder and put on the job queue there.
            Assert.Equal(Path.Combine(server.Scheduled, "SharedOlapReports", monaName, "admin", "Floor", "Floor.exe"), queued)
            Assert.True(File.Exists(queued), trace)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateAlertCount_StoresTheRowsOfADatasetCacheForTheAlertUser()
        Dim dataset As DatasetDocument = Nothing, lena As Integer, lenaName As String = Nothing
        Dim report As Integer = MakeWorkbook("Stock", dataset, lena, lenaName)
        Dim ws As LanreVexWebServices = S.Proxy()
        Using server As New JobServer(S)
            ' The dataset's cache built on the job server as the dataset manager runs it.
            Dim manager As New DatasetDocumentManager(S.Url, S.AdminId, "admin", True) With {.Document = dataset}
            Assert.Null(manager.RuntimeInitializeQueries(S.Url, S.Sep, S.AdminId))
            Dim job As CompilationReturnObject = ws.zentavioCompileDatasetJob(manager.SerializeToText, "Stock", True, CompileToLocations.CACHE, "", "", 0, 0, "c")
            Dim err As String = Nothing
            For i As Integer = 1 To 120
                Dim status As JobStatus = ws.zentavioGetJobStatusInFile("ZENTAVIODatasetJob", job.JobStatusFile, err, "c")
                If status IsNot Nothing AndAlso status.JobStatus1 <> JobStatusTypes.Running Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Dim run As New ConsoleRun("042_UpdateAlertCount", "UpdateAlertCount.exe")
            server.Configure(run.Folder)
            run.Start(report & " " & lena & " """ & job.JobBaseDirectory.TrimEnd("\"c) & """")
            Dim trace As String = File.ReadAllText(Path.Combine(run.Folder, "Trace", "UpdateAlertCount" & report & "_" & lena & ".log"))
            Directory.Delete(run.Folder, True)
            Assert.True("2@" & Now.ToString("yyyyMMdd") = CStr(AlertCount(report, lena)), trace)
        End Using
    End Sub

End Class

''' <summary>The CR job server as its service runs (032 under mono-service) from a copy of its output folder, on the port
''' that the stand-in's Web.config names, its scheduled workbooks in its own folder.</summary>
Public Class JobServer
    Implements IDisposable

    Private ReadOnly m_Process As Process
    Private ReadOnly m_Folder As String
    Private ReadOnly m_Config As String
    ''' <summary>The server's ScheduledOlapReportsPath.</summary>
    Public ReadOnly Scheduled As String

    Public Sub New(ByVal service As ServiceFixture)
        Dim copy As New ConsoleRun("032_CRService", "CRService.exe")
        m_Folder = copy.Folder
        Scheduled = Path.Combine(m_Folder, "ScheduledOlapReports")
        m_Config = "<CRInit><DefaultPort>" & service.ZentavioPort & "</DefaultPort><ServerTimeout>600</ServerTimeout><ScheduledOlapReportsPath>" & Scheduled & "\</ScheduledOlapReportsPath>" &
            "<UseVersioning>false</UseVersioning><KeepXNumberOfVersions>10</KeepXNumberOfVersions><NumberOfConcurrentRunningReports>10</NumberOfConcurrentRunningReports>" &
            "<BlueSkyEnterpriseWebServiceURL>" & service.Url & "</BlueSkyEnterpriseWebServiceURL></CRInit>"
        Configure(m_Folder)
        Dim psi As New ProcessStartInfo("mono-service", "--no-daemon -l:" & Path.Combine(m_Folder, "CRService.lock") & " -d:" & m_Folder & " CRService.exe") With {.UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        m_Process = Process.Start(psi)
        ' Started in a new folder, the server listens only after waiting about 31 seconds for its CRImports.xml.
        For i As Integer = 1 To 360
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", service.ZentavioPort)
                    Exit For
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(500)
            End Try
        Next
    End Sub

    ''' <summary>The server's settings beside a program of it: the web service's address and its scheduled workbooks' folder.</summary>
    Public Sub Configure(ByVal folder As String)
        File.WriteAllText(Path.Combine(folder, "BlueSkyConfig.xml"), m_Config)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Process.HasExited Then m_Process.Kill()
        m_Process.WaitForExit()
        m_Process.Dispose()
        Directory.Delete(m_Folder, True)
    End Sub

End Class
