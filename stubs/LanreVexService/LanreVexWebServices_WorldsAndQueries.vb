' Stand-in for the LanreVex web service, worlds and queries: the paths, records and sources of worlds and queries, queries
' run on a world's database (the connection of the world's first table, run through 005's DBInstance over the providers
' Web.config registers: SQLite, MariaDB/MySQL, PostgreSQL), publishing, and the query groups of the data-cube console.
Imports System.Web.Services
Imports System.Xml
Imports System.Xml.Serialization
Imports DBInstance.DatabaseClasses

Partial Public Class LanreVexWebServices

#Region "Paths, records and sources"

    ''' <summary>"[OK]&lt;sep&gt;full path" of a recorded document (Parsers.GetWorldPath, GetQueryPath, GetPathFromObjectId, ...).</summary>
    Private Function PathReply(ByVal id As Integer, Optional ByVal shownForm As Boolean = False) As String
        Dim docPath As String = ObjectPath(id)
        If docPath Is Nothing Then Return Err("No document with id " & id)
        Return Ok(If(shownForm, Shown(docPath), Full(docPath)))
    End Function

    <WebMethod()>
    Public Function GetWorldPath(ByVal WorldId As Integer, ByVal cert As String) As String
        Return PathReply(WorldId)
    End Function

    ''' <summary>Parsers.GetQueryPath: the query's path in the form from which the books cut the home's Queries\ folder.</summary>
    <WebMethod()>
    Public Function GetQueryPath(ByVal QueryId As Integer, ByVal cert As String) As String
        Return PathReply(QueryId, True)
    End Function

    <WebMethod()>
    Public Function GetWorldRecord(ByVal WorldId As Integer, ByVal cert As String) As DataSet
        Return Rows("WORLD", "SELECT O.OBJECT_ID AS WORLD_ID, O.NAME AS WORLD_NAME, O.DESCRIPTION, @p1 || O.PATH AS LOCATION, O.OWNER_ID, U.USER_NAME AS OWNER," &
            " O.CREATED_DATE, O.MODIFIED_DATE FROM OBJECTS O LEFT JOIN USERS U ON U.USER_ID = O.OWNER_ID WHERE O.OBJECT_ID = @p0 AND O.OBJECT_TYPE = 'WORLD'", WorldId, Home())
    End Function

    ''' <summary>Parsers.GetSourceFromQuery: source id, source full path, source type.</summary>
    <WebMethod()>
    Public Function GetSourceFromQuery(ByVal QueryId As Integer, ByVal cert As String) As String
        Dim dt As DataTable = Rows("SOURCE", "SELECT Q.SOURCE_ID, S.PATH, Q.SOURCE_TYPE FROM OBJECTS Q JOIN OBJECTS S ON S.OBJECT_ID = Q.SOURCE_ID" &
            " WHERE Q.OBJECT_ID = @p0 AND Q.OBJECT_TYPE = 'QUERY'", QueryId).Tables(0)
        If dt.Rows.Count = 0 Then Return Err("No query with id " & QueryId & " on a recorded source")
        Return Ok(CStr(dt.Rows(0)(0)), Shown(CStr(dt.Rows(0)(1))), CStr(dt.Rows(0)(2)))
    End Function

#End Region

#Region "Queries on a world's database"

    ''' <summary>The world's database connection: its first table's, as the world document (039's ERDocument, serialized
    ''' by its manager) holds it.</summary>
    Private Function WorldConnection(ByVal WorldId As Integer) As ConnectionObject
        Dim docPath As String = CStr(Scalar("SELECT PATH FROM OBJECTS WHERE OBJECT_ID = @p0 AND OBJECT_TYPE = 'WORLD'", WorldId))
        If docPath Is Nothing Then Throw New ApplicationException("No world with id " & WorldId)
        Dim doc As New XmlDocument
        doc.LoadXml(File.ReadAllText(Full(docPath)))
        Dim node As XmlNode = doc.SelectSingleNode("/*/TablesXML/*[1]/m_TableObject/OriginalConnection")
        If node Is Nothing Then Throw New ApplicationException("The world " & WorldId & " holds no table, so no database connection")
        Return CType(New XmlSerializer(GetType(ConnectionObject), New XmlRootAttribute("OriginalConnection")).Deserialize(New XmlNodeReader(node)), ConnectionObject)
    End Function

    ''' <summary>The rows of a query as a table RESULTS, or the ERRORS table with the database's message.</summary>
    Private Function QueryResults(ByVal co As ConnectionObject, ByVal sql As String, ByVal timeout As Integer) As DataSet
        Dim errors As String = Nothing
        Dim dt As DataTable = New Global.DBInstance.DatabaseClasses.DBInstance().RunQuery(co, sql, timeout, errors)
        If dt Is Nothing Then Return ErrorSet(errors)
        dt.TableName = "RESULTS"
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        Return ds
    End Function

    <WebMethod()>
    Public Function RunQuery(ByVal co As ConnectionObject, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String) As DataSet
        Return QueryResults(co, sql, TimeoutValue)
    End Function

    <WebMethod()>
    Public Function RunQueryViaWorld(ByVal WorldId As Integer, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String) As DataSet
        Try
            Return QueryResults(WorldConnection(WorldId), sql, TimeoutValue)
        Catch ex As Exception
            Return ErrorSet(ex.Message)
        End Try
    End Function

    ''' <summary>The columns a query returns on the world's database, as 005's DBInstance describes them.</summary>
    <WebMethod()>
    Public Function GetQuerySchemaViaWorld(ByVal WorldId As Integer, ByVal sql As String, ByVal cert As String) As FileStructure()
        Dim co As ConnectionObject = WorldConnection(WorldId)
        Dim db As New Global.DBInstance.DatabaseClasses.DBInstance(co.BuildConnectString, co.ConnectionType)
        Try
            db.Connect()
            Return db.GetQuerySchema(sql).Cast(Of FileStructure).ToArray
        Finally
            db.Close()
        End Try
    End Function

#End Region

#Region "Publishing"

    Private Function Publish(ByVal QueryId As Integer, ByVal published As Integer) As String
        If Exec("UPDATE OBJECTS SET PUBLISHED = @p1 WHERE OBJECT_ID = @p0 AND OBJECT_TYPE = 'QUERY'", QueryId, published) = 0 Then Return Err("No query with id " & QueryId)
        Return Ok("TRUE")
    End Function

    <WebMethod()>
    Public Function PublishQuery(ByVal QueryId As Integer, ByVal cert As String) As String
        Return Publish(QueryId, 1)
    End Function

    <WebMethod()>
    Public Function UnPublishQuery(ByVal QueryId As Integer, ByVal cert As String) As String
        Return Publish(QueryId, 0)
    End Function

    ''' <summary>The published queries: all for "*", else those the user may use.</summary>
    <WebMethod()>
    Public Function GetPublishedQueries(ByVal UserName As String, ByVal cert As String) As DataSet
        Dim userId As Object = Scalar("SELECT USER_ID FROM USERS WHERE USER_NAME = @p0", UserName)
        Return Rows("QUERIES", "SELECT O.OBJECT_ID AS QUERY_ID, O.NAME AS QUERY_NAME, O.DESCRIPTION AS QUERY_DESCRIPTION, @p2 || O.PATH AS LOCATION" &
            " FROM OBJECTS O WHERE O.OBJECT_TYPE = 'QUERY' AND O.PUBLISHED = 1 AND (@p1 = '*' OR " & UserMayUse & ") ORDER BY O.NAME", userId, UserName, Home())
    End Function

#End Region

#Region "Query groups"

    <WebMethod()>
    Public Function AddQueryToGroup(ByVal QueryId As Integer, ByVal GroupId As String, ByVal cert As String) As String
        Exec("INSERT OR IGNORE INTO QUERY_GROUPS (GROUP_ID, QUERY_ID, RUN_ORDINAL) VALUES (@p0, @p1," &
             " (SELECT IFNULL(MAX(RUN_ORDINAL), 0) + 1 FROM QUERY_GROUPS WHERE GROUP_ID = @p0))", GroupId, QueryId)
        Return Ok("TRUE")
    End Function

    <WebMethod()>
    Public Function RemoveQueryFromGroup(ByVal QueryId As Integer, ByVal GroupId As String, ByVal cert As String) As String
        If Exec("DELETE FROM QUERY_GROUPS WHERE GROUP_ID = @p0 AND QUERY_ID = @p1", GroupId, QueryId) = 0 Then Return Err("Query " & QueryId & " is not in group " & GroupId)
        Return Ok("TRUE")
    End Function

    <WebMethod()>
    Public Function GetQueryGroupInfo(ByVal cert As String) As DataSet
        Return Rows("QUERYGROUPINFO", "SELECT G.GROUP_ID, G.QUERY_ID, G.RUN_ORDINAL, O.NAME AS QUERY_NAME, @p0 || O.PATH AS LOCATION" &
            " FROM QUERY_GROUPS G LEFT JOIN OBJECTS O ON O.OBJECT_ID = G.QUERY_ID ORDER BY G.GROUP_ID, G.RUN_ORDINAL", Home())
    End Function

    ''' <summary>The queries of a group in their run order, each with its latest run's log entry.</summary>
    <WebMethod()>
    Public Function GetQueryGroupLogInfo(ByVal GroupId As String, ByVal cert As String) As DataSet
        Return Rows("QUERYGROUPLOGINFO", "SELECT G.RUN_ORDINAL, G.QUERY_ID, O.NAME AS QUERY_NAME, @p1 || O.PATH AS LOCATION, L.RUNDATE, L.STATUS, L.STARTTIME," &
            " L.ENDTIME, L.NUMROWS, L.PID, L.LOGENTRY FROM QUERY_GROUPS G LEFT JOIN OBJECTS O ON O.OBJECT_ID = G.QUERY_ID LEFT JOIN QUERY_GROUP_LOG L ON L.rowid =" &
            " (SELECT MAX(rowid) FROM QUERY_GROUP_LOG X WHERE X.GROUP_ID = G.GROUP_ID AND X.QUERY_ID = G.QUERY_ID) WHERE G.GROUP_ID = @p0 ORDER BY G.RUN_ORDINAL", GroupId, Home())
    End Function

#End Region

End Class
