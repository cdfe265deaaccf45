' Stand-in for the LanreVex web service (SOAP, namespace http://tempuri.org/), written from the LanreVexWebServices
' proxy's signatures and from how its callers read the replies: "[OK]<sep>field<sep>..." or "[ERROR]<sep>message"
' strings (the separator comes from Ping), and DataSets holding one table named as the callers test it.
' This file: connection, sign-on, users and roles, and the alert consoles' methods. The others: _Explorer the explorer,
' _WorldsAndQueries worlds, queries and query groups, _DocumentsAndBooks datasets, application documents, editors and
' performance books, _Security profiles, roles and access rights, _SharesAndAlerts shares, alerts, mail and statistics,
' _JobServer the ZENTAVIO methods (the CR job server), _QueryDesignerWork the methods whose work is 039's own code.
' Every method takes the caller's per-call token "cert"; the stand-in does not read it.
Imports System.Web.Services

<WebService(Namespace:="http://tempuri.org/")>
<WebServiceBinding(Name:="LanreVexWebServicesSoap", ConformsTo:=WsiProfiles.BasicProfile1_1)>
Partial Public Class LanreVexWebServices
    Inherits WebService

#Region "Connection"

    ''' <summary>Split on "-" by Parsers.Ping: separator, server OS, compression (Web.config's UseCompression), home.</summary>
    <WebMethod()>
    Public Function Ping(ByVal cert As String) As String
        Return "[OK]-" & Sep() & "-" & Environment.OSVersion.Platform.ToString & "-" & Setting("UseCompression") & "-" & Home()
    End Function

    <WebMethod()>
    Public Function PingSimple() As String
        Return "[OK]"
    End Function

    <WebMethod()>
    Public Function ValidateBasicSettings(ByVal cert As String) As String
        If Directory.Exists(Home()) AndAlso Scalar("SELECT COUNT(*) FROM USERS WHERE IS_SYSADMIN = 1") > 0 Then Return Ok("TRUE")
        Return Err("The data folder or its administrator is missing")
    End Function

    <WebMethod()>
    Public Function GetUniqueId(ByVal cert As String) As String
        Return Ok(CStr(NewId()))
    End Function

    <WebMethod()>
    Public Function GetSystemSetting(ByVal Setting As String, ByVal cert As String) As String
        Return Store.Setting(Setting)
    End Function

    <WebMethod()>
    Public Function GetAppSettingsParameter(ByVal Setting As String, ByVal cert As String) As String
        Return Store.Setting(Setting)
    End Function

    ''' <summary>Split on "-" by the explorer.</summary>
    <WebMethod()>
    Public Function GetSystemLineSeparator(ByVal cert As String) As String
        Return "[OK]-" & Setting("LineSeparator")
    End Function

    <WebMethod()>
    Public Function GetBlueSkyHome(ByVal cert As String) As String
        Return Home()
    End Function

    <WebMethod()>
    Public Function GetBlueSkyHomes(ByVal cert As String) As String
        Return Ok(Home(), Full("PerformanceBooks"))
    End Function

#End Region

