' Stand-in for the LanreVex web service, the explorer's methods (041 BlueSkyOpenSaveForm and the designers): the
' document folders per area under the data folder (World, Queries, PerformanceBooks, Reports, Files,
' BlueSkyReports\Olap\<owner> for the OLAP reports, where the shared-workbook lists look for them, MSOfficeQueries\<owner>,
' ...), the documents' ids, owners and sources in the store, worlds and queries, shares, descriptions, world versions and
' the KPI spreadsheet package. The program's own code does its part of the work: 041's BlueSkyDirectory builds the
' trees, 041's SolreVio compresses, 006's VersioningGroup keeps the versions.
Imports System.IO.Compression
Imports System.Web.Services

Partial Public Class LanreVexWebServices

#Region "Directory trees and folders"

    ''' <summary>The tree of folders and files under a folder, as 041's BlueSkyDirectory builds and serializes it.</summary>
    Private Function Tree(ByVal folder As String, ByVal Compressed As Boolean) As String
        Directory.CreateDirectory(folder)
        Dim dir As New NorteVo.BlueSkyDirectory
        Return Ok(dir.SerializeToXMLText(dir.GetDirectoryTreeNodesAndFiles(folder), Compressed))
    End Function

    <WebMethod()>
    Public Function GetDirectoryTree(ByVal Type As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return Tree(Full(Type), Compressed)
    End Function

    <WebMethod()>
    Public Function GetOlapReportsDirectoryTree(ByVal Owner As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return Tree(Full("BlueSkyReports/Olap/" & Owner), Compressed)
    End Function

    <WebMethod()>
    Public Function GetMSOfficeQueriesDirectoryTree(ByVal Owner As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return Tree(Full("MSOfficeQueries/" & Owner), Compressed)
    End Function

    <WebMethod()>
    Public Function sysGetDirectoryTree(ByVal ThePath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return Tree(Full(ThePath), Compressed)
    End Function

    ''' <summary>Parsers.CreateFolder and DeleteFolder want "[OK]" alone.</summary>
    Private Function MakeFolder(ByVal folder As String) As String
        Try
            Directory.CreateDirectory(Full(folder))
            Return Ok()
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    ''' <summary>Removes an empty folder; a folder that still holds documents stays.</summary>
    Private Function DropFolder(ByVal folder As String) As String
        Try
            Directory.Delete(Full(folder), False)
            Return Ok()
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    <WebMethod()>
    Public Function CreateFolder(ByVal Type As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String) As String
        Return MakeFolder(Type & "/" & BaseRelativePath & "/" & FolderName)
    End Function

    <WebMethod()>
    Public Function CreateFolderInOlapReports(ByVal Owner As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String) As String
        Return MakeFolder("BlueSkyReports/Olap/" & Owner & "/" & BaseRelativePath & "/" & FolderName)
    End Function

    <WebMethod()>
    Public Function CreateFolderInMSOfficeQueries(ByVal Owner As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String) As String
        Return MakeFolder("MSOfficeQueries/" & Owner & "/" & BaseRelativePath & "/" & FolderName)
    End Function

    <WebMethod()>
    Public Function sysCreateFolder(ByVal BasePath As String, ByVal FolderName As String, ByVal cert As String) As String
        Return MakeFolder(BasePath & "/" & FolderName)
    End Function

    <WebMethod()>
    Public Function RemoveFolder(ByVal Type As String, ByVal RelativeFolderToRemove As String, ByVal cert As String) As String
        Return DropFolder(Type & "/" & RelativeFolderToRemove)
    End Function

    <WebMethod()>
    Public Function RemoveFolderInOlapReports(ByVal Owner As String, ByVal RelativeFolderToRemove As String, ByVal cert As String) As String
        Return DropFolder("BlueSkyReports/Olap/" & Owner & "/" & RelativeFolderToRemove)
    End Function

    <WebMethod()>
    Public Function RemoveFolderInMSOfficeQueries(ByVal Owner As String, ByVal RelativeFolderToRemove As String, ByVal cert As String) As String
        Return DropFolder("MSOfficeQueries/" & Owner & "/" & RelativeFolderToRemove)
    End Function

    <WebMethod()>
    Public Function sysRemoveFolder(ByVal BasePath As String, ByVal FolderToRemove As String, ByVal cert As String) As String
        Return DropFolder(BasePath & "/" & FolderToRemove)
    End Function

    <WebMethod()>
    Public Function DoesFileExist(ByVal FullFilePath As String, ByVal cert As String) As String
        Return Ok(If(File.Exists(Full(FullFilePath)), "TRUE", "FALSE"))
    End Function

#End Region

#Region "Documents: save, read, ids, move, delete"

    ''' <summary>Writes a document's file and records its id, type, path, name, owner and source. A path already recorded keeps
    ''' its id; a new path takes the id given unless another document holds it (a new id then: the callers read it back
    ''' with Get...IdFromPath and save again under it).</summary>
    Private Function SaveDocument(ByVal objectType As String, ByVal id As Integer, ByVal docPath As String, ByVal xml As String, ByVal Compressed As Boolean,
                                  ByVal name As String, ByVal description As String, ByVal userId As Integer, ByVal createdDate As String,
                                  Optional ByVal sourceId As Integer = 0, Optional ByVal sourceType As String = Nothing) As String
        Try
            If Compressed Then xml = New NorteVo.SolreVio(NorteVo.SolreVio.CompressionTypes.GZip).DecompressString(xml)
            Dim target As String = Full(docPath)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.WriteAllText(target, xml)
            Dim known As Integer = ObjectId(docPath)
            If known >= 0 Then
                id = known
            Else
                If id <= 0 OrElse Scalar("SELECT COUNT(*) FROM OBJECTS WHERE OBJECT_ID = @p0", id) > 0 Then id = NewId()
                Exec("INSERT INTO OBJECTS (OBJECT_ID, OBJECT_TYPE, PATH, OWNER_ID, CREATED_DATE) VALUES (@p0, @p1, @p2, @p3, @p4)", id, objectType, Rel(docPath), userId, createdDate)
            End If
            Exec("UPDATE OBJECTS SET NAME = @p1, DESCRIPTION = @p2, SOURCE_ID = @p3, SOURCE_TYPE = @p4, MODIFIED_DATE = @p5 WHERE OBJECT_ID = @p0",
                 id, name, description, sourceId, sourceType, Now.ToString("s"))
            Return Ok()
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    Private Function ReadDocument(ByVal docPath As String, ByVal Compressed As Boolean) As String
        If Not File.Exists(Full(docPath)) Then Return Err("No document at " & docPath)
        Dim xml As String = File.ReadAllText(Full(docPath))
        Return Ok(If(Compressed, New NorteVo.SolreVio(NorteVo.SolreVio.CompressionTypes.GZip).CompressString(xml), xml))
    End Function

    Private Function IdReply(ByVal docPath As String) As String
        Dim id As Integer = ObjectId(docPath)
        If id < 0 Then Return Err("No document recorded at " & docPath)
        Return Ok(CStr(id))
    End Function

    ''' <summary>Moves a document's file to a new full path and records it there (Parsers.MoveObject).</summary>
    Private Function MoveDocument(ByVal id As Integer, ByVal source As String, ByVal destination As String) As String
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(Full(destination)))
            File.Move(Full(source), Full(destination))
            Exec("UPDATE OBJECTS SET PATH = @p1 WHERE OBJECT_ID = @p0", id, Rel(destination))
            Return Ok("TRUE")
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    ''' <summary>Deletes a document's file and its records; the reply counts the records (Parsers.DeleteObject).</summary>
    Private Function DeleteDocument(ByVal id As Integer, ByVal docPath As String) As String
        Try
            If docPath Is Nothing Then docPath = CStr(Scalar("SELECT PATH FROM OBJECTS WHERE OBJECT_ID = @p0", id))
            If docPath Is Nothing Then Return Err("No document with id " & id)
            If File.Exists(Full(docPath)) Then File.Delete(Full(docPath))
            Exec("DELETE FROM SHARES WHERE OBJECT_ID = @p0", id)
            Exec("DELETE FROM OBJECT_ROLES WHERE OBJECT_ID = @p0", id)
            Return Ok(CStr(Exec("DELETE FROM OBJECTS WHERE OBJECT_ID = @p0", id)))
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    <WebMethod()>
    Public Function SaveWorld(ByVal WorldId As Integer, ByVal WorldPath As String, ByVal WorldXML As String, ByVal Compressed As Boolean, ByVal WorldName As String,
                              ByVal WorldDescription As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String) As String
        Return SaveDocument("WORLD", WorldId, WorldPath, WorldXML, Compressed, WorldName, WorldDescription, UserId, CreatedDate)
    End Function

    <WebMethod()>
    Public Function GetWorld(ByVal WorldPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return ReadDocument(WorldPath, Compressed)
    End Function

    <WebMethod()>
    Public Function SaveQuery(ByVal QueryId As Integer, ByVal SourceId As Integer, ByVal SourceType As String, ByVal QueryPath As String, ByVal QueryXML As String,
                              ByVal Compressed As Boolean, ByVal QueryName As String, ByVal QueryDescription As String, ByVal UserId As Integer,
                              ByVal CreatedDate As String, ByVal cert As String) As String
        Return SaveDocument("QUERY", QueryId, QueryPath, QueryXML, Compressed, QueryName, QueryDescription, UserId, CreatedDate, SourceId, SourceType)
    End Function

    <WebMethod()>
    Public Function GetQuery(ByVal QueryPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return ReadDocument(QueryPath, Compressed)
    End Function

    <WebMethod()>
    Public Function GetWorldIdFromPath(ByVal WorldPath As String, ByVal cert As String) As String
        Return IdReply(WorldPath)
    End Function

    <WebMethod()>
    Public Function GetQueryIdFromPath(ByVal QueryPath As String, ByVal cert As String) As String
        Return IdReply(QueryPath)
    End Function

    <WebMethod()>
    Public Function GetOlapReportIdFromPath(ByVal ReportPath As String, ByVal cert As String) As String
        Return IdReply(ReportPath)
    End Function

    <WebMethod()>
    Public Function GetDatasetIdFromPath(ByVal DatasetPath As String, ByVal cert As String) As String
        Return IdReply(DatasetPath)
    End Function

    <WebMethod()>
    Public Function GetPerformanceBookIdFromPath(ByVal PBPath As String, ByVal cert As String) As String
        Return IdReply(PBPath)
    End Function

    <WebMethod()>
    Public Function GetPerformanceBookReportIdFromPath(ByVal ReportPath As String, ByVal cert As String) As String
        Return IdReply(ReportPath)
    End Function

    <WebMethod()>
    Public Function GetApplicationDocIdFromPath(ByVal DocumentPath As String, ByVal cert As String) As String
        Return IdReply(DocumentPath)
    End Function

    <WebMethod()>
    Public Function MoveWorld(ByVal WorldId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
        Return MoveDocument(WorldId, SourcePath, DestinationPath)
    End Function

    <WebMethod()>
    Public Function MoveQuery(ByVal QueryId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
        Return MoveDocument(QueryId, SourcePath, DestinationPath)
    End Function

    <WebMethod()>
    Public Function MoveOlapReport(ByVal ReportId As Integer, ByVal Owner As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
        Return MoveDocument(ReportId, SourcePath, DestinationPath)
    End Function

    <WebMethod()>
    Public Function MoveDataset(ByVal DatasetId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
        Return MoveDocument(DatasetId, SourcePath, DestinationPath)
    End Function

    <WebMethod()>
    Public Function MoveApplicationDoc(ByVal DocumentId As Integer, ByVal AppName As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
        Return MoveDocument(DocumentId, SourcePath, DestinationPath)
    End Function

    <WebMethod()>
    Public Function DeleteApplicationDoc(ByVal DocumentId As Integer, ByVal AppName As String, ByVal DocumentPath As String, ByVal cert As String) As String
        Return DeleteDocument(DocumentId, DocumentPath)
    End Function

    <WebMethod()>
    Public Function DeleteWorld(ByVal WorldId As Integer, ByVal WorldPath As String, ByVal cert As String) As String
        Return DeleteDocument(WorldId, WorldPath)
    End Function

    <WebMethod()>
    Public Function DeleteQuery(ByVal QueryId As Integer, ByVal QueryPath As String, ByVal cert As String) As String
        Return DeleteDocument(QueryId, QueryPath)
    End Function

    ''' <summary>A workbook saved by its owner (a user name) into the OLAP reports area.</summary>
    <WebMethod()>
    Public Function SaveOlapReport(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal ReportXML As String, ByVal Compressed As Boolean, ByVal ReportName As String,
                                   ByVal ReportDescription As String, ByVal Owner As String, ByVal cert As String) As String
        Dim ownerId As Object = Scalar("SELECT USER_ID FROM USERS WHERE USER_NAME = @p0", Owner)
        If ownerId Is Nothing Then Return Err("No user " & Owner)
        Return SaveDocument("OLAPREPORT", ReportId, ReportPath, ReportXML, Compressed, ReportName, ReportDescription, CInt(ownerId), Now.ToString("s"))
    End Function

    <WebMethod()>
    Public Function GetOlapReport(ByVal ReportPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return ReadDocument(ReportPath, Compressed)
    End Function

    <WebMethod()>
    Public Function DeleteOlapReport(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal Owner As String, ByVal cert As String) As String
        Return DeleteDocument(ReportId, ReportPath)
    End Function

    <WebMethod()>
    Public Function DeleteDataset(ByVal DatasetId As Integer, ByVal DatasetPath As String, ByVal cert As String) As String
        Return DeleteDocument(DatasetId, DatasetPath)
    End Function

    <WebMethod()>
    Public Function DeletePerformanceBook(ByVal PerformanceBookId As Integer, ByVal cert As String) As String
        Return DeleteDocument(PerformanceBookId, Nothing)
    End Function

    <WebMethod()>
    Public Function DeletePerformanceBookReport(ByVal ReportId As Integer, ByVal cert As String) As String
        Return DeleteDocument(ReportId, Nothing)
    End Function

    <WebMethod()>
    Public Function RemoveUploadedFile(ByVal FilePath As String, ByVal cert As String) As String
        Dim id As Integer = ObjectId(FilePath)
        If id >= 0 Then Return DeleteDocument(id, FilePath)
        If Not File.Exists(Full(FilePath)) Then Return Err("No file at " & FilePath)
        File.Delete(Full(FilePath))
        Return Ok("0")
    End Function

    ''' <summary>The queries built on a world (or other source): a "[OK]" line, then one line a query of
    ''' id, source id, source type, name, description and full path, lines split by the line separator.</summary>
    <WebMethod()>
    Public Function GetQueriesBasedOnSource(ByVal SourceId As Integer, ByVal SourceType As String, ByVal cert As String) As String
        Dim dt As DataTable = Rows("QUERIES", "SELECT OBJECT_ID, SOURCE_ID, SOURCE_TYPE, NAME, DESCRIPTION, PATH FROM OBJECTS WHERE OBJECT_TYPE = 'QUERY'" &
            " AND SOURCE_ID = @p0 AND UPPER(SOURCE_TYPE) = UPPER(@p1) ORDER BY OBJECT_ID", SourceId, SourceType).Tables(0)
        Dim lines As New List(Of String) From {"[OK]"}
        For Each r As DataRow In dt.Rows
            lines.Add(String.Join(Sep(), r(0), r(1), r(2), r(3), r(4), Full(CStr(r(5)))))
        Next
        Return String.Join(Setting("LineSeparator"), lines)
    End Function

#End Region

#Region "Shares, descriptions, recent workbooks, KPI package"

    ''' <summary>The documents of a type shared with a user, by name or through a role, each once (the explorer keys them by
    ''' LOCATION: the home and the document's path in the backslash form from which the shared lists cut the home's area).</summary>
    Private Function Shares(ByVal tableName As String, ByVal objectType As String, ByVal user As String, Optional ByVal appName As String = Nothing,
                            Optional ByVal idColumn As String = "ID") As DataSet
        Return Rows(tableName, "SELECT DISTINCT O.OBJECT_ID AS " & idColumn & ", O.NAME, O.DESCRIPTION, O.GROUP_NAME, U.USER_NAME AS OWNER, @p2 || REPLACE(O.PATH, '/', '\') AS LOCATION" &
            " FROM SHARES S JOIN OBJECTS O ON O.OBJECT_ID = S.OBJECT_ID LEFT JOIN USERS U ON U.USER_ID = O.OWNER_ID WHERE O.OBJECT_TYPE = @p1" &
            " AND " & SharedWithUser & " AND (@p3 IS NULL OR S.APP_NAME = @p3) ORDER BY O.NAME", user, objectType, Home(), appName)
    End Function

    <WebMethod()>
    Public Function GetOlapReportSharesBySharedWith(ByVal SharedWith As String, ByVal cert As String) As DataSet
        Return Shares("OLAPREPORTSHARES", "OLAPREPORT", SharedWith)
    End Function

    <WebMethod()>
    Public Function GetDatasetSharesBySharedWith(ByVal SharedWith As String, ByVal cert As String) As DataSet
        Return Shares("DATASETSHARES", "DATASET", SharedWith)
    End Function

    <WebMethod()>
    Public Function GetApplicationDocSharesBySharedWith(ByVal SharedWith As String, ByVal AppName As String, ByVal cert As String) As DataSet
        Return Shares("APPLICATIONDOCSHARES", "APPLICATIONDOC", SharedWith, AppName)
    End Function

    ''' <summary>The descriptions of the documents of an area: of one owner's folder for OlapReports and MSOfficeQueries,
    ''' of Applications\<name> for "APP:<name>".</summary>
    <WebMethod()>
    Public Function GetMetadataDescriptions(ByVal Area As String, ByVal Owner As String, ByVal cert As String) As DataSet
        Dim folder As String = Rel(If(Area = "OlapReports", "BlueSkyReports/Olap/" & Owner, If(Area = "MSOfficeQueries", Area & "/" & Owner, If(Area.StartsWith("APP:"), "Applications/" & Area.Substring(4), Area))))
        Return Rows("METADATA", "SELECT OBJECT_ID AS ID, NAME, DESCRIPTION, @p1 || PATH AS LOCATION FROM OBJECTS WHERE PATH LIKE @p0 || '/%' ORDER BY PATH", folder, Home())
    End Function

    ''' <summary>The workbooks most recently shared with the user (AddLatestSharedWorkbook), newest first.</summary>
    <WebMethod()>
    Public Function GetLatestSharedWorkbooks(ByVal UserId As Integer, ByVal cert As String) As DataSet
        Return Rows("LATESTSHARES", "SELECT O.OBJECT_ID AS RPT_ID, O.NAME AS RPT_NAME, U.USER_NAME AS OWNER, @p1 || O.PATH AS LOCATION," &
            " CAST(L.SHARED_ON AS INTEGER) AS SHARED_ON, O.DESCRIPTION AS RPT_DESCRIPTION FROM LATEST_SHARES L JOIN OBJECTS O ON O.OBJECT_ID = L.REPORT_ID" &
            " LEFT JOIN USERS U ON U.USER_ID = O.OWNER_ID WHERE L.USER_NAME = (SELECT USER_NAME FROM USERS WHERE USER_ID = @p0)" &
            " ORDER BY L.SHARED_ON DESC LIMIT " & LatestSharesKept, UserId, Home())
    End Function

    ''' <summary>The user's KPI spreadsheets (KPISpreadsheets\<user> under the data folder) as a Base64 zip, or "[NONE]".</summary>
    <WebMethod()>
    Public Function GetKPISpreadsheetPackage(ByVal UserId As Integer, ByVal UserName As String, ByVal cert As String) As String
        Dim folder As String = Full("KPISpreadsheets/" & UserName)
        If Not Directory.Exists(folder) OrElse Directory.GetFiles(folder, "*", SearchOption.AllDirectories).Length = 0 Then Return "[NONE]"
        Using ms As New MemoryStream
            Using zip As New ZipArchive(ms, ZipArchiveMode.Create, True)
                For Each f As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
                    zip.CreateEntryFromFile(f, f.Substring(folder.Length + 1))
                Next
            End Using
            Return Convert.ToBase64String(ms.ToArray)
        End Using
    End Function

#End Region

#Region "World versions"

    ''' <summary>006's versioning group of a document type, under Versions\<type>\ in the data folder; a document's versions are the group named by its path.</summary>
    Private Function Versions(ByVal ObjectFilePath As String, ByVal ObjectType As String) As VersionManager.Versioning.VersioningGroup
        Return New VersionManager.Versioning.VersioningGroup(Rel(ObjectFilePath), Full("Versions/" & ObjectType.ToUpper), 30)
    End Function

    <WebMethod()>
    Public Function VersioningGetVersionList(ByVal ObjectFilePath As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByRef retString As String, ByVal cert As String) As VersionManager.Versioning.VersionFile()
        retString = "[OK]"
        Return Versions(ObjectFilePath, ObjectType).GetVersions(Rel(ObjectFilePath)).Cast(Of VersionManager.Versioning.VersionFile).ToArray
    End Function

    ''' <summary>Copies the document as a new version, dropping the oldest past KeepXNumberOfVersions; returns the list.</summary>
    <WebMethod()>
    Public Function VersioningCreateNewVersion(ByVal ObjectFilePath As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByRef retString As String, ByVal cert As String) As VersionManager.Versioning.VersionFile()
        Dim group As VersionManager.Versioning.VersioningGroup = Versions(ObjectFilePath, ObjectType)
        If Not group.AddFile(Full(ObjectFilePath)) Then
            retString = Err("No document at " & ObjectFilePath)
            Return Nothing
        End If
        group.CopyVersionFiles()
        group.CleanupVersions(Rel(ObjectFilePath), CInt(Setting("KeepXNumberOfVersions")))
        Return VersioningGetVersionList(ObjectFilePath, CurrentUserName, ObjectType, retString, cert)
    End Function

    ''' <summary>Puts a version back in its document's place; the reply lists the errors (none when it worked).</summary>
    <WebMethod()>
    Public Function VersioningRollbackVersion(ByVal VersionGroupStamp As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByRef retString As String, ByVal cert As String) As Object()
        Dim errors As ArrayList = Nothing
        Versions("", ObjectType).RollbackGroup(VersionGroupStamp, errors)
        retString = "[OK]"
        Return errors.ToArray
    End Function

#End Region

End Class
