' Stand-in for the LanreVex web service, the documents of the add-in, the applications, the control center and the
' performance books: datasets, application documents (forecasts), generic table editors, performance books and their
' reports with their tab and report files, the portal's flash reports, server text files and uploads.
Imports System.Text
Imports System.Web.Services

Partial Public Class LanreVexWebServices

    ''' <summary>"[OK]&lt;sep&gt;name" of the owner of a recorded document (Parsers.GetDatasetOwner, GetOwner).</summary>
    Private Function OwnerReply(ByVal id As Integer) As String
        Dim owner As Object = Scalar("SELECT U.USER_NAME FROM OBJECTS O JOIN USERS U ON U.USER_ID = O.OWNER_ID WHERE O.OBJECT_ID = @p0", id)
        If owner Is Nothing Then Return Err("No owner recorded for document " & id)
        Return Ok(CStr(owner))
    End Function

#Region "Datasets and application documents"

    <WebMethod()>
    Public Function SaveDataset(ByVal DatasetId As Integer, ByVal DatasetPath As String, ByVal DatasetXML As String, ByVal Compressed As Boolean, ByVal Description As String,
                                ByVal RepositoryArea As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String) As String
        Return SaveDocument("DATASET", DatasetId, DatasetPath, DatasetXML, Compressed, Path.GetFileNameWithoutExtension(DatasetPath.Replace("\", "/")), Description, UserId, CreatedDate)
    End Function

    <WebMethod()>
    Public Function GetDataset(ByVal DatasetPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return ReadDocument(DatasetPath, Compressed)
    End Function

    <WebMethod()>
    Public Function GetDatasetPath(ByVal DatasetId As Integer, ByVal cert As String) As String
        Return PathReply(DatasetId)
    End Function

    <WebMethod()>
    Public Function GetDatasetDescription(ByVal DatasetId As Integer, ByVal cert As String) As String
        Dim dt As DataTable = Rows("DATASET", "SELECT DESCRIPTION FROM OBJECTS WHERE OBJECT_ID = @p0", DatasetId).Tables(0)
        If dt.Rows.Count = 0 Then Return Err("No dataset with id " & DatasetId)
        Return Ok(dt.Rows(0)(0).ToString)
    End Function

    <WebMethod()>
    Public Function GetDatasetOwner(ByVal DatasetId As Integer, ByVal cert As String) As String
        Return OwnerReply(DatasetId)
    End Function

    ''' <summary>An application document (a forecast definition) with its record under its application's name; its id is
    ''' the caller's (a forecast's number) unless another document holds it.</summary>
    <WebMethod()>
    Public Function SaveApplicationDoc(ByVal DocumentId As Integer, ByVal AppName As String, ByVal ApplicationDocPath As String, ByVal DocumentXML As String, ByVal Compressed As Boolean,
                                       ByVal Description As String, ByVal Tag As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String) As String
        Dim reply As String = SaveDocument("APPLICATIONDOC", DocumentId, ApplicationDocPath, DocumentXML, Compressed, Path.GetFileNameWithoutExtension(ApplicationDocPath.Replace("\", "/")), Description, UserId, CreatedDate)
        Exec("UPDATE OBJECTS SET APP_NAME = @p1 WHERE PATH = @p0", Rel(ApplicationDocPath), AppName)
        Return reply
    End Function

    <WebMethod()>
    Public Function GetApplicationDoc(ByVal DocumentPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return ReadDocument(DocumentPath, Compressed)
    End Function

    <WebMethod()>
    Public Function GetApplicationDocOwner(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String) As String
        Return OwnerReply(DocumentId)
    End Function

#End Region

#Region "Generic table editors"

    ''' <summary>Saves an editor's configuration with its group (the control center lists editors by group).</summary>
    <WebMethod()>
    Public Function SaveEditor(ByVal EditorId As Integer, ByVal EditorPath As String, ByVal EditorXML As String, ByVal Compressed As Boolean, ByVal Description As String,
                               ByVal UserId As Integer, ByVal CreatedDate As String, ByVal GroupName As String, ByVal cert As String) As String
        Dim reply As String = SaveDocument("EDITOR", EditorId, EditorPath, EditorXML, Compressed, Path.GetFileNameWithoutExtension(EditorPath.Replace("\", "/")), Description, UserId, CreatedDate)
        Exec("UPDATE OBJECTS SET GROUP_NAME = @p1 WHERE PATH = @p0", Rel(EditorPath), GroupName)
        Return reply
    End Function

    <WebMethod()>
    Public Function GetEditor(ByVal EditorPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        Return ReadDocument(EditorPath, Compressed)
    End Function

    <WebMethod()>
    Public Function GetEditorPath(ByVal EditorId As Integer, ByVal cert As String) As String
        Return PathReply(EditorId)
    End Function

    ''' <summary>The groups the editors are filed under, each once.</summary>
    <WebMethod()>
    Public Function GetEditorGroupList(ByVal cert As String) As String()
        Dim ds As DataSet = Rows("GROUPS", "SELECT DISTINCT GROUP_NAME FROM OBJECTS WHERE OBJECT_TYPE = 'EDITOR' AND IFNULL(GROUP_NAME, '') <> '' ORDER BY GROUP_NAME")
        If ds.Tables(0).TableName = "ERRORS" Then Return {Err(CStr(ds.Tables(0).Rows(0)(0)))}
        Return (From r As DataRow In ds.Tables(0).Rows Select CStr(r(0))).ToArray
    End Function

    <WebMethod()>
    Public Function DeleteEditor(ByVal EditorId As Integer, ByVal EditorPath As String, ByVal cert As String) As String
        Return DeleteDocument(EditorId, EditorPath)
    End Function

    <WebMethod()>
    Public Function GetEditorSharesBySharedWith(ByVal SharedWith As String, ByVal cert As String) As DataSet
        Return Shares("EDITORSHARES", "EDITOR", SharedWith, Nothing, "EDITOR_ID")
    End Function

    ''' <summary>TRUE when the editor is shared with the user, directly or through a role, or the user owns it or is an administrator.</summary>
    <WebMethod()>
    Public Function DoesUserHaveAccessToEditor(ByVal EditorId As Integer, ByVal UserName As String, ByVal cert As String) As String
        Dim userId As Object = Scalar("SELECT USER_ID FROM USERS WHERE USER_NAME = @p0", UserName)
        If userId Is Nothing Then Return Err("No user " & UserName)
        Dim isShared As Boolean = CInt(Scalar("SELECT COUNT(*) FROM SHARES S WHERE S.OBJECT_ID = @p1 AND " & SharedWithUser, UserName, EditorId)) > 0
        Dim mayUse As Boolean = CInt(Scalar("SELECT COUNT(*) FROM OBJECTS O WHERE O.OBJECT_ID = @p1 AND " & UserMayUse, userId, EditorId)) > 0
        Return Ok(If(isShared OrElse mayUse, "TRUE", "FALSE"))
    End Function

#End Region

#Region "Performance books and their reports"

    <WebMethod()>
    Public Function GetPerformanceBooks(ByVal cert As String) As DataSet
        Return Rows("PERFORMANCEBOOKS", "SELECT OBJECT_ID AS PB_ID, NAME AS PB_NAME, DESCRIPTION AS PB_DESCRIPTION, @p0 || PATH AS LOCATION," &
            " OWNER_ID AS CREATEDBY_USER_ID, CREATED_DATE FROM OBJECTS WHERE OBJECT_TYPE = 'PERFORMANCEBOOK' ORDER BY NAME", Home())
    End Function

    <WebMethod()>
    Public Function GetPerformanceBookReports(ByVal cert As String) As DataSet
        Return Rows("PERFORMANCEBOOKREPORTS", "SELECT OBJECT_ID AS RPT_ID, NAME AS RPT_NAME, DESCRIPTION AS RPT_DESCRIPTION, @p0 || PATH AS LOCATION, URL," &
            " OWNER_ID AS CREATEDBY_USER_ID, CREATED_DATE FROM OBJECTS WHERE OBJECT_TYPE = 'PERFORMANCEBOOKREPORT' ORDER BY NAME", Home())
    End Function

    <WebMethod()>
    Public Function GetPerformanceBookName(ByVal PerformanceBookId As Integer, ByVal cert As String) As String
        Dim name As Object = Scalar("SELECT NAME FROM OBJECTS WHERE OBJECT_ID = @p0 AND OBJECT_TYPE = 'PERFORMANCEBOOK'", PerformanceBookId)
        If name Is Nothing Then Return Err("No performance book with id " & PerformanceBookId)
        Return Ok(CStr(name))
    End Function

    ''' <summary>A new book with a new id (Parsers.CreatePerformanceBook): its record and its tab file, with no tabs yet, in its own folder.</summary>
    <WebMethod()>
    Public Function CreatePerformanceBook(ByVal Name As String, ByVal Description As String, ByVal UserId As Integer, ByVal CreateDate As String, ByVal cert As String) As String
        Try
            Dim id As Integer = NewId()
            Exec("INSERT INTO OBJECTS (OBJECT_ID, OBJECT_TYPE, PATH, NAME, DESCRIPTION, OWNER_ID, CREATED_DATE) VALUES (@p0, 'PERFORMANCEBOOK', @p1, @p2, @p3, @p4, @p5)",
                 id, "/PerformanceBooks/PB" & id & "/Tabs.xml", Name, Description, UserId, CreateDate)
            Dim written As String = WriteFileOf(id, "<tabs />")
            Return If(written.StartsWith("[OK]"), Ok(CStr(id)), written)
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    ''' <summary>Records a report of the books at the file picked for it (its Location) with a new id (Parsers.CreatePerformanceBookReportRecord).</summary>
    <WebMethod()>
    Public Function CreatePerformanceBookReportRecord(ByVal Name As String, ByVal Description As String, ByVal Location As String, ByVal URL As String,
                                                      ByVal UserId As Integer, ByVal CreateDate As String, ByVal cert As String) As String
        Try
            Dim id As Integer = NewId()
            Exec("INSERT INTO OBJECTS (OBJECT_ID, OBJECT_TYPE, PATH, NAME, DESCRIPTION, OWNER_ID, CREATED_DATE, URL) VALUES (@p0, 'PERFORMANCEBOOKREPORT', @p1, @p2, @p3, @p4, @p5, @p6)",
                 id, Rel(Location), Name, Description, UserId, CreateDate, URL)
            Return Ok(CStr(id))
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    Private Function UpdateAttributes(ByVal id As Integer, ByVal objectType As String, ByVal name As String, ByVal description As String) As String
        Dim count As Integer = Exec("UPDATE OBJECTS SET NAME = @p2, DESCRIPTION = @p3, MODIFIED_DATE = @p4 WHERE OBJECT_ID = @p0 AND OBJECT_TYPE = @p1",
                                    id, objectType, name, description, Now.ToString("s"))
        If count = 0 Then Return Err("No " & objectType.ToLower & " with id " & id)
        Return Ok(CStr(count))
    End Function

    <WebMethod()>
    Public Function UpdatePerformanceBookAttributes(ByVal PBId As Integer, ByVal Name As String, ByVal Description As String, ByVal cert As String) As String
        Return UpdateAttributes(PBId, "PERFORMANCEBOOK", Name, Description)
    End Function

    <WebMethod()>
    Public Function UpdatePerformanceBookReportAttributes(ByVal ReportId As Integer, ByVal Name As String, ByVal Description As String, ByVal cert As String) As String
        Return UpdateAttributes(ReportId, "PERFORMANCEBOOKREPORT", Name, Description)
    End Function

    ''' <summary>The file of a book (its tabs) or of a report, found by the document's id.</summary>
    Private Function ReadFileOf(ByVal id As Integer) As String
        Dim docPath As String = ObjectPath(id)
        If docPath Is Nothing Then Return Err("No document with id " & id)
        Return ReadDocument(docPath, False)
    End Function

    Private Function WriteFileOf(ByVal id As Integer, ByVal xml As String) As String
        Try
            Dim docPath As String = ObjectPath(id)
            If docPath Is Nothing Then Return Err("No document with id " & id)
            Directory.CreateDirectory(Path.GetDirectoryName(Full(docPath)))
            File.WriteAllText(Full(docPath), xml)
            Exec("UPDATE OBJECTS SET MODIFIED_DATE = @p1 WHERE OBJECT_ID = @p0", id, Now.ToString("s"))
            Return Ok("TRUE")
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    <WebMethod()>
    Public Function ReadPerformanceBookTabFile(ByVal PerformanceBookId As Integer, ByVal cert As String) As String
        Return ReadFileOf(PerformanceBookId)
    End Function

    <WebMethod()>
    Public Function WritePerformanceBookTabFile(ByVal PerformanceBookId As Integer, ByVal TabXML As String, ByVal cert As String) As String
        Return WriteFileOf(PerformanceBookId, TabXML)
    End Function

    <WebMethod()>
    Public Function ReadPerformanceBookReportFile(ByVal ReportId As Integer, ByVal cert As String) As String
        Return ReadFileOf(ReportId)
    End Function

    <WebMethod()>
    Public Function WritePerformanceBookReportFile(ByVal ReportId As Integer, ByVal ReportXML As String, ByVal cert As String) As String
        Return WriteFileOf(ReportId, ReportXML)
    End Function

#End Region

#Region "Flash reports, text files, uploads"

    ''' <summary>The flash-report groups the user has lines in, in their order (a tab each).</summary>
    <WebMethod()>
    Public Function GetPortalFlashReportGroups(ByVal UserName As String, ByVal cert As String) As DataSet
        Return Rows("FLASHREPORTGROUPS", "SELECT GROUP_NAME, MIN(GROUP_ORDINAL) AS GROUP_ORDINAL FROM FLASH_REPORTS WHERE USER_NAME = @p0" &
            " GROUP BY GROUP_NAME ORDER BY MIN(GROUP_ORDINAL), GROUP_NAME", UserName)
    End Function

    <WebMethod()>
    Public Function GetPortalFlashReportByGroupUser(ByVal GroupName As String, ByVal UserName As String, ByVal cert As String) As DataSet
        Return Rows("FLASHREPORT", "SELECT GROUP_ORDINAL, GROUP_NAME, USER_NAME, INDICATOR, DESCRIPTION, FROM_VALUE_LABEL, FROM_VALUE, TO_VALUE_LABEL, TO_VALUE" &
            " FROM FLASH_REPORTS WHERE GROUP_NAME = @p0 AND USER_NAME = @p1 ORDER BY rowid", GroupName, UserName)
    End Function

    ''' <summary>A text file of the data folder (the books' data and schema files) as it is, read in the encoding named.</summary>
    <WebMethod()>
    Public Function ReadFromTextFile(ByVal FilePath As String, ByVal EncodingString As String, ByVal cert As String) As String
        If Not File.Exists(Full(FilePath)) Then Return Err("No file at " & FilePath)
        Return File.ReadAllText(Full(FilePath), If(String.IsNullOrEmpty(EncodingString), Encoding.UTF8, Encoding.GetEncoding(EncodingString)))
    End Function

    <WebMethod()>
    Public Function FileUpload(ByVal sFilePath As String, ByVal FileBytes() As Byte, ByVal cert As String) As String
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(Full(sFilePath)))
            File.WriteAllBytes(Full(sFilePath), FileBytes)
            Return Ok(CStr(FileBytes.Length))
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

#End Region

End Class