#Region "Sign-on and users"

    ''' <summary>Parsers.ValidateUserSignon: flag, home, analytics URL, certificate, user id.</summary>
    <WebMethod()>
    Public Function ValidateUserSignon(ByVal UserName As String, ByVal Password As String, ByVal cert As String) As String
        Dim id As Object = Scalar("SELECT USER_ID FROM USERS WHERE USER_NAME = @p0 AND PASSWORD = @p1", UserName, Hash(If(Password, "")))
        If id Is Nothing Then Return Ok("FALSE")
        Return Ok("TRUE", Home(), Setting("BlueSkyAnalyticsURL"), Setting("ServerCertificate"), CStr(id))
    End Function

    <WebMethod()>
    Public Function IsUserASysAdmin(ByVal UserName As String, ByVal cert As String) As Boolean
        Return Scalar("SELECT IS_SYSADMIN FROM USERS WHERE USER_NAME = @p0", UserName) = 1
    End Function

    <WebMethod()>
    Public Function GetUserById(ByVal UserId As Integer, ByVal cert As String) As DataSet
        Return Rows("USERS", "SELECT USER_ID, USER_NAME, FIRST_NAME, LAST_NAME, EMAIL, DESCRIPTION, IS_SYSADMIN FROM USERS WHERE USER_ID = @p0", UserId)
    End Function

    ''' <summary>Read with Parsers.GetObjectId.</summary>
    <WebMethod()>
    Public Function GetUserId(ByVal UserName As String, ByVal cert As String) As String
        Dim id As Object = Scalar("SELECT USER_ID FROM USERS WHERE USER_NAME = @p0", UserName)
        If id Is Nothing Then Return Err("No user " & UserName)
        Return Ok(CStr(id))
    End Function

    ''' <summary>The plain name; the consoles test for a leading "[ERROR]".</summary>
    <WebMethod()>
    Public Function GetUserName(ByVal UserId As Integer, ByVal cert As String) As String
        Dim name As Object = Scalar("SELECT USER_NAME FROM USERS WHERE USER_ID = @p0", UserId)
        If name Is Nothing Then Return Err("No user with id " & UserId)
        Return CStr(name)
    End Function

    <WebMethod()>
    Public Function GetUsers(ByVal cert As String) As DataSet
        Return Rows("USERS", "SELECT USER_ID, USER_NAME, FIRST_NAME, LAST_NAME, EMAIL, DESCRIPTION, IS_SYSADMIN FROM USERS ORDER BY USER_NAME")
    End Function

    ''' <summary>A role's columns as the security windows read them; the flags are -1 for yes.</summary>
    Private Const RoleColumns As String = "R.ROLE_ID, R.ROLE_NAME, R.ROLE_DESCRIPTION, R.SYSTEM_ADMIN, R.OBJECT_ADMINISTRATOR, R.OBJECT_DESIGNER, R.OBJECT_USER"

    <WebMethod()>
    Public Function GetRoles(ByVal cert As String) As DataSet
        Return Rows("ROLES", "SELECT " & RoleColumns & " FROM ROLES R ORDER BY ROLE_NAME")
    End Function

    <WebMethod()>
    Public Function IsUserInRole(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
        Return Ok(If(Scalar("SELECT COUNT(*) FROM USER_ROLES WHERE USER_ID = @p0 AND ROLE_ID = @p1", UserId, RoleId) > 0, "TRUE", "FALSE"))
    End Function

    <WebMethod()>
    Public Function GetUsersInRole(ByVal RoleId As Integer, ByVal cert As String) As DataSet
        Return Rows("USERS", "SELECT U.USER_ID, U.USER_NAME, U.EMAIL FROM USERS U JOIN USER_ROLES R ON R.USER_ID = U.USER_ID WHERE R.ROLE_ID = @p0 ORDER BY U.USER_NAME", RoleId)
    End Function

    ''' <summary>The paths of the worlds the user may use: all for an administrator, else those owned or given to one of the user's roles.</summary>
    <WebMethod()>
    Public Function GetWorldLocationsUserHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
        Dim dt As DataTable = Rows("WORLDS", "SELECT PATH FROM OBJECTS O WHERE OBJECT_TYPE = 'WORLD' AND ((SELECT IS_SYSADMIN FROM USERS WHERE USER_ID = @p0) = 1" &
            " OR OWNER_ID = @p0 OR OBJECT_ID IN (SELECT R.OBJECT_ID FROM OBJECT_ROLES R JOIN USER_ROLES U ON U.ROLE_ID = R.ROLE_ID WHERE U.USER_ID = @p0))", UserId).Tables(0)
        Return (From r As DataRow In dt.Rows Select CObj(Full(CStr(r(0))))).ToArray
    End Function

#End Region

#Region "Alert consoles"

    ''' <summary>The alert detail rows of one user, or of all ("*"). FULLURL (the link in the mail) stays empty: no report viewer stands behind the stand-in.</summary>
    <WebMethod()>
    Public Function GetAlertUserDetailForEmailSummary(ByVal UserNameOrStarAll As String, ByVal cert As String) As DataSet
        Return Rows("ALERTUSERDETAILFOREMAILSUMMARY", "SELECT A.REPORT_ID, O.NAME AS REPORT_NAME, A.USER_ID, U.USER_NAME, U.EMAIL, A.CATEGORY, A.CATEGORY_NAME, A.RECORD_COUNT, NULL AS FULLURL," &
            " A.ALERT_TEXT, A.LAST_RAN_ON, A.SUPPRESS_UNTIL FROM ALERT_USER_DETAIL A JOIN USERS U ON U.USER_ID = A.USER_ID LEFT JOIN OBJECTS O ON O.OBJECT_ID = A.REPORT_ID" &
            " WHERE @p0 = '*' OR U.USER_NAME = @p0 ORDER BY U.USER_NAME, A.REPORT_ID", UserNameOrStarAll)
    End Function

    ''' <summary>The users an alert report runs for: those it is shared with by name, and the users of the roles it is shared with.</summary>
    <WebMethod()>
    Public Function GetAllUsersToRunAlertFor(ByVal ReportId As Integer, ByVal cert As String) As DataSet
        Return Rows("ALERTUSERS", "SELECT DISTINCT U.USER_ID, U.USER_NAME FROM USERS U WHERE U.USER_NAME IN (SELECT SHARED_WITH FROM SHARES WHERE OBJECT_ID = @p0)" &
            " OR U.USER_ID IN (SELECT UR.USER_ID FROM USER_ROLES UR JOIN ROLES R ON R.ROLE_ID = UR.ROLE_ID JOIN SHARES S ON S.SHARED_WITH = R.ROLE_NAME WHERE S.OBJECT_ID = @p0)" &
            " ORDER BY U.USER_ID", ReportId)
    End Function

    ''' <summary>Owner name and owner id, joined by the separator (033 splits them itself).</summary>
    <WebMethod()>
    Public Function GetOlapReportOwnerInfo(ByVal ReportId As Integer, ByVal cert As String) As String
        Dim ds As DataSet = Rows("OWNER", "SELECT U.USER_NAME, U.USER_ID FROM OBJECTS O JOIN USERS U ON U.USER_ID = O.OWNER_ID WHERE O.OBJECT_ID = @p0", ReportId)
        If ds.Tables(0).Rows.Count = 0 Then Return Err("No report with id " & ReportId)
        Return CStr(ds.Tables(0).Rows(0)(0)) & Sep() & CStr(ds.Tables(0).Rows(0)(1))
    End Function

    <WebMethod()>
    Public Function GetOlapReportNameById(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As String
        Dim name As Object = Scalar("SELECT O.NAME FROM OBJECTS O JOIN USERS U ON U.USER_ID = O.OWNER_ID WHERE O.OBJECT_ID = @p0 AND U.USER_NAME = @p1", ReportId, Owner)
        If name Is Nothing Then Return Err("No report " & ReportId & " of " & Owner)
        Return CStr(name)
    End Function

    ''' <summary>How many profiles the user has, directly or through a role, in the worlds listed (ids joined by commas).</summary>
    <WebMethod()>
    Public Function GetProfileCountForUserInWorlds(ByVal UserId As Integer, ByVal WorldIds As String, ByVal cert As String) As Integer
        Dim count As Integer = 0
        For Each w As String In If(WorldIds, "").Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            If IsNumeric(w) Then count += CInt(Scalar("SELECT COUNT(DISTINCT P.PROFILE_ID) FROM PROFILES P JOIN PROFILE_MEMBERS M ON M.PROFILE_ID = P.PROFILE_ID WHERE P.WORLD_ID = @p1" &
                " AND (M.USER_ID = @p0 OR M.ROLE_ID IN (SELECT ROLE_ID FROM USER_ROLES WHERE USER_ID = @p0))", UserId, CInt(w)))
        Next
        Return count
    End Function

    <WebMethod()>
    Public Function GetRolesSharedWithOlapReport(ByVal ReportId As Integer, ByVal cert As String) As DataSet
        Return Rows("ROLES", "SELECT R.ROLE_ID, R.ROLE_NAME FROM ROLES R JOIN SHARES S ON S.SHARED_WITH = R.ROLE_NAME WHERE S.OBJECT_ID = @p0 ORDER BY R.ROLE_NAME", ReportId)
    End Function

    ''' <summary>Sets one field (RECORD_COUNT, LAST_RAN_ON, ...) of a user's alert detail for a report.</summary>
    <WebMethod()>
    Public Function UpdateAlertUserDetailField(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String) As String
        Dim fields() As String = {"CATEGORY", "CATEGORY_NAME", "RECORD_COUNT", "ALERT_TEXT", "LAST_RAN_ON", "SUPPRESS_UNTIL"}
        If Array.IndexOf(fields, If(FieldName, "").ToUpper) < 0 Then Return Err("No alert field " & FieldName)
        Exec("INSERT OR IGNORE INTO ALERT_USER_DETAIL (REPORT_ID, USER_ID) VALUES (@p0, @p1)", ReportId, UserId)
        Return Ok(CStr(Exec("UPDATE ALERT_USER_DETAIL SET " & FieldName.ToUpper & " = @p2 WHERE REPORT_ID = @p0 AND USER_ID = @p1", ReportId, UserId, Value)))
    End Function

#End Region

End Class
