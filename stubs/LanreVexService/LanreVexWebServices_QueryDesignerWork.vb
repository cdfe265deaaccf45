' Stand-in for the LanreVex web service, the methods whose work is 039's own code (QueryDesigner): a query exported to its
' performance-book data file by 039's QueryDocumentManager.ExportToXML (the query built on its world and run on the
' world's database, the rows written as the books' XML and XSD), the query groups run that way query by query with a log
' line each, and the alert e-mail settings, which travel to and from the CR job server as 039's AlertEmailConfiguration.
Imports System.Web.Services
Imports QueryDesigner

Partial Public Class LanreVexWebServices

#Region "Queries exported to the performance books"

    ''' <summary>A query's data file in the books: Queries\a\b.XML gives PerformanceBooks\DataSets\a\b.XML, where the
    ''' books' wizards look for it.</summary>
    Private Shared Function DataFileOf(ByVal queryPath As String) As String
        Return Full("PerformanceBooks/DataSets" & queryPath.Substring("/Queries".Length))
    End Function

    ''' <summary>Runs a query on its world's database and writes its rows to its data file; returns the row count.</summary>
    Private Function ExportQuery(ByVal QueryId As Integer, ByVal Timeout As Integer, ByRef dataFile As String) As Integer
        Dim dt As DataTable = Rows("QUERY", "SELECT Q.PATH, W.PATH FROM OBJECTS Q JOIN OBJECTS W ON W.OBJECT_ID = Q.SOURCE_ID" &
            " WHERE Q.OBJECT_ID = @p0 AND Q.OBJECT_TYPE = 'QUERY' AND W.OBJECT_TYPE = 'WORLD'", QueryId).Tables(0)
        If dt.Rows.Count = 0 Then Throw New ApplicationException("No query with id " & QueryId & " on a recorded world")
        dataFile = DataFileOf(CStr(dt.Rows(0)(0)))
        Dim manager As New Documents.QueryDocumentManager With {.FileName = Full(CStr(dt.Rows(0)(0)))}
        Return manager.ExportToXML(Full(CStr(dt.Rows(0)(1))), Timeout, dataFile)
    End Function

    ''' <summary>Parsers.ExportQueryToPerformanceBooksXML: the rows written and the data file's full path.</summary>
    <WebMethod()>
    Public Function ExportQueryToPerformanceBooksXML(ByVal QueryId As Integer, ByVal Timeout As Integer, ByVal cert As String) As String
        Try
            Dim dataFile As String = Nothing
            Dim count As Integer = ExportQuery(QueryId, Timeout, dataFile)
            Return Ok(CStr(count), dataFile)
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    ''' <summary>Exports the queries of a group, or the one query named, in their run order, each logged as RUNNING and then
    ''' FINISHED with its rows or ERRORS with the message; the reply counts the queries that ran.</summary>
    Private Function RunGroup(ByVal GroupId As String, ByVal onlyQuery As Integer) As String
        Dim startKey As String = Now.ToString("yyyyMMddHHmmss")
        Dim pid As String = CStr(Process.GetCurrentProcess().Id)
        Dim queries As DataTable = Rows("QUERIES", "SELECT QUERY_ID, RUN_ORDINAL FROM QUERY_GROUPS WHERE GROUP_ID = @p0 AND (@p1 < 0 OR QUERY_ID = @p1) ORDER BY RUN_ORDINAL",
                                        GroupId, onlyQuery).Tables(0)
        For Each q As DataRow In queries.Rows
            Dim queryId As Integer = CInt(q(0))
            Exec("INSERT INTO QUERY_GROUP_LOG (GROUP_ID, QUERY_ID, GROUP_START_KEY, RUN_ORDINAL, RUNDATE, RUNDATENUM, PID, STARTTIME, STATUS)" &
                 " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, 'RUNNING')", GroupId, queryId, startKey, q(1), Now.ToShortDateString, CInt(Now.ToString("yyyyMMdd")), pid, Now.ToLongTimeString)
            Dim status As String = "FINISHED", count As Integer = 0, entry As String = ""
            Try
                Dim dataFile As String = Nothing
                count = ExportQuery(queryId, 7200, dataFile)
                entry = "Exported to " & dataFile
            Catch ex As Exception
                status = "ERRORS"
                entry = ex.Message
            End Try
            Exec("UPDATE QUERY_GROUP_LOG SET STATUS = @p3, NUMROWS = @p4, LOGENTRY = @p5, ENDTIME = @p6 WHERE GROUP_ID = @p0 AND QUERY_ID = @p1 AND GROUP_START_KEY = @p2",
                 GroupId, queryId, startKey, status, count, entry, Now.ToLongTimeString)
        Next
        Return Ok(CStr(queries.Rows.Count))
    End Function

    <WebMethod()>
    Public Function RunQueryGroup(ByVal GroupId As String, ByVal cert As String) As String
        Return RunGroup(GroupId, -1)
    End Function

    <WebMethod()>
    Public Function RunQueryGroupQueryOnly(ByVal GroupId As String, ByVal QueryId As String, ByVal cert As String) As String
        Return RunGroup(GroupId, CInt(QueryId))
    End Function

#End Region

#Region "Alert e-mail settings on the job server"

    <WebMethod()>
    Public Function zentavioGetBlueSkyEmailAlertConfigData(ByRef HeaderHTML As String, ByRef BodyHTML As String, ByRef FooterHTML As String, ByRef ErrString As String,
                                                           ByVal cert As String) As AlertEmailConfiguration
        Dim header As String = "", body As String = "", footer As String = ""
        Dim answer As Object = OnJobServer(Function(s) s.GetBlueSkyEmailAlertConfigData(header, body, footer), ErrString)
        HeaderHTML = header
        BodyHTML = body
        FooterHTML = footer
        If TypeOf answer Is String Then ErrString = CStr(answer)
        Return TryCast(answer, AlertEmailConfiguration)
    End Function

    <WebMethod()>
    Public Function zentavioSaveBlueSkyEmailAlertConfigData(ByVal ac As AlertEmailConfiguration, ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String,
                                                            ByVal cert As String) As String
        Return OnJobServer(Function(s) s.SaveBlueSkyEmailAlertConfigData(ac, HeaderHTML, BodyHTML, FooterHTML))
    End Function

    <WebMethod()>
    Public Function zentavioSendAlertEmail(ByVal ac As AlertEmailConfiguration, ByVal Email As String, ByVal Subject As String, ByVal HTML As String, ByVal cert As String) As String
        Return OnJobServer(Function(s) s.SendAlertEmail(ac, Email, Subject, HTML))
    End Function

#End Region

End Class
