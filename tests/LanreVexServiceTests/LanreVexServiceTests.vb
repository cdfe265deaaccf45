Imports System.Data
Imports System.IO
Imports System.IO.Compression
Imports NorteVo
Imports NorteVo.LanreVex
Imports Xunit

''' <summary>The first slice of the LanreVex stand-in, called through the proxy: each test reads back what an earlier call stored.</summary>
Partial Public Class LanreVexServiceTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

    Private Shared Function Names(ByVal ds As DataSet, ByVal table As String, ByVal column As String) As List(Of String)
        Assert.Equal(table, ds.Tables(0).TableName)
        Return (From r As DataRow In ds.Tables(0).Rows Select CStr(r(column).ToString)).ToList
    End Function

    ''' <summary>A directory tree reply read as the explorer reads it (Parsers.GetDirectoryTree, BlueSkyDirectory).</summary>
    Private Function Tree(ByVal reply As String) As BlueSkyDirectoryNode
        Return New BlueSkyDirectory().DeserializeFromXMLText(New Parsers.GetDirectoryTree(reply, S.Sep).XMLString, False)
    End Function

    <Fact>
    Public Sub Connection_GivesSeparatorHomeSettingsAndNewIds()
        Dim ws = S.Proxy()
        Dim ping As New Parsers.Ping(ws.Ping("c"))
        Assert.Equal({"|~|", S.Home}, {ping.AppSeparator, ping.BlueSkyHome})
        Assert.False(ping.UseCompression)
        Assert.Equal("[OK]", ws.PingSimple())
        ' The programs' default URLs name localhost.
        Assert.Equal("[OK]", New LanreVexWebServices With {.Url = S.Url.Replace("127.0.0.1", "localhost")}.PingSimple())
        Assert.Equal("TRUE", S.Fields(ws.ValidateBasicSettings("c"))(1))
        Assert.Equal(S.Home, ws.GetBlueSkyHome("c"))
        Dim homes As New Parsers.GetBlueSkyHomes(ws.GetBlueSkyHomes("c"), S.Sep)
        Assert.Equal({S.Home, S.Home & "/PerformanceBooks"}, {homes.BlueSkyHome, homes.PerformanceBookHome})
        Assert.Equal("10", ws.GetAppSettingsParameter("KeepXNumberOfVersions", "c"))
        Assert.Equal("NONE", ws.GetSystemSetting("ServerCertificate", "c"))
        Assert.Equal("[OK]-~~", ws.GetSystemLineSeparator("c"))
        Dim first As Integer = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID
        Assert.Equal(first + 1, New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID)
    End Sub

    <Fact>
    Public Sub SignOn_AdministratorIsAcceptedAndABadPasswordRefused()
        ' 041's sign-on check: Ping, ValidateBasicSettings, ValidateUserSignon, IsUserASysAdmin, GetWorldLocationsUserHasAccessTo.
        Dim errs As String = ""
        Dim signOn As New ValidateUserHelper
        Assert.True(signOn.ValidateBlueSkyUser(S.Url, "admin", "admin", errs), errs)
        Assert.Equal(S.AdminId, signOn.UserId)
        Assert.True(signOn.IsUserASysAdmin)
        Assert.Equal({S.Home, S.Sep}, {signOn.BlueSkyHome, signOn.AppSeparator})
        Assert.False(New ValidateUserHelper().ValidateBlueSkyUser(S.Url, "admin", "wrong", errs))
        Assert.Equal("Invalid user name / password combination", errs)
        Assert.False(New ValidateUserHelper().ValidateBlueSkyUser(S.Url, "nobody", "admin", errs))
        Dim ws = S.Proxy()
        Assert.Equal({"admin"}, Names(ws.GetUserById(S.AdminId, "c"), "USERS", "USER_NAME"))
        Assert.Equal("admin", ws.GetUserName(S.AdminId, "c"))
        Assert.StartsWith("[ERROR]", ws.GetUserName(9999, "c"))
        Assert.StartsWith("[ERROR]", ws.GetUserId("nobody", "c"))
    End Sub

    <Fact>
    Public Sub UsersAndRoles_ListMembershipAndTheWorldsARoleGives()
        Dim ws = S.Proxy()
        Dim userId As Integer = CInt(S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD) VALUES (@p0, @p1); SELECT last_insert_rowid()", "ann", "x"))
        Dim roleId As Integer = CInt(S.Exec("INSERT INTO ROLES (ROLE_NAME) VALUES (@p0); SELECT last_insert_rowid()", "Sales"))
        S.Exec("INSERT INTO USER_ROLES VALUES (@p0, @p1)", userId, roleId)
        Dim worldId As Integer = S.AddDocument("WORLD", "/World/RoleWorld.XML", "RoleWorld", S.AdminId)
        S.AddDocument("WORLD", "/World/Hidden.XML", "Hidden", S.AdminId)
        S.Exec("INSERT INTO OBJECT_ROLES VALUES (@p0, @p1)", worldId, roleId)
        Assert.Contains("ann", Names(ws.GetUsers("c"), "USERS", "USER_NAME"))
        Assert.Contains("Sales", Names(ws.GetRoles("c"), "ROLES", "ROLE_NAME"))
        Assert.Equal({"ann"}, Names(ws.GetUsersInRole(roleId, "c"), "USERS", "USER_NAME"))
        Assert.Equal("TRUE", S.Fields(ws.IsUserInRole(userId, roleId, "c"))(1))
        Assert.Equal("FALSE", S.Fields(ws.IsUserInRole(S.AdminId, roleId, "c"))(1))
        Assert.False(ws.IsUserASysAdmin("ann", "c"))
        Assert.Equal({S.Home & "/World/RoleWorld.XML"}, ws.GetWorldLocationsUserHasAccessTo(userId, "c").Cast(Of String))
        Assert.Contains(S.Home & "/World/Hidden.XML", ws.GetWorldLocationsUserHasAccessTo(S.AdminId, "c").Cast(Of String))
        Dim profileId As Integer = CInt(S.Exec("INSERT INTO PROFILES (PROFILE_NAME, WORLD_ID) VALUES (@p0, @p1); SELECT last_insert_rowid()", "East", worldId))
        S.Exec("INSERT INTO PROFILE_MEMBERS (PROFILE_ID, ROLE_ID) VALUES (@p0, @p1)", profileId, roleId)
        Assert.Equal(1, ws.GetProfileCountForUserInWorlds(userId, worldId & ",12345", "c"))
        Assert.Equal(0, ws.GetProfileCountForUserInWorlds(S.AdminId, CStr(worldId), "c"))
    End Sub

    <Fact>
    Public Sub Explorer_FolderWorldAndQuery_SavedListedMovedAndDeleted()
        Dim ws = S.Proxy()
        Assert.Equal(Parsers.ReturnTypes.OK, New Parsers.CreateFolder(ws.CreateFolder("World", "\", "Plant", "c"), S.Sep).ReturnType)
        Dim worldId As Integer = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID
        Dim worldPath As String = S.Home & "\World\Plant\Output.XML"
        Assert.Equal("[OK]", ws.SaveWorld(worldId, worldPath, "<World>v1</World>", False, "Output", "Plant output", S.AdminId, "12/15/2026", "c"))
        Dim queryId As Integer = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID
        Dim queryPath As String = S.Home & "/Queries/Daily.XML"
        Assert.Equal(Parsers.ReturnTypes.OK, New Parsers.SaveQuery(ws.SaveQuery(queryId, worldId, "WORLD", queryPath, "<Query/>", False, "Daily", "Daily output", S.AdminId, "12/15/2026", "c"), S.Sep).ReturnType)
        ' Saved as another file, the world gets a new id there, which the designers read back; its own path keeps its id.
        Assert.Equal("[OK]", ws.SaveWorld(worldId, S.Home & "/World/Copy.XML", "<World>v1</World>", False, "Copy", "", S.AdminId, "", "c"))
        Assert.NotEqual(worldId, New Parsers.GetObjectIdFromPath(ws.GetWorldIdFromPath(S.Home & "/World/Copy.XML", "c"), S.Sep).ID)

        ' The tree as the explorer reads it.
        Dim root As BlueSkyDirectoryNode = Tree(ws.GetDirectoryTree("World", False, "c"))
        Dim plant As BlueSkyDirectoryNode = root.Nodes.Cast(Of BlueSkyDirectoryNode).Single(Function(n) n.Name = "Plant")
        Assert.Equal("\Plant", plant.RelativePath)
        Dim file As BlueSkyDirectoryNode = plant.Nodes(0)
        Assert.Equal({"Output.XML", "\Plant\"}, {file.FileName, file.RelativePath})
        Assert.Equal(BlueSkyDirectoryNode.NodeTypes.File, file.Type)
        Assert.Equal(worldId, New Parsers.GetObjectIdFromPath(ws.GetWorldIdFromPath(file.FullPath, "c"), S.Sep).ID)
        Assert.Equal("<World>v1</World>", New SolreVio(SolreVio.CompressionTypes.GZip).DecompressString(New Parsers.GetWorld(ws.GetWorld(worldPath, True, "c"), S.Sep).WorldXML))
        Assert.Equal("<Query/>", New Parsers.GetQuery(ws.GetQuery(queryPath, False, "c"), S.Sep).QueryXML)
        Assert.Equal(queryId, New Parsers.GetObjectIdFromPath(ws.GetQueryIdFromPath(queryPath, "c"), S.Sep).ID)
        Dim meta As DataSet = ws.GetMetadataDescriptions("World", "", "c")
        Assert.Contains("Plant output", Names(meta, "METADATA", "DESCRIPTION"))

        ' The dependency check before a world is deleted: "[OK]" line, then id..name..location.
        Dim lines() As String = ws.GetQueriesBasedOnSource(worldId, "WORLD", "c").Split({"~~"}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(2, lines.Length)
        Dim q() As String = lines(1).Split({S.Sep}, StringSplitOptions.None)
        Assert.Equal({CStr(queryId), "Daily", queryPath}, {q(0), q(3), q(5)})

        ' Move out of the folder, which can then be removed; a folder that holds a document stays.
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.DeleteFolder(ws.RemoveFolder("World", "\Plant", "c"), S.Sep).ReturnType)
        Dim moved As String = S.Home & "/World/Output.XML"
        Assert.Equal("True", New Parsers.MoveObject(ws.MoveWorld(worldId, worldPath, moved, "c"), S.Sep).BooleanFlag)
        Assert.Equal(worldId, New Parsers.GetObjectIdFromPath(ws.GetWorldIdFromPath(moved, "c"), S.Sep).ID)
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.GetObjectIdFromPath(ws.GetWorldIdFromPath(worldPath, "c"), S.Sep).ReturnType)
        Assert.Equal(Parsers.ReturnTypes.OK, New Parsers.DeleteFolder(ws.RemoveFolder("World", "\Plant", "c"), S.Sep).ReturnType)
        Assert.False(Directory.Exists(S.Home & "/World/Plant"))

        Dim movedQuery As String = S.Home & "/Queries/Old/Daily.XML"
        Assert.Equal("True", New Parsers.MoveObject(ws.MoveQuery(queryId, queryPath, movedQuery, "c"), S.Sep).BooleanFlag)
        Assert.Equal(1, New Parsers.DeleteObject(ws.DeleteQuery(queryId, movedQuery, "c"), S.Sep).RowsAffected)
        Assert.Equal(1, New Parsers.DeleteObject(ws.DeleteWorld(worldId, moved, "c"), S.Sep).RowsAffected)
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.GetWorld(ws.GetWorld(moved, False, "c"), S.Sep).ReturnType)
        Assert.False(New Parsers.DoesFileExist(ws.DoesFileExist(moved, "c"), S.Sep).FileExists)
        Assert.Equal("[OK]", ws.GetQueriesBasedOnSource(worldId, "WORLD", "c"))
    End Sub

    <Fact>
    Public Sub Explorer_OwnerAndApplicationAreas_FoldersTreesAndDocuments()
        Dim ws = S.Proxy()
        Assert.Equal("[OK]", ws.CreateFolderInOlapReports("admin", "\", "Monthly", "c"))
        Assert.Equal("[OK]", ws.CreateFolderInMSOfficeQueries("admin", "\", "Sheets", "c"))
        Assert.Equal("[OK]", ws.sysCreateFolder(S.Home & "\Applications\Forecast", "Docs", "c"))
        Assert.Equal("Monthly", Tree(ws.GetOlapReportsDirectoryTree("admin", False, "c")).Nodes(0).Name)
        Assert.Equal("Sheets", Tree(ws.GetMSOfficeQueriesDirectoryTree("admin", False, "c")).Nodes(0).Name)
        Assert.Equal("Docs", Tree(ws.sysGetDirectoryTree(S.Home & "\Applications\Forecast", False, "c")).Nodes(0).Name)
        ' Asked for compressed, the tree comes as 041's SolreVio text, read as the explorer reads it when Ping says TRUE.
        Assert.Equal("Docs", New BlueSkyDirectory().DeserializeFromXMLText(New Parsers.GetDirectoryTree(ws.sysGetDirectoryTree(S.Home & "\Applications\Forecast", True, "c"), S.Sep).XMLString, True).Nodes(0).Name)

        Dim report As Integer = S.AddDocument("OLAPREPORT", "/BlueSkyReports/Olap/admin/Monthly/Sales.XML", "Sales", S.AdminId)
        Assert.Equal(report, CInt(S.Fields(ws.GetOlapReportIdFromPath(S.Home & "/BlueSkyReports/Olap/admin/Monthly/Sales.XML", "c"))(1)))
        Assert.Equal("TRUE", S.Fields(ws.MoveOlapReport(report, "admin", S.Home & "/BlueSkyReports/Olap/admin/Monthly/Sales.XML", S.Home & "/BlueSkyReports/Olap/admin/Sales.XML", "c"))(1))
        Assert.Equal("admin" & S.Sep & S.AdminId, ws.GetOlapReportOwnerInfo(report, "c"))
        Assert.Equal("Sales", ws.GetOlapReportNameById(report, "admin", "c"))
        Assert.StartsWith("[ERROR]", ws.GetOlapReportNameById(report, "ann2", "c"))
        Assert.Equal("[OK]", ws.RemoveFolderInOlapReports("admin", "\Monthly", "c"))
        Assert.Equal("[OK]", ws.RemoveFolderInMSOfficeQueries("admin", "\Sheets", "c"))
        Assert.Equal("[OK]", ws.sysRemoveFolder(S.Home & "\Applications\Forecast", "Docs", "c"))
        Assert.Equal("1", S.Fields(ws.DeleteOlapReport(report, S.Home & "/BlueSkyReports/Olap/admin/Sales.XML", "admin", "c"))(1))

        Dim dataset As Integer = S.AddDocument("DATASET", "/SPDatasets/Cube.XML", "Cube", S.AdminId)
        Assert.Equal(dataset, CInt(S.Fields(ws.GetDatasetIdFromPath(S.Home & "/SPDatasets/Cube.XML", "c"))(1)))
        Assert.Equal("TRUE", S.Fields(ws.MoveDataset(dataset, S.Home & "/SPDatasets/Cube.XML", S.Home & "/SPDatasets/A/Cube.XML", "c"))(1))
        Assert.Equal("1", S.Fields(ws.DeleteDataset(dataset, S.Home & "/SPDatasets/A/Cube.XML", "c"))(1))

        Dim doc As Integer = S.AddDocument("APPLICATIONDOC", "/Applications/Forecast/F1.XML", "F1", S.AdminId)
        Assert.Equal(doc, CInt(S.Fields(ws.GetApplicationDocIdFromPath(S.Home & "/Applications/Forecast/F1.XML", "c"))(1)))
        S.Exec("UPDATE OBJECTS SET DESCRIPTION = @p0 WHERE OBJECT_ID = @p1", "First forecast", doc)
        Assert.Contains("First forecast", Names(ws.GetMetadataDescriptions("APP:Forecast", "admin", "c"), "METADATA", "DESCRIPTION"))
        Assert.Equal("TRUE", S.Fields(ws.MoveApplicationDoc(doc, "Forecast", S.Home & "/Applications/Forecast/F1.XML", S.Home & "/Applications/Forecast/F2.XML", "c"))(1))

        Dim book As Integer = S.AddDocument("PERFORMANCEBOOK", "/PerformanceBooks/Book.XML", "Book", S.AdminId)
        Dim page As Integer = S.AddDocument("PERFORMANCEBOOKREPORT", "/PerformanceBookReports/Page.XML", "Page", S.AdminId)
        Assert.Equal(book, CInt(S.Fields(ws.GetPerformanceBookIdFromPath(S.Home & "/PerformanceBooks/Book.XML", "c"))(1)))
        Assert.Equal(page, CInt(S.Fields(ws.GetPerformanceBookReportIdFromPath(S.Home & "/PerformanceBookReports/Page.XML", "c"))(1)))
        Assert.Equal("1", S.Fields(ws.DeletePerformanceBook(book, "c"))(1))
        Assert.Equal("1", S.Fields(ws.DeletePerformanceBookReport(page, "c"))(1))
        Assert.False(File.Exists(S.Home & "/PerformanceBooks/Book.XML"))
        Assert.StartsWith("[ERROR]", ws.DeletePerformanceBook(book, "c"))
    End Sub

    <Fact>
    Public Sub Explorer_UploadedFileIsRemoved()
        Dim ws = S.Proxy()
        Directory.CreateDirectory(S.Home & "/Files")
        File.WriteAllText(S.Home & "/Files/up.txt", "x")
        Assert.Equal("TRUE", S.Fields(ws.DoesFileExist(S.Home & "\Files\up.txt", "c"))(1))
        Assert.Equal("[OK]", S.Fields(ws.RemoveUploadedFile(S.Home & "\Files\up.txt", "c"))(0))
        Assert.False(File.Exists(S.Home & "/Files/up.txt"))
        Assert.StartsWith("[ERROR]", ws.RemoveUploadedFile(S.Home & "\Files\up.txt", "c"))
    End Sub

    <Fact>
    Public Sub Versioning_NewVersionIsListedAndRolledBack()
        Dim ws = S.Proxy()
        Dim worldPath As String = S.Home & "/World/Versioned.XML"
        Dim id As Integer = CInt(S.Fields(ws.GetUniqueId("c"))(1))
        ws.SaveWorld(id, worldPath, "<World>first</World>", False, "Versioned", "", S.AdminId, "", "c")
        Dim msg As String = Nothing
        Assert.Empty(ws.VersioningGetVersionList(worldPath, "admin", "WORLD", msg, "c"))
        Dim versions() As VersionFile = ws.VersioningCreateNewVersion(worldPath, "admin", "WORLD", msg, "c")
        Assert.Equal("[OK]", msg)
        Assert.Single(versions)
        ws.SaveWorld(id, worldPath, "<World>second</World>", False, "Versioned", "", S.AdminId, "", "c")
        Assert.Single(ws.VersioningGetVersionList(worldPath, "admin", "WORLD", msg, "c"))
        Assert.Empty(ws.VersioningRollbackVersion(versions(0).VersionGroupStamp, "admin", "WORLD", msg, "c"))
        Assert.Equal("<World>first</World>", S.Fields(ws.GetWorld(worldPath, False, "c"))(1))
        Assert.Null(ws.VersioningCreateNewVersion(S.Home & "/World/None.XML", "admin", "WORLD", msg, "c"))
        Assert.StartsWith("[ERROR]", msg)
    End Sub

    <Fact>
    Public Sub Shares_ListedForTheUserAndTheUsersOfARole()
        Dim ws = S.Proxy()
        Dim bob As Integer = CInt(S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD, EMAIL) VALUES (@p0, @p1, @p2); SELECT last_insert_rowid()", "bob", "x", "bob@example.com"))
        Dim roleId As Integer = CInt(S.Exec("INSERT INTO ROLES (ROLE_NAME) VALUES (@p0); SELECT last_insert_rowid()", "Buyers"))
        S.Exec("INSERT INTO USER_ROLES VALUES (@p0, @p1)", bob, roleId)
        Dim report As Integer = S.AddDocument("OLAPREPORT", "/BlueSkyReports/Olap/admin/Stock.XML", "Stock", S.AdminId)
        Dim dataset As Integer = S.AddDocument("DATASET", "/SPDatasets/Stock.XML", "StockSet", S.AdminId)
        Dim doc As Integer = S.AddDocument("APPLICATIONDOC", "/Applications/Forecast/Plan.XML", "Plan", S.AdminId)
        S.Exec("INSERT INTO SHARES (OBJECT_ID, SHARED_WITH, SHARED_BY) VALUES (@p0, @p1, @p2)", report, "bob", "admin")
        S.Exec("INSERT INTO SHARES (OBJECT_ID, SHARED_WITH, SHARED_BY) VALUES (@p0, @p1, @p2)", dataset, "Buyers", "admin")
        S.Exec("INSERT INTO SHARES (OBJECT_ID, SHARED_WITH, SHARED_BY, APP_NAME) VALUES (@p0, @p1, @p2, @p3)", doc, "bob", "admin", "Forecast")
        S.Exec("INSERT INTO SHARES (OBJECT_ID, SHARED_WITH) VALUES (@p0, @p1)", report, "Buyers")
        Assert.Equal({S.Home & "\BlueSkyReports\Olap\admin\Stock.XML"}, Names(ws.GetOlapReportSharesBySharedWith("bob", "c"), "OLAPREPORTSHARES", "LOCATION"))
        Assert.Equal({S.Home & "\SPDatasets\Stock.XML"}, Names(ws.GetDatasetSharesBySharedWith("bob", "c"), "DATASETSHARES", "LOCATION"))
        Assert.Equal({"Plan"}, Names(ws.GetApplicationDocSharesBySharedWith("bob", "Forecast", "c"), "APPLICATIONDOCSHARES", "NAME"))
        Assert.Empty(Names(ws.GetApplicationDocSharesBySharedWith("bob", "Other", "c"), "APPLICATIONDOCSHARES", "NAME"))

        ' The alert console's lists: users shared with by name or through a role, and the roles.
        Assert.Equal({"bob"}, Names(ws.GetAllUsersToRunAlertFor(report, "c"), "ALERTUSERS", "USER_NAME"))
        Assert.Equal({"Buyers"}, Names(ws.GetRolesSharedWithOlapReport(report, "c"), "ROLES", "ROLE_NAME"))
    End Sub

    <Fact>
    Public Sub Alerts_FieldsStoredAndSummarizedPerUser()
        Dim ws = S.Proxy()
        Dim report As Integer = S.AddDocument("OLAPREPORT", "/BlueSkyReports/Olap/admin/Alerted.XML", "Alerted", S.AdminId)
        Assert.Equal({"[OK]", "1"}, S.Fields(ws.UpdateAlertUserDetailField(report, S.AdminId, "RECORD_COUNT", "7", "c")))
        ws.UpdateAlertUserDetailField(report, S.AdminId, "LAST_RAN_ON", "20261215", "c")
        Assert.StartsWith("[ERROR]", ws.UpdateAlertUserDetailField(report, S.AdminId, "USER_ID", "1", "c"))
        Dim dt As DataTable = ws.GetAlertUserDetailForEmailSummary("admin", "c").Tables(0)
        Assert.Equal("ALERTUSERDETAILFOREMAILSUMMARY", dt.TableName)
        Dim row As DataRow = dt.Select("REPORT_ID = " & report)(0)
        Assert.Equal({"7", "20261215", "Alerted"}, {CStr(row("RECORD_COUNT")), CStr(row("LAST_RAN_ON")), CStr(row("REPORT_NAME"))})
        Assert.Equal(dt.Rows.Count, ws.GetAlertUserDetailForEmailSummary("*", "c").Tables(0).Select("USER_NAME = 'admin'").Length)
        Assert.Empty(ws.GetAlertUserDetailForEmailSummary("nobody", "c").Tables(0).Rows)
    End Sub

    <Fact>
    Public Sub KPIPackage_ZipsTheUsersSpreadsheetsOrSaysNone()
        Dim ws = S.Proxy()
        Directory.CreateDirectory(S.Home & "/KPISpreadsheets/admin/Q4")
        File.WriteAllText(S.Home & "/KPISpreadsheets/admin/Q4/kpi.xls", "kpi")
        Using zip As New ZipArchive(New MemoryStream(Convert.FromBase64String(ws.GetKPISpreadsheetPackage(S.AdminId, "admin", "c"))))
            Assert.Equal({"Q4/kpi.xls"}, zip.Entries.Select(Function(e) e.FullName.Replace("\", "/")))
        End Using
        Assert.Equal("[NONE]", ws.GetKPISpreadsheetPackage(0, "nobody", "c"))
    End Sub

End Class
