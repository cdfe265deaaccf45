' Stand-in for the LanreVex web service, sharing and alerts: the users and roles a document of any kind is shared with
' (workbooks through their alert shares, datasets, application documents, editors, dashboards, widget sets), the
' latest shared workbooks, a workbook's alert, the mail the share dialogs send (SMTP, server from Web.config), the
' workbooks' run statistics and the groups of the groups editor.
Imports System.Net.Mail
Imports System.Web.Services

Partial Public Class LanreVexWebServices

    ''' <summary>How many of the latest shared workbooks each user keeps.</summary>
    Private Const LatestSharesKept As Integer = 20

#Region "Shares by user or role"

    ''' <summary>A document's shares become the users and roles named, given by name; the reply counts them.</summary>
    Private Function SetShares(ByVal objectId As Integer, ByVal names As List(Of String), Optional ByVal sharedBy As String = Nothing) As String
        Try
            Dim appName As Object = Scalar("SELECT APP_NAME FROM OBJECTS WHERE OBJECT_ID = @p0", objectId)
            Exec("DELETE FROM SHARES WHERE OBJECT_ID = @p0", objectId)
            For Each name As String In names
                Exec("INSERT INTO SHARES (OBJECT_ID, SHARED_WITH, SHARED_BY, SHARED_ON, APP_NAME) VALUES (@p0, @p1, @p2, @p3, @p4)", objectId, name, sharedBy, Now.ToString("s"), appName)
            Next
            Return Ok(CStr(names.Count))
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    ''' <summary>The users and roles a document is shared with, each with its id, in a table named as the share dialog tests it.</summary>
    Private Function SharedWith(ByVal tableName As String, ByVal objectId As Integer) As DataSet
        Return Rows(tableName, "SELECT IFNULL(U.USER_ID, R.ROLE_ID) AS USER_ROLE_ID, S.SHARED_WITH AS USER_ROLE_NAME, CASE WHEN U.USER_ID IS NULL THEN 'ROLE' ELSE 'USER' END AS USER_OR_ROLE" &
            " FROM SHARES S LEFT JOIN USERS U ON U.USER_NAME = S.SHARED_WITH LEFT JOIN ROLES R ON R.ROLE_NAME = S.SHARED_WITH WHERE S.OBJECT_ID = @p0 ORDER BY S.SHARED_WITH", objectId)
    End Function

    <WebMethod()>
    Public Function SetAlertSharesForUsers(ByVal ReportId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
        Return SetShares(ReportId, PrincipalNames(UserRoleIds))
    End Function

    <WebMethod()>
    Public Function SetDatasetSharesForUsers(ByVal DatasetId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
        Return SetShares(DatasetId, PrincipalNames(UserRoleIds))
    End Function

    <WebMethod()>
    Public Function SetApplicationDocSharesForUsers(ByVal DocumentId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
        Return SetShares(DocumentId, PrincipalNames(UserRoleIds))
    End Function

    <WebMethod()>
    Public Function SetEditorSharesForUsers(ByVal EditorId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
        Return SetShares(EditorId, PrincipalNames(UserRoleIds))
    End Function

    <WebMethod()>
    Public Function SetDashboardSharesForUsers(ByVal DashboardId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
        Return SetShares(DashboardId, PrincipalNames(UserRoleIds))
    End Function

    <WebMethod()>
    Public Function SetWidgetSharesForUsers(ByVal WidgetId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
        Return SetShares(WidgetId, PrincipalNames(UserRoleIds))
    End Function

    <WebMethod()>
    Public Function GetUserRolesSharedWithAlert(ByVal ReportId As Integer, ByVal cert As String) As DataSet
        Return SharedWith("ALERTSHARES", ReportId)
    End Function

    <WebMethod()>
    Public Function GetUserRolesSharedWithDataset(ByVal DatasetId As Integer, ByVal cert As String) As DataSet
        Return SharedWith("DATASETSHARES", DatasetId)
    End Function

    <WebMethod()>
    Public Function GetUserRolesSharedWithApplicationDoc(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String) As DataSet
        Return SharedWith("APPLICATIONDOCSHARES", DocumentId)
    End Function

    <WebMethod()>
    Public Function GetUserRolesSharedWithEditor(ByVal EditorId As Integer, ByVal cert As String) As DataSet
        Return SharedWith("EDITORSHARES", EditorId)
    End Function

    <WebMethod()>
    Public Function GetUserRolesSharedWithDashboard(ByVal DashboardId As Integer, ByVal cert As String) As DataSet
        Return SharedWith("DASHBOARDSHARES", DashboardId)
    End Function

    <WebMethod()>
    Public Function GetUserRolesSharedWithWidget(ByVal WidgetId As Integer, ByVal cert As String) As DataSet
        Return SharedWith("WIDGETSHARES", WidgetId)
    End Function

    ''' <summary>Adds one user or role to an editor's shares (its designer, on saving it).</summary>
    <WebMethod()>
    Public Function SetEditorSharesForUser(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As String
        Dim names As List(Of String) = PrincipalNames({UserRoleId})
        If names.Count = 0 Then Return Err("No user or role with id " & UserRoleId)
        If CInt(Scalar("SELECT COUNT(*) FROM SHARES WHERE OBJECT_ID = @p0 AND SHARED_WITH = @p1", EditorId, names(0))) = 0 Then
            Exec("INSERT INTO SHARES (OBJECT_ID, SHARED_WITH, SHARED_ON) VALUES (@p0, @p1, @p2)", EditorId, names(0), Now.ToString("s"))
        End If
        Return Ok("TRUE")
    End Function

    <WebMethod()>
    Public Function DeleteEditorShareRecords(ByVal EditorId As Integer, ByVal cert As String) As String
        Return Ok(CStr(Exec("DELETE FROM SHARES WHERE OBJECT_ID = @p0", EditorId)))
    End Function

    <WebMethod()>
    Public Function IsApplicationDocShared(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As Boolean
        Dim names As List(Of String) = PrincipalNames({UserRoleId})
        Return names.Count > 0 AndAlso CInt(Scalar("SELECT COUNT(*) FROM SHARES WHERE OBJECT_ID = @p0 AND SHARED_WITH = @p1", DocumentId, names(0))) > 0
    End Function

    ''' <summary>Shares an application document with one user or role, or takes the share back.</summary>
    <WebMethod()>
    Public Function SetApplicationDocShare(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal IsShared As Boolean, ByVal cert As String) As String
        Dim names As List(Of String) = PrincipalNames({UserRoleId})
        If names.Count = 0 Then Return Err("No user or role with id " & UserRoleId)
        Exec("DELETE FROM SHARES WHERE OBJECT_ID = @p0 AND SHARED_WITH = @p1", DocumentId, names(0))
        If IsShared Then
            Exec("INSERT INTO SHARES (OBJECT_ID, SHARED_WITH, SHARED_ON, APP_NAME) VALUES (@p0, @p1, @p2, (SELECT APP_NAME FROM OBJECTS WHERE OBJECT_ID = @p0))",
                 DocumentId, names(0), Now.ToString("s"))
        End If
        Return Ok(If(IsShared, "TRUE", "FALSE"))
    End Function

#End Region

#Region "Workbook shares by user name, latest shared workbooks"

    <WebMethod()>
    Public Function GetOlapReportSharedWithUsers(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As DataSet
        Return Rows("OLAPREPORTSHAREDWITHUSERS", "SELECT SHARED_WITH AS SHARE_WITH, SHARED_BY, SHARED_ON FROM SHARES WHERE OBJECT_ID = @p0 ORDER BY SHARED_WITH", ReportId)
    End Function

    ''' <summary>The workbook's shares become the users named, shared by its owner; the reply lists them.</summary>
    <WebMethod()>
    Public Function SetShareForUsers(ByVal ReportId As Integer, ByVal Owner As String, ByVal UserNames() As Object, ByVal cert As String) As DataSet
        Dim reply As String = SetShares(ReportId, (From n In If(UserNames, New Object() {}) Select CStr(n)).Distinct.ToList, Owner)
        If reply.StartsWith("[ERROR]") Then Return ErrorSet(reply.Substring(("[ERROR]" & Sep()).Length))
        Return GetOlapReportSharedWithUsers(ReportId, Owner, cert)
    End Function

    <WebMethod()>
    Public Function AddLatestSharedWorkbook(ByVal RptId As Integer, ByVal UserNames() As Object, ByVal cert As String) As String
        Dim count As Integer = 0
        For Each name As Object In If(UserNames, New Object() {})
            count += Exec("INSERT OR REPLACE INTO LATEST_SHARES (REPORT_ID, USER_NAME, SHARED_ON) VALUES (@p0, @p1, @p2)", RptId, CStr(name), Now.ToString("yyyyMMddHHmmss"))
        Next
        Return Ok(CStr(count))
    End Function

    ''' <summary>Drops the latest shares of workbooks no longer recorded and, per user, all but the newest kept.</summary>
    <WebMethod()>
    Public Function CleanUpLatestShares(ByVal cert As String) As Boolean
        Exec("DELETE FROM LATEST_SHARES WHERE REPORT_ID NOT IN (SELECT OBJECT_ID FROM OBJECTS)")
        Exec("DELETE FROM LATEST_SHARES WHERE (SELECT COUNT(*) FROM LATEST_SHARES N WHERE N.USER_NAME = LATEST_SHARES.USER_NAME" &
             " AND N.SHARED_ON > LATEST_SHARES.SHARED_ON) >= @p0", LatestSharesKept)
        Return True
    End Function

#End Region

#Region "Alerts"

    <WebMethod()>
    Public Function GetAlertRecord(ByVal ReportId As Integer, ByVal cert As String) As DataSet
        Return Rows("ALERT", "SELECT REPORT_ID, ALERT_NAME, ALERT_TEXT, EMAIL_FLAG, SHOW_ON_STARTPAGE, ENABLED, CATEGORY, CATEGORY_NAME FROM ALERTS WHERE REPORT_ID = @p0", ReportId)
    End Function

    <WebMethod()>
    Public Function SaveAlert(ByVal ReportId As Integer, ByVal AlertName As String, ByVal AlertText As String, ByVal EmailFlag As String, ByVal ShowOnStartPage As String,
                              ByVal Enabled As String, ByVal Category As Integer, ByVal CategoryName As String, ByVal cert As String) As String
        Exec("INSERT OR REPLACE INTO ALERTS (REPORT_ID, ALERT_NAME, ALERT_TEXT, EMAIL_FLAG, SHOW_ON_STARTPAGE, ENABLED, CATEGORY, CATEGORY_NAME)" &
             " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", ReportId, AlertName, AlertText, EmailFlag, ShowOnStartPage, Enabled, Category, CategoryName)
        Return Ok("TRUE")
    End Function

#End Region

#Region "Mail, statistics, groups"

    ''' <summary>Sends a mail through the SMTP server of Web.config (SMTPServer, SMTPPort, SMTPSendFrom); addresses are separated by commas.</summary>
    <WebMethod()>
    Public Function sysSendEmail(ByVal ToNames As String, ByVal CCNames As String, ByVal BCCNames As String, ByVal SubjectLine As String, ByVal BodyMemo As String,
                                 ByVal IsBodyHTML As Boolean, ByVal cert As String) As String
        Try
            Using mail As New MailMessage With {.From = New MailAddress(Setting("SMTPSendFrom")), .Subject = SubjectLine, .Body = BodyMemo, .IsBodyHtml = IsBodyHTML},
                  smtp As New SmtpClient(Setting("SMTPServer"), CInt(Setting("SMTPPort")))
                If Not String.IsNullOrWhiteSpace(ToNames) Then mail.To.Add(ToNames)
                If Not String.IsNullOrWhiteSpace(CCNames) Then mail.CC.Add(CCNames)
                If Not String.IsNullOrWhiteSpace(BCCNames) Then mail.Bcc.Add(BCCNames)
                smtp.Send(mail)
            End Using
            Return Ok("TRUE")
        Catch ex As Exception
            Return Err(ex.Message)
        End Try
    End Function

    ''' <summary>Logs a workbook run's statistics: rows, run time and the sizes of its compressed and uncompressed cache.</summary>
    <WebMethod()>
    Public Function UpdateOlapWorkbookStatsPostRun(ByVal ReportId As Integer, ByVal ReportName As String, ByVal UserId As Integer, ByVal UserName As String,
                                                   ByVal RecCount As Integer, ByVal RunTimeSeconds As Integer, ByVal CompCubeSize As Integer,
                                                   ByVal UnCompCubeSize As Integer, ByVal cert As String) As String
        Dim events() As String = {"RECORD_COUNT", "RUN_TIME_SECONDS", "COMPRESSED_CUBE_SIZE", "UNCOMPRESSED_CUBE_SIZE"}
        Dim values() As Integer = {RecCount, RunTimeSeconds, CompCubeSize, UnCompCubeSize}
        For i As Integer = 0 To events.Length - 1
            Exec("INSERT INTO STATS_LOG (OBJECT_ID, OBJECT_NAME, OBJECT_TYPE, TRIGGERED_BY, EVENT_TYPE, EVENT_VALUE, EVENT_NUM_VALUE, EVENT_DATE)" &
                 " VALUES (@p0, @p1, 'OLAPREPORT', @p2, @p3, @p4, @p5, @p6)", ReportId, ReportName, UserName, events(i), CStr(values(i)), values(i), Now.ToString("s"))
        Next
        Return Ok(CStr(events.Length))
    End Function

    ''' <summary>A group with its values (tables GROUP and GROUPVALUES), or an EMPTYDATASET table when there is none of that id.</summary>
    <WebMethod()>
    Public Function GetBlueSkyGroup(ByVal GroupId As Integer, ByVal cert As String) As DataSet
        Dim ds As New DataSet
        Try
            Fill(ds, "GROUP", "SELECT * FROM BLUESKY_GROUPS WHERE GROUP_ID = @p0", GroupId)
            If ds.Tables(0).Rows.Count = 0 Then
                ds = New DataSet
                ds.Tables.Add("EMPTYDATASET")
                Return ds
            End If
            Fill(ds, "GROUPVALUES", "SELECT GROUP_ID, KEY_VALUE, GROUP1_VALUE, GROUP2_VALUE, GROUP3_VALUE FROM BLUESKY_GROUP_VALUES WHERE GROUP_ID = @p0 ORDER BY rowid", GroupId)
        Catch ex As Exception
            Return ErrorSet(ex.Message)
        End Try
        Return ds
    End Function

#End Region

End Class
