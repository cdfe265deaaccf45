Imports System.Data
Imports System.IO
Imports Mono.Data.Sqlite
Imports MySqlConnector
Imports NorteVo
Imports NorteVo.LanreVex
Imports QueryDesigner.Documents
Imports Xunit

''' <summary>The second slice of the LanreVex stand-in, a group of web methods a test, called through the proxy as 039's
''' windows call them: each test reads back what an earlier call stored.</summary>
Partial Public Class LanreVexServiceTests

    ''' <summary>The worlds the tests made, by id, for the queries built on them.</summary>
    Private Shared ReadOnly Worlds As New Dictionary(Of Integer, ERDocument)

    ''' <summary>A world made with 039's world document on one table (its columns LINE and QTY) of a database, saved
    ''' through the service as the world designer saves it.</summary>
    Private Function SaveWorldOn(ByVal name As String, ByVal type As String, ByVal server As String, Optional ByVal catalog As String = "",
                                 Optional ByVal user As String = "", Optional ByVal password As String = "", Optional ByVal table As String = "OUTPUT") As Integer
        Dim id As Integer = New Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID
        Dim connection As New Global.DBInstance.DatabaseClasses.ConnectionObject With {.Server = server, .Catalog = catalog, .UserName = user, .Password = password,
            .ConnectionType = CType([Enum].Parse(GetType(Global.DBInstance.DatabaseClasses.ConnectionTypes), type), Global.DBInstance.DatabaseClasses.ConnectionTypes)}
        Dim tbl As New BrasaZa.DatabaseClasses.TableObject With {.TableName = table, .SimpleTableName = table, .CanonicalTableName = table, .OriginalConnection = connection,
            .FileStructure = New Global.DBInstance.DatabaseClasses.FileStructureCollection}
        For Each column As String In {"LINE", "QTY"}
            tbl.FileStructure.Add(New Global.DBInstance.DatabaseClasses.FileStructure With {.ActualColumnName = column, .SimpleColumnName = column, .AliasColumnName = column})
        Next
        Dim world As New ERDocument With {.WorldName = name, .Id = id}
        world.AddTableObject(tbl, 0, 0, Drawing.Color.Gray)
        Assert.Equal("[OK]", S.Proxy().SaveWorld(id, S.Home & "\World\" & name & ".XML", world.SerializeToXMLText, False, name, name & " world", S.AdminId, "", "c"))
        Worlds(id) = world
        Return id
    End Function

    ''' <summary>A query of every column of its world's table, made with 039's query document and saved through the service.</summary>
    Private Function SaveQueryOn(ByVal worldId As Integer, ByVal name As String) As Integer
        Dim id As Integer = New Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID
        Dim query As New QueryDocument With {.Id = id, .QueryName = name, .SourceId = worldId, .SourceType = QueryDocument.SourceTypes.WORLD}
        For Each column As Global.DBInstance.DatabaseClasses.FileStructure In Worlds(worldId).Tables(0).Table.FileStructure
            query.SelectedTree.Nodes.Add(New WorldTreeNode With {.NodeText = column.SimpleColumnName, .NodeTag = column.Id & BrasaZa.Globals.MyTagDelimiter(0) & column.QueryId})
        Next
        S.Proxy().SaveQuery(id, worldId, "WORLD", S.Home & "\Queries\" & name & ".XML", query.SerializeToXMLText, False, name, name & " query", S.AdminId, "", "c")
        Return id
    End Function

    ''' <summary>An SQLite database whose table OUTPUT holds the lines A (5) and B (7).</summary>
    Private Function OutputDatabase() As String
        Dim dbFile As String = Path.Combine(S.Folder, "output" & Guid.NewGuid.ToString("N") & ".db")
        Using cn As New SqliteConnection("Data Source=" & dbFile)
            cn.Open()
            Using cmd As New SqliteCommand("CREATE TABLE OUTPUT (LINE TEXT, QTY INTEGER); INSERT INTO OUTPUT VALUES ('A', 5); INSERT INTO OUTPUT VALUES ('B', 7)", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return dbFile
    End Function

    Private Function NewUser(ByVal name As String, Optional ByVal email As String = Nothing) As Integer
        Return CInt(S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD, EMAIL) VALUES (@p0, 'x', @p1); SELECT last_insert_rowid()", name, email))
    End Function

    Private Function NewRole(ByVal name As String, Optional ByVal flags As String = "0, 0, 0") As Integer
        Return CInt(S.Exec("INSERT INTO ROLES (ROLE_NAME, OBJECT_ADMINISTRATOR, OBJECT_DESIGNER, OBJECT_USER) VALUES (@p0, " & flags & "); SELECT last_insert_rowid()", name))
    End Function

    <Fact>
    Public Sub WorldsAndQueries_AQueryOnAWorldOverSQLiteAndOverMariaDBReturnsItsRows()
        Dim ws = S.Proxy()
        Dim world As Integer = SaveWorldOn("Floor", "SqlLite", OutputDatabase())
        Dim query As Integer = SaveQueryOn(world, "PlantOutput")
        Dim worldPath As String = New Parsers.GetWorldPath(ws.GetWorldPath(world, "c"), S.Sep).WorldPath
        Assert.Equal(S.Home & "/World/Floor.XML", worldPath)
        Assert.Equal(S.Home & "\Queries\PlantOutput.XML", New Parsers.GetQueryPath(ws.GetQueryPath(query, "c"), S.Sep).QueryPath)
        Dim source As New Parsers.GetSourceFromQuery(ws.GetSourceFromQuery(query, "c"), S.Sep)
        Assert.Equal({S.Home & "\World\Floor.XML", "WORLD"}, {source.SourcePath, source.SourceType})
        Assert.Equal(worldPath, ws.GetWorldRecord(world, "c").Tables("WORLD").Rows(0)("LOCATION"))
        Dim rows As DataTable = ws.RunQueryViaWorld(world, "SELECT LINE, QTY FROM OUTPUT ORDER BY LINE", 60, "c").Tables(0)
        Assert.Equal({"A:5", "B:7"}, From r As DataRow In rows.Rows Select r("LINE") & ":" & r("QTY"))
        Assert.Equal({"LINE", "QTY"}, ws.GetQuerySchemaViaWorld(world, "SELECT LINE, QTY FROM OUTPUT", "c").Select(Function(f) f.ActualColumnName))
        Dim failed As DataTable = ws.RunQueryViaWorld(world, "SELECT NOPE FROM OUTPUT", 60, "c").Tables(0)
        Assert.Equal("ERRORS", failed.TableName)
        Assert.Contains("NOPE", CStr(failed.Rows(0)("ERRORMESSAGE")))

        ' On MariaDB, the way 039's query builder runs a query: the world's connection copied into the call.
        Dim table As String = "LVX" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using cn As New MySqlConnection("Server=127.0.0.1;User ID=crtest;Password=crtest;Database=crtest")
            cn.Open()
            Using cmd As New MySqlCommand("CREATE TABLE " & table & " (LINE VARCHAR(10), QTY INT); INSERT INTO " & table & " VALUES ('C', 11)", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            Dim mariaWorld As Integer = SaveWorldOn("Sales", "MySQL", "127.0.0.1", "crtest", "crtest", "crtest", table)
            SaveQueryOn(mariaWorld, "SalesOutput")
            Dim co As New ConnectionObject With {.ConnectionType = ConnectionTypes.MySQL, .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"}
            Dim maria As DataTable = ws.RunQuery(co, "SELECT LINE, QTY FROM " & table, 60, "c").Tables(0)
            Assert.Equal("RESULTS", maria.TableName)
            Assert.Equal("C", maria.Rows(0)("LINE"))
            Assert.Equal("11", maria.Rows(0)("QTY").ToString)
            Assert.Equal(11, CInt(ws.RunQueryViaWorld(mariaWorld, "SELECT QTY FROM " & table, 60, "c").Tables(0).Rows(0)(0)))
        Finally
            Using cn As New MySqlConnection("Server=127.0.0.1;User ID=crtest;Password=crtest;Database=crtest")
                cn.Open()
                Using cmd As New MySqlCommand("DROP TABLE " & table, cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub Publish_PublishedQueriesListedForTheUsersOfTheirRolesAndExportedToTheBooks()
        Dim ws = S.Proxy()
        Dim query As Integer = SaveQueryOn(SaveWorldOn("Pub", "SqlLite", OutputDatabase()), "Published")
        Dim eve As Integer = NewUser("eve"), role As Integer = NewRole("Readers")
        S.Exec("INSERT INTO USER_ROLES VALUES (@p0, @p1)", eve, role)
        Assert.Equal("TRUE", S.Fields(ws.PublishQuery(query, "c"))(1))
        Assert.Empty(Names(ws.GetPublishedQueries("eve", "c"), "QUERIES", "QUERY_NAME"))
        Assert.Equal("TRUE", S.Fields(ws.AddQueryToRole(query, role, "c"))(1))
        Assert.Equal({"Published"}, Names(ws.GetPublishedQueries("eve", "c"), "QUERIES", "QUERY_NAME"))
        ws.UnPublishQuery(query, "c")
        Assert.DoesNotContain("Published", Names(ws.GetPublishedQueries("*", "c"), "QUERIES", "QUERY_NAME"))
        Assert.StartsWith("[ERROR]", ws.PublishQuery(-5, "c"))

        ' The published query's rows written to its data file in the books, by 039's own export, where the books read them.
        Dim export As New Parsers.ExportQueryToPerformanceBooksXML(ws.ExportQueryToPerformanceBooksXML(query, 120, "c"), S.Sep)
        Assert.Equal(Parsers.ReturnTypes.OK, export.ReturnType)
        Assert.Equal(2, export.RowsAffected)
        Assert.Equal(S.Home & "/PerformanceBooks/DataSets/Published.XML", export.XMLDataFile)
        Dim data As DataSet = New QueryDocumentManager().DataSetFromPerformanceBookDataFile(
            ws.ReadFromTextFile(export.XMLDataFile, "ISO-8859-1", "c"), ws.ReadFromTextFile(export.XMLDataFile.ToUpper.Replace(".XML", ".XSD"), "ISO-8859-1", "c"))
        Assert.Equal({"A:5", "B:7"}, From r As DataRow In data.Tables(0).Rows Select r("LINE") & ":" & r("QTY"))
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.ExportQueryToPerformanceBooksXML(ws.ExportQueryToPerformanceBooksXML(-5, 120, "c"), S.Sep).ReturnType)
    End Sub

    <Fact>
    Public Sub QueryGroups_QueriesAddedInOrderRunWithALogLineEachAndRemoved()
        Dim ws = S.Proxy()
        Dim world As Integer = SaveWorldOn("Cube", "SqlLite", OutputDatabase())
        Dim first As Integer = SaveQueryOn(world, "CubeFirst"), second As Integer = SaveQueryOn(world, "CubeSecond")
        Assert.True(New Parsers.GetBooleanResponse(ws.AddQueryToGroup(first, "NIGHTLY", "c"), S.Sep).Value)
        ws.AddQueryToGroup(second, "NIGHTLY", "c")
        Dim info As DataTable = ws.GetQueryGroupInfo("c").Tables("QUERYGROUPINFO")
        Assert.Equal({first, second}, From r As DataRow In info.Select("GROUP_ID = 'NIGHTLY'") Select CInt(r("QUERY_ID")))
        Dim log As DataTable = ws.GetQueryGroupLogInfo("NIGHTLY", "c").Tables("QUERYGROUPLOGINFO")
        Assert.Equal({"1:CubeFirst:", "2:CubeSecond:"}, From r As DataRow In log.Rows Select r("RUN_ORDINAL") & ":" & r("QUERY_NAME") & ":" & r("STATUS").ToString)

        ' A run exports each query; a query deleted since it joined the group ends in ERRORS.
        Assert.Equal("2", S.Fields(ws.RunQueryGroup("NIGHTLY", "c"))(1))
        log = ws.GetQueryGroupLogInfo("NIGHTLY", "c").Tables(0)
        Assert.Equal({"FINISHED:2", "FINISHED:2"}, From r As DataRow In log.Rows Select r("STATUS") & ":" & r("NUMROWS"))
        Assert.Equal(S.Home & "/Queries/CubeSecond.XML", log.Rows(1)("LOCATION"))
        Dim gone As Integer = SaveQueryOn(world, "CubeGone")
        ws.AddQueryToGroup(gone, "NIGHTLY", "c")
        ws.DeleteQuery(gone, S.Home & "/Queries/CubeGone.XML", "c")
        Assert.Equal("1", S.Fields(ws.RunQueryGroupQueryOnly("NIGHTLY", CStr(gone), "c"))(1))
        Dim last As DataRow = ws.GetQueryGroupLogInfo("NIGHTLY", "c").Tables(0).Rows(2)
        Assert.Equal("ERRORS", last("STATUS"))
        Assert.Contains(CStr(gone), CStr(last("LOGENTRY")))

        Assert.Equal(Parsers.ReturnTypes.OK, New Parsers.GetBooleanResponse(ws.RemoveQueryFromGroup(first, "NIGHTLY", "c"), S.Sep).ReturnType)
        Assert.Equal({second, gone}, From r As DataRow In ws.GetQueryGroupLogInfo("NIGHTLY", "c").Tables(0).Rows Select CInt(r("QUERY_ID")))
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.GetBooleanResponse(ws.RemoveQueryFromGroup(first, "NIGHTLY", "c"), S.Sep).ReturnType)
    End Sub

    <Fact>
    Public Sub Datasets_SavedThenFoundByIdWithTheirDescriptionAndOwner()
        Dim ws = S.Proxy()
        Dim id As Integer = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID
        Dim datasetPath As String = S.Home & "\SPDatasets\admin\Stock levels.XML"
        Assert.Equal("[OK]", ws.SaveDataset(id, datasetPath, "<DatasetDocument/>", False, "Stock by plant", "MsOffice", S.AdminId, "12/15/2026", "c"))
        Dim found As String = New Parsers.GetDatasetPath(ws.GetDatasetPath(id, "c"), S.Sep).DatasetPath
        Assert.Equal(S.Home & "/SPDatasets/admin/Stock levels.XML", found)
        Assert.Equal("<DatasetDocument/>", New Parsers.GetDataset(ws.GetDataset(found, False, "c"), S.Sep).DatasetXML)
        Assert.Equal("Stock by plant", New Parsers.GetDatasetDescription(ws.GetDatasetDescription(id, "c"), S.Sep).Description)
        Assert.Equal("admin", New Parsers.GetDatasetOwner(ws.GetDatasetOwner(id, "c"), S.Sep).Owner)
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.GetDatasetPath(ws.GetDatasetPath(-7, "c"), S.Sep).ReturnType)
    End Sub

    <Fact>
    Public Sub ApplicationDocs_AForecastIsReadSharedWithAUserAndUnshared()
        Dim ws = S.Proxy()
        Dim doc As Integer = S.AddDocument("APPLICATIONDOC", "/Applications/Forecast/Demand.XML", "Demand", S.AdminId)
        S.Exec("UPDATE OBJECTS SET APP_NAME = 'Forecast' WHERE OBJECT_ID = @p0", doc)
        Dim finn As Integer = NewUser("finn")
        Assert.Equal("<APPLICATIONDOC/>", New Parsers.GetApplicationDoc(ws.GetApplicationDoc(S.Home & "/Applications/Forecast/Demand.XML", False, "c"), S.Sep).ApplicationDocXML)
        Assert.Equal("admin", New Parsers.GetOwner(ws.GetApplicationDocOwner(doc, "Forecast", "c"), S.Sep).Owner)
        Assert.False(ws.IsApplicationDocShared(doc, finn, "c"))
        ws.SetApplicationDocShare(doc, finn, True, "c")
        Assert.True(ws.IsApplicationDocShared(doc, finn, "c"))
        Assert.Equal({"finn"}, Names(ws.GetUserRolesSharedWithApplicationDoc(doc, "Forecast", "c"), "APPLICATIONDOCSHARES", "USER_ROLE_NAME"))
        Assert.Equal({"Demand"}, Names(ws.GetApplicationDocSharesBySharedWith("finn", "Forecast", "c"), "APPLICATIONDOCSHARES", "NAME"))
        ws.SetApplicationDocShare(doc, finn, False, "c")
        Assert.False(ws.IsApplicationDocShared(doc, finn, "c"))
    End Sub

    <Fact>
    Public Sub Editors_SavedInAGroupSharedWithItsDesignerAndDeleted()
        Dim ws = S.Proxy()
        Dim gina As Integer = NewUser("gina"), hank As Integer = NewUser("hank")
        Dim id As Integer = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID
        Dim editorPath As String = ws.GetBlueSkyHome("c") & "\Applications\ControlCenter\Editors\Prices_" & id & ".xml"
        Assert.Equal("[OK]", ws.SaveEditor(id, editorPath, "<GenericTableEditorConfig/>", False, "Price list", gina, "12/15/2026", "Pricing", "c"))
        Assert.Contains("Pricing", ws.GetEditorGroupList("c"))
        Assert.Equal("TRUE", S.Fields(ws.SetEditorSharesForUser(id, gina, "c"))(1))
        Dim shares As DataTable = ws.GetEditorSharesBySharedWith("gina", "c").Tables("EDITORSHARES")
        Assert.Equal({id.ToString, "Price list", "Pricing"}, {shares.Rows(0)("EDITOR_ID").ToString, shares.Rows(0)("DESCRIPTION"), shares.Rows(0)("GROUP_NAME")})
        Dim found As String = New Parsers.GetPathFromObjectId(ws.GetEditorPath(id, "c"), S.Sep).ObjectPath
        Assert.Equal("<GenericTableEditorConfig/>", New Parsers.GetEditor(ws.GetEditor(found, False, "c"), S.Sep).EditorConfigXML)
        Assert.Contains("FALSE", ws.DoesUserHaveAccessToEditor(id, "hank", "c"))
        ws.SetEditorSharesForUsers(id, New Object() {gina, hank}, "c")
        Assert.Equal("[OK]" & S.Sep & "TRUE", ws.DoesUserHaveAccessToEditor(id, "hank", "c"))
        Assert.Equal("2", S.Fields(ws.DeleteEditorShareRecords(id, "c"))(1))
        Assert.Contains("FALSE", ws.DoesUserHaveAccessToEditor(id, "hank", "c"))
        Assert.Equal("1", S.Fields(ws.DeleteEditor(id, found, "c"))(1))
        Assert.False(File.Exists(found))
    End Sub

    <Fact>
    Public Sub PerformanceBooks_TabsReportsAttributesFilesAndFlashReports()
        Dim ws = S.Proxy()
        Dim book As Integer = S.AddDocument("PERFORMANCEBOOK", "/PerformanceBooks/Sales.XML", "Sales", S.AdminId)
        Assert.True(New Parsers.WritePerformanceBookFile(ws.WritePerformanceBookTabFile(book, "<tabs>1</tabs>", "c"), S.Sep).Value)
        Assert.Equal("<tabs>1</tabs>", New Parsers.GetPerformanceBooksTabs(ws.ReadPerformanceBookTabFile(book, "c"), S.Sep).TabsXML)
        Assert.Equal(1, New Parsers.UpdatePerformanceBookAttributes(ws.UpdatePerformanceBookAttributes(book, "Sales 2027", "Next year", "c"), S.Sep).RowsAffected)
        Assert.Equal("Sales 2027", New Parsers.GetPerformanceBookName(ws.GetPerformanceBookName(book, "c"), S.Sep).BookName)
        Dim books As DataTable = ws.GetPerformanceBooks("c").Tables("PERFORMANCEBOOKS")
        Assert.Equal("Next year", books.Select("PB_ID = " & book)(0)("PB_DESCRIPTION"))

        Dim location As String = S.Home & "\PerformanceBooks\Reports\Margin.xml"
        Dim report As Integer = New Parsers.CreatePerformanceBookReportRecord(ws.CreatePerformanceBookReportRecord("Margin", "Margin by line", location, "..\REPORTS\MARGIN.XML", S.AdminId, "12/15/2026", "c"), S.Sep).ReportId
        ws.WritePerformanceBookReportFile(report, "<report>margin</report>", "c")
        Assert.Equal("<report>margin</report>", New Parsers.GetPerformanceBookReport(ws.ReadPerformanceBookReportFile(report, "c"), S.Sep).ReportXML)
        ws.UpdatePerformanceBookReportAttributes(report, "Margins", "By line", "c")
        Dim reports As DataRow = ws.GetPerformanceBookReports("c").Tables("PERFORMANCEBOOKREPORTS").Select("RPT_ID = " & report)(0)
        Assert.Equal({"Margins", "By line", S.Home & "/PerformanceBooks/Reports/Margin.xml"}, {reports("RPT_NAME"), reports("RPT_DESCRIPTION"), reports("LOCATION")})
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.UpdatePerformanceBookAttributes(ws.UpdatePerformanceBookReportAttributes(book, "x", "y", "c"), S.Sep).ReturnType)

        ' An upload of the cube URL form, read back as the books read their data files.
        ws.FileUpload(S.Home & "\PerformanceBooks\UploadedFiles\prices.csv", Text.Encoding.GetEncoding("ISO-8859-1").GetBytes("Café;1"), "c")
        Assert.Equal("Café;1", ws.ReadFromTextFile(S.Home & "\PerformanceBooks\UploadedFiles\prices.csv", "ISO-8859-1", "c"))

        S.Exec("INSERT INTO FLASH_REPORTS (GROUP_NAME, GROUP_ORDINAL, USER_NAME, INDICATOR, DESCRIPTION, FROM_VALUE, TO_VALUE) VALUES" &
               " ('Sales', 2, 'admin', 40, 'Orders', '10', '12'), ('Stock', 1, 'admin', 20, 'On hand', '9', '7'), ('Sales', 2, 'other', 10, 'Hidden', '1', '0')")
        Assert.Equal({"Stock", "Sales"}, Names(ws.GetPortalFlashReportGroups("admin", "c"), "FLASHREPORTGROUPS", "GROUP_NAME"))
        Assert.Equal({"Orders"}, Names(ws.GetPortalFlashReportByGroupUser("Sales", "admin", "c"), "FLASHREPORT", "DESCRIPTION"))
    End Sub

    <Fact>
    Public Sub Profiles_GivenThroughARoleFilterTheUsersRowsAndTheBooksFilters()
        Dim ws = S.Proxy()
        Dim ivan As Integer = NewUser("ivan"), role As Integer = NewRole("East")
        S.Exec("INSERT INTO USER_ROLES VALUES (@p0, @p1)", ivan, role)
        Dim world As Integer = SaveWorldOn("Regions", "SqlLite", "none.db")
        Dim east As Integer = CInt(S.Exec("INSERT INTO PROFILES (PROFILE_NAME, WORLD_ID, TABLE_NAME, TABLE_ALIAS, COLUMN_NAME, OPERATOR, VALUE1) VALUES" &
                                          " ('East only', @p0, 'SALES', 'T1', 'REGION', 'IN LIST', '''EAST'',''NORTH'''); SELECT last_insert_rowid()", world))
        Dim big As Integer = CInt(S.Exec("INSERT INTO PROFILES (PROFILE_NAME, WORLD_ID, COLUMN_NAME, OPERATOR, VALUE1, VALUE2) VALUES" &
                                         " ('Mid size', @p0, 'QTY', 'BETWEEN', '5', '50'); SELECT last_insert_rowid()", world))
        S.Exec("INSERT INTO PROFILE_MEMBERS (PROFILE_ID, ROLE_ID) VALUES (@p0, @p1)", east, role)
        Dim mine As DataTable = ws.GetProfilesForUser(ivan, "c").Tables("PROFILES")
        Assert.Equal({"East only:T1:REGION"}, From r As DataRow In mine.Rows Select r("PROFILE_NAME") & ":" & r("TABLE_ALIAS") & ":" & r("COLUMN_NAME"))
        Assert.Equal("BETWEEN", ws.GetProfileById(big, "c").Tables("PROFILES").Rows(0)("OPERATOR"))
        Assert.Contains("Mid size", Names(ws.GetProfiles("c"), "PROFILES", "PROFILE_NAME"))
        Assert.Equal("Regions", ws.GetProfilesView("c").Tables(0).Select("PROFILE_ID = " & east)(0)("WORLD_NAME"))

        Dim book As Integer = S.AddDocument("PERFORMANCEBOOK", "/PerformanceBooks/Regions.XML", "Regions", S.AdminId)
        Assert.Equal({"East only", "Mid size"}, Names(ws.SetPerformanceBookProfiles(book, New Object() {east, big}, "c"), "PROFILES", "PROFILE_NAME"))
        ws.SetPerformanceBookProfiles(book, New Object() {big}, "c")
        Assert.Equal({"Mid size"}, Names(ws.GetProfilesForPerformanceBook(book, "c"), "PROFILES", "PROFILE_NAME"))

        ' A book's data file, as the designer's export writes it, comes to the user with the records the profile lets through.
        Directory.CreateDirectory(S.Home & "/PerformanceBooks/DataSets")
        File.WriteAllText(S.Home & "/PerformanceBooks/DataSets/Regions.XML", "<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & vbCrLf & "<dataset>" &
            "<record><REGION>EAST</REGION><QTY>4</QTY></record><record><REGION>WEST</REGION><QTY>9</QTY></record><record><REGION>NORTH</REGION><QTY>1</QTY></record></dataset>")
        Dim data As String = ws.GetProfiledXMLData(S.Home & "\PerformanceBooks\DataSets\Regions.XML", ivan, "c")
        Assert.Equal({"EAST", "NORTH"}, DataSetFromXml(data).Tables("record").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("REGION"))))
        Assert.Equal(3, DataSetFromXml(ws.GetProfiledXMLData(S.Home & "\PerformanceBooks\DataSets\Regions.XML", S.AdminId, "c")).Tables("record").Rows.Count)
    End Sub

    Private Shared Function DataSetFromXml(ByVal xml As String) As DataSet
        Dim ds As New DataSet
        ds.ReadXml(New StringReader(xml))
        Return ds
    End Function

    <Fact>
    Public Sub Roles_WorldsQueriesAndBooksGivenToARoleAreListedAndTakenBack()
        Dim ws = S.Proxy()
        Dim role As Integer = NewRole("Planners")
        Assert.Equal(role, New Parsers.GetObjectId(ws.GetRoleId("Planners", "c"), S.Sep).ID)
        Assert.Equal(role, CInt(ws.GetRoleByName("Planners", "c").Tables("ROLES").Rows(0)("ROLE_ID")))
        Assert.True(role > 100000, "role ids are numbered apart from user ids")
        Dim world As Integer = SaveWorldOn("Plans", "SqlLite", "none.db")
        Dim query As Integer = SaveQueryOn(world, "PlansQuery")
        Dim book As Integer = S.AddDocument("PERFORMANCEBOOK", "/PerformanceBooks/Plans.XML", "Plans", S.AdminId)
        Assert.True(New Parsers.AddWorldToRole(ws.AddWorldToRole(world, role, "c"), S.Sep).Value)
        ' 041's role assignment window sets a document's roles at once; the designers add the administrators' role.
        Assert.Equal({"Planners"}, Names(ws.SetQueryRoles(query, New Object() {role, -3}, "c"), "ROLES", "ROLE_NAME"))
        ws.AddPerformanceBookToRole(book, role, "c")
        Assert.Equal({"Planners"}, Names(ws.GetRolesForWorld(world, "c"), "ROLES", "ROLE_NAME"))
        Assert.Equal({"Planners"}, Names(ws.GetRolesForQuery(query, "c"), "ROLES", "ROLE_NAME"))
        Assert.Equal({"Planners"}, Names(ws.GetRolesForPerformanceBook(book, "c"), "ROLES", "ROLE_NAME"))
        Assert.Empty(Names(ws.SetPerformanceBookRoles(book, New Object() {}, "c"), "ROLES", "ROLE_NAME"))
        Assert.True(New Parsers.DeleteSecurityObject(ws.RemoveWorldFromRole(world, role, "c"), S.Sep).Value)
        Assert.Empty(Names(ws.GetRolesForWorld(world, "c"), "ROLES", "ROLE_NAME"))
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.AddWorldToRole(ws.AddWorldToRole(world, -3, "c"), S.Sep).ReturnType)
    End Sub

    <Fact>
    Public Sub Security_ObjectsListedAndAccessRightsFromTheRolesAnObjectIsGivenTo()
        Dim ws = S.Proxy()
        Dim jack As Integer = NewUser("jack"), kate As Integer = NewUser("kate")
        Dim designers As Integer = NewRole("Designers", "0, -1, -1"), viewers As Integer = NewRole("Viewers", "0, 0, -1")
        S.Exec("INSERT INTO USER_ROLES VALUES (@p0, @p1), (@p2, @p3)", jack, designers, kate, viewers)
        Dim query As Integer = SaveQueryOn(SaveWorldOn("Secure", "SqlLite", "none.db"), "Secured")
        Assert.Equal("NONE", ws.GetUserAccessRightsToObject(query, jack, "QUERY", "c"))
        ws.AddQueryToRole(query, designers, "c")
        ws.AddQueryToRole(query, viewers, "c")
        Assert.Equal({"DESIGNER", "USER", "ADMINISTRATOR"}, {ws.GetUserAccessRightsToObject(query, jack, "QUERY", "c"),
                     ws.GetUserAccessRightsToObject(query, kate, "QUERY", "c"), ws.GetUserAccessRightsToObject(query, S.AdminId, "QUERY", "c")})
        Dim list As DataTable = ws.GetSecurityObjectsList("c").Tables("SecurityObjects")
        Assert.Equal("ROLE", list.Select("OBJECT_NAME = 'Designers'")(0)("OBJECT_TYPE"))
        Assert.Equal(jack, CInt(list.Select("OBJECT_NAME = 'jack'")(0)("OBJECT_ID")))
    End Sub

    <Fact>
    Public Sub Shares_EveryKindSharedWithUsersAndRolesByIdAndTheLatestSharedWorkbooks()
        Dim ws = S.Proxy()
        Dim lena As Integer = NewUser("lena"), mona As Integer = NewUser("mona"), role As Integer = NewRole("Analysts")
        S.Exec("INSERT INTO USER_ROLES VALUES (@p0, @p1)", mona, role)
        Dim workbook As Integer = S.AddDocument("OLAPREPORT", "/BlueSkyReports/Olap/admin/Margins.XML", "Margins", S.AdminId)
        Dim dataset As Integer = S.AddDocument("DATASET", "/SPDatasets/admin/Margins.XML", "MarginSet", S.AdminId)
        ' Each kind the share dialog shares, by user-or-role ids, read back as the dialog lists it.
        For Each kind As String In {"Alert", "Dataset", "Editor", "Dashboard", "Widget", "ApplicationDoc"}
            Dim id As Integer = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID
            Assert.Equal("2", S.Fields(CStr(CallByName(ws, "Set" & kind & "SharesForUsers", CallType.Method, id, New Object() {lena, role}, "c")))(1))
            Dim list As DataTable = If(kind = "ApplicationDoc", ws.GetUserRolesSharedWithApplicationDoc(id, "App", "c"),
                                       CType(CallByName(ws, "GetUserRolesSharedWith" & kind, CallType.Method, id, "c"), DataSet)).Tables(0)
            Assert.Equal(kind.ToUpper & "SHARES", list.TableName)
            Assert.Equal({"Analysts:" & role, "lena:" & lena}, From r As DataRow In list.Rows Select r("USER_ROLE_NAME") & ":" & r("USER_ROLE_ID"))
        Next
        ' The share dialog's ids of a workbook and a dataset: their user is listed, by name or through a role.
        ws.SetAlertSharesForUsers(workbook, New Object() {S.AdminId, role}, "c")
        ws.SetDatasetSharesForUsers(dataset, New Object() {lena}, "c")
        Assert.Equal({"Margins"}, Names(ws.GetOlapReportSharesBySharedWith("mona", "c"), "OLAPREPORTSHARES", "NAME"))
        Assert.Equal({"MarginSet"}, Names(ws.GetDatasetSharesBySharedWith("lena", "c"), "DATASETSHARES", "NAME"))
        ' The workbook's share window names its users.
        ws.SetShareForUsers(workbook, "admin", {"lena", "mona"}, "c")
        Assert.Equal({"lena", "mona"}, Names(ws.GetOlapReportSharedWithUsers(workbook, "admin", "c"), "OLAPREPORTSHAREDWITHUSERS", "SHARE_WITH"))

        Assert.Equal("1", S.Fields(ws.AddLatestSharedWorkbook(workbook, {"lena"}, "c"))(1))
        Dim latest As DataTable = ws.GetLatestSharedWorkbooks(lena, "c").Tables("LATESTSHARES")
        Assert.Equal("Margins", latest.Rows(0)("RPT_NAME"))
        Assert.Equal(Now.ToString("yyyyMMdd"), latest.Rows(0)("SHARED_ON").ToString.Substring(0, 8))
        S.Exec("INSERT INTO LATEST_SHARES VALUES (-1, 'lena', '20200101000000')")
        Assert.True(ws.CleanUpLatestShares("c"))
        Assert.Equal(1L, S.Exec("SELECT COUNT(*) FROM LATEST_SHARES WHERE USER_NAME = 'lena'"))
    End Sub

    <Fact>
    Public Sub Alerts_SavedAndReadBackOnTheirWorkbook()
        Dim ws = S.Proxy()
        Dim workbook As Integer = S.AddDocument("OLAPREPORT", "/BlueSkyReports/Olap/admin/LowStock.XML", "LowStock", S.AdminId)
        Assert.Empty(ws.GetAlertRecord(workbook, "c").Tables("ALERT").Rows)
        Assert.Equal("TRUE", S.Fields(ws.SaveAlert(workbook, "Low stock", "Below minimum", "Y", "N", "Y", 2, "Stock", "c"))(1))
        ws.SaveAlert(workbook, "Low stock", "Below reorder point", "Y", "N", "N", 3, "Stock", "c")
        Dim alert As DataRow = ws.GetAlertRecord(workbook, "c").Tables("ALERT").Rows(0)
        Assert.Equal({"Low stock", "Below reorder point", "Y", "N", "N", "3", "Stock"},
                     {alert("ALERT_NAME"), alert("ALERT_TEXT"), alert("EMAIL_FLAG"), alert("SHOW_ON_STARTPAGE"), alert("ENABLED"), alert("CATEGORY").ToString, alert("CATEGORY_NAME")})
    End Sub

    <Fact>
    Public Sub Mail_SentThroughTheConfiguredSmtpServer()
        Dim ws = S.Proxy()
        Using smtp As New SmtpSink(S.SmtpPort)
            Assert.Equal("TRUE", S.Fields(ws.sysSendEmail("nora@example.com, otto@example.com", "", "", "New shared workbook", "Margins is shared with you", False, "c"))(1))
            Dim mail As String = smtp.MailTo("nora@example.com")
            Assert.Contains("otto@example.com", mail)
            Assert.Contains("Subject: New shared workbook", mail)
            Assert.Contains("Margins is shared with you", mail)
        End Using
        Assert.StartsWith("[ERROR]", ws.sysSendEmail("nora@example.com", "", "", "x", "y", False, "c"))
    End Sub

    <Fact>
    Public Sub Statistics_AWorkbookRunIsLogged()
        S.Proxy().UpdateOlapWorkbookStatsPostRun(4711, "Margins", S.AdminId, "admin", 120, 9, 2048, 8192, "c")
        Assert.Equal("120|9|2048|8192", S.Exec("SELECT GROUP_CONCAT(EVENT_NUM_VALUE, '|') FROM STATS_LOG WHERE OBJECT_ID = 4711 AND TRIGGERED_BY = 'admin'"))
    End Sub

    <Fact>
    Public Sub Groups_AGroupComesWithItsValuesOrAsAnEmptyDataset()
        S.Exec("INSERT INTO BLUESKY_GROUPS (GROUP_ID, GROUP_NAME, GROUP_DESC, KEYFIELD_NAME, IS_PUBLIC) VALUES (77, 'Regions', 'Sales regions', 'STATE', 'Y')")
        S.Exec("INSERT INTO BLUESKY_GROUP_VALUES VALUES (77, 'NY', 'East', NULL, NULL), (77, 'CA', 'West', NULL, NULL)")
        Dim ds As DataSet = S.Proxy().GetBlueSkyGroup(77, "c")
        Assert.Equal("Regions", ds.Tables("GROUP").Rows(0)("GROUP_NAME"))
        Assert.Equal({"NY=East", "CA=West"}, From r As DataRow In ds.Tables("GROUPVALUES").Rows Select r("KEY_VALUE") & "=" & r("GROUP1_VALUE"))
        Assert.Equal("EMPTYDATASET", S.Proxy().GetBlueSkyGroup(78, "c").Tables(0).TableName)
    End Sub

End Class
