' Stand-in for the LanreVex web service, security: profiles (row filters of a world's table column for the users and
' roles they are given to, also applied to the performance books' data files), the roles of worlds, queries and
' performance books, the security center's object list and a user's access rights to a document.
Imports System.Text
Imports System.Web.Services
Imports System.Xml

Partial Public Class LanreVexWebServices

#Region "Profiles"

    Private Const ProfileColumns As String = "P.PROFILE_ID, P.PROFILE_NAME, P.DESCRIPTION, P.WORLD_ID, P.TABLE_NAME, P.TABLE_ALIAS, P.COLUMN_NAME," &
        " P.COLUMN_TYPE, P.OPERATOR, P.VALUE1, P.VALUE2, P.AS_SQL, P.AS_XPATH"

    ''' <summary>SQL condition: the profile P is given to the user @p0, directly or through one of the user's roles.</summary>
    Private Const ProfileOfUser As String = "P.PROFILE_ID IN (SELECT PROFILE_ID FROM PROFILE_MEMBERS WHERE USER_ID = @p0" &
        " OR ROLE_ID IN (SELECT ROLE_ID FROM USER_ROLES WHERE USER_ID = @p0))"

    <WebMethod()>
    Public Function GetProfiles(ByVal cert As String) As DataSet
        Return Rows("PROFILES", "SELECT " & ProfileColumns & " FROM PROFILES P ORDER BY P.PROFILE_NAME")
    End Function

    <WebMethod()>
    Public Function GetProfileById(ByVal ProfileId As Integer, ByVal cert As String) As DataSet
        Return Rows("PROFILES", "SELECT " & ProfileColumns & " FROM PROFILES P WHERE P.PROFILE_ID = @p0", ProfileId)
    End Function

    <WebMethod()>
    Public Function GetProfilesForUser(ByVal UserId As Integer, ByVal cert As String) As DataSet
        Return Rows("PROFILES", "SELECT " & ProfileColumns & " FROM PROFILES P WHERE " & ProfileOfUser & " ORDER BY P.PROFILE_NAME", UserId)
    End Function

    ''' <summary>The profiles with the name of their world, for the security center's list.</summary>
    <WebMethod()>
    Public Function GetProfilesView(ByVal cert As String) As DataSet
        Return Rows("PROFILES", "SELECT " & ProfileColumns & ", O.NAME AS WORLD_NAME FROM PROFILES P LEFT JOIN OBJECTS O ON O.OBJECT_ID = P.WORLD_ID ORDER BY P.PROFILE_NAME")
    End Function

    <WebMethod()>
    Public Function GetProfilesForPerformanceBook(ByVal PBId As Integer, ByVal cert As String) As DataSet
        Return Rows("PROFILES", "SELECT " & ProfileColumns & " FROM PROFILES P JOIN PB_PROFILES B ON B.PROFILE_ID = P.PROFILE_ID WHERE B.PB_ID = @p0 ORDER BY P.PROFILE_NAME", PBId)
    End Function

    ''' <summary>The book's filter profiles become those given; the reply lists them.</summary>
    <WebMethod()>
    Public Function SetPerformanceBookProfiles(ByVal PBId As Integer, ByVal ProfileIds() As Object, ByVal cert As String) As DataSet
        Try
            Exec("DELETE FROM PB_PROFILES WHERE PB_ID = @p0", PBId)
            For Each id As Object In If(ProfileIds, New Object() {})
                Exec("INSERT OR IGNORE INTO PB_PROFILES (PB_ID, PROFILE_ID) VALUES (@p0, @p1)", PBId, CInt(id))
            Next
        Catch ex As Exception
            Return ErrorSet(ex.Message)
        End Try
        Return GetProfilesForPerformanceBook(PBId, cert)
    End Function

    ''' <summary>A profile's filter as an XPath condition on a data record (the SQL operators of the query designer's profile conditions).</summary>
    Private Shared Function XPathCondition(ByVal column As String, ByVal op As String, ByVal value1 As String, ByVal value2 As String) As String
        Select Case op.Trim.ToUpper
            Case "=", ">", "<", ">=", "<="
                Return column & op.Trim & value1
            Case "<>"
                Return column & "!=" & value1
            Case "IN LIST"
                Return "(" & String.Join(" or ", From v In value1.Split(","c) Select column & "=" & v.Trim) & ")"
            Case "BETWEEN"
                Return "(" & column & ">=" & value1 & " and " & column & "<=" & value2 & ")"
        End Select
        Return Nothing
    End Function

    ''' <summary>A performance book's data file (a &lt;dataset&gt; of &lt;record&gt;s) with only the records the user's profiles
    ''' let through; a profile whose column the data does not hold filters nothing.</summary>
    <WebMethod()>
    Public Function GetProfiledXMLData(ByVal PhysicalXMLPath As String, ByVal UserId As Integer, ByVal cert As String) As String
        If Not File.Exists(Full(PhysicalXMLPath)) Then Return ""
        Dim xml As String = File.ReadAllText(Full(PhysicalXMLPath), Encoding.GetEncoding("ISO-8859-1"))
        Dim conditions As New List(Of String)
        For Each p As DataRow In Rows("PROFILES", "SELECT " & ProfileColumns & " FROM PROFILES P WHERE " & ProfileOfUser, UserId).Tables(0).Rows
            Dim column As String = p("COLUMN_NAME").ToString.Trim
            If column = "" OrElse Not xml.Contains("<" & column & ">") Then Continue For
            Dim condition As String = XPathCondition(column, p("OPERATOR").ToString, p("VALUE1").ToString, p("VALUE2").ToString)
            If condition IsNot Nothing Then conditions.Add(condition)
        Next
        If conditions.Count = 0 Then Return xml
        Dim doc As New XmlDocument With {.XmlResolver = Nothing}
        doc.LoadXml(xml)
        For Each record As XmlNode In doc.SelectNodes("/dataset/record[not(" & String.Join(" and ", conditions) & ")]")
            record.ParentNode.RemoveChild(record)
        Next
        Return doc.OuterXml
    End Function

#End Region

#Region "Roles of worlds, queries and performance books"

    Private Function RolesOf(ByVal objectId As Integer) As DataSet
        Return Rows("ROLES", "SELECT " & RoleColumns & " FROM ROLES R JOIN OBJECT_ROLES O ON O.ROLE_ID = R.ROLE_ID WHERE O.OBJECT_ID = @p0 ORDER BY R.ROLE_NAME", objectId)
    End Function

    ''' <summary>"[OK]&lt;sep&gt;TRUE" once the document is given to the role (Parsers.AddWorldToRole).</summary>
    Private Function AddToRole(ByVal objectId As Integer, ByVal roleId As Integer) As String
        If Scalar("SELECT ROLE_ID FROM ROLES WHERE ROLE_ID = @p0", roleId) Is Nothing Then Return Err("No role with id " & roleId)
        Exec("INSERT OR IGNORE INTO OBJECT_ROLES (OBJECT_ID, ROLE_ID) VALUES (@p0, @p1)", objectId, roleId)
        Return Ok("TRUE")
    End Function

    <WebMethod()>
    Public Function GetRolesForWorld(ByVal WorldId As Integer, ByVal cert As String) As DataSet
        Return RolesOf(WorldId)
    End Function

    <WebMethod()>
    Public Function GetRolesForQuery(ByVal QueryId As Integer, ByVal cert As String) As DataSet
        Return RolesOf(QueryId)
    End Function

    <WebMethod()>
    Public Function GetRolesForPerformanceBook(ByVal PBId As Integer, ByVal cert As String) As DataSet
        Return RolesOf(PBId)
    End Function

    <WebMethod()>
    Public Function AddWorldToRole(ByVal WorldId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
        Return AddToRole(WorldId, RoleId)
    End Function

    <WebMethod()>
    Public Function AddQueryToRole(ByVal QueryId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
        Return AddToRole(QueryId, RoleId)
    End Function

    <WebMethod()>
    Public Function AddPerformanceBookToRole(ByVal PBId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
        Return AddToRole(PBId, RoleId)
    End Function

    ''' <summary>A document's roles become those given (041's role assignment window); the reply lists them.</summary>
    Private Function SetRoles(ByVal objectId As Integer, ByVal roleIds() As Object) As DataSet
        Try
            Exec("DELETE FROM OBJECT_ROLES WHERE OBJECT_ID = @p0", objectId)
            For Each id As Object In If(roleIds, New Object() {})
                Exec("INSERT OR IGNORE INTO OBJECT_ROLES (OBJECT_ID, ROLE_ID) SELECT @p0, ROLE_ID FROM ROLES WHERE ROLE_ID = @p1", objectId, CInt(id))
            Next
        Catch ex As Exception
            Return ErrorSet(ex.Message)
        End Try
        Return RolesOf(objectId)
    End Function

    <WebMethod()>
    Public Function SetWorldRoles(ByVal WorldId As Integer, ByVal RoleIds() As Object, ByVal cert As String) As DataSet
        Return SetRoles(WorldId, RoleIds)
    End Function

    <WebMethod()>
    Public Function SetQueryRoles(ByVal QueryId As Integer, ByVal RoleIds() As Object, ByVal cert As String) As DataSet
        Return SetRoles(QueryId, RoleIds)
    End Function

    <WebMethod()>
    Public Function SetPerformanceBookRoles(ByVal PBId As Integer, ByVal RoleIds() As Object, ByVal cert As String) As DataSet
        Return SetRoles(PBId, RoleIds)
    End Function

    <WebMethod()>
    Public Function RemoveWorldFromRole(ByVal WorldId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
        If Exec("DELETE FROM OBJECT_ROLES WHERE OBJECT_ID = @p0 AND ROLE_ID = @p1", WorldId, RoleId) = 0 Then Return Err("World " & WorldId & " is not in role " & RoleId)
        Return Ok("TRUE")
    End Function

    <WebMethod()>
    Public Function GetRoleByName(ByVal RoleName As String, ByVal cert As String) As DataSet
        Return Rows("ROLES", "SELECT " & RoleColumns & " FROM ROLES R WHERE R.ROLE_NAME = @p0", RoleName)
    End Function

    <WebMethod()>
    Public Function GetRoleId(ByVal RoleName As String, ByVal cert As String) As String
        Dim id As Object = Scalar("SELECT ROLE_ID FROM ROLES WHERE ROLE_NAME = @p0", RoleName)
        If id Is Nothing Then Return Err("No role " & RoleName)
        Return Ok(CStr(id))
    End Function

#End Region

#Region "Security center and access rights"

    ''' <summary>Every user, role and profile, as the security center's tree lists them.</summary>
    <WebMethod()>
    Public Function GetSecurityObjectsList(ByVal cert As String) As DataSet
        Return Rows("SecurityObjects", "SELECT USER_ID AS OBJECT_ID, 'USER' AS OBJECT_TYPE, USER_NAME AS OBJECT_NAME, DESCRIPTION AS OBJECT_DESC FROM USERS" &
            " UNION ALL SELECT ROLE_ID, 'ROLE', ROLE_NAME, ROLE_DESCRIPTION FROM ROLES UNION ALL SELECT PROFILE_ID, 'PROFILE', PROFILE_NAME, DESCRIPTION FROM PROFILES")
    End Function

    ''' <summary>What the user may do with a document: ADMINISTRATOR (an administrator, its owner, or a role of the user that
    ''' administers the system or the document), DESIGNER, USER, or NONE, by the flags of the user's roles the document is given to.</summary>
    <WebMethod()>
    Public Function GetUserAccessRightsToObject(ByVal ObjectId As Integer, ByVal UserId As Integer, ByVal ObjectType As String, ByVal cert As String) As String
        If CInt(Scalar("SELECT COUNT(*) FROM USERS WHERE USER_ID = @p0 AND IS_SYSADMIN = 1", UserId)) > 0 OrElse
           CInt(Scalar("SELECT COUNT(*) FROM OBJECTS WHERE OBJECT_ID = @p0 AND OWNER_ID = @p1", ObjectId, UserId)) > 0 OrElse
           CInt(Scalar("SELECT COUNT(*) FROM ROLES R JOIN USER_ROLES U ON U.ROLE_ID = R.ROLE_ID WHERE U.USER_ID = @p0 AND R.SYSTEM_ADMIN = -1", UserId)) > 0 Then
            Return "ADMINISTRATOR"
        End If
        Dim flags As DataTable = Rows("FLAGS", "SELECT MIN(R.OBJECT_ADMINISTRATOR), MIN(R.OBJECT_DESIGNER), MIN(R.OBJECT_USER) FROM ROLES R" &
            " JOIN OBJECT_ROLES O ON O.ROLE_ID = R.ROLE_ID JOIN USER_ROLES U ON U.ROLE_ID = R.ROLE_ID WHERE O.OBJECT_ID = @p0 AND U.USER_ID = @p1", ObjectId, UserId).Tables(0)
        Dim names() As String = {"ADMINISTRATOR", "DESIGNER", "USER"}
        For i As Integer = 0 To 2
            If Not IsDBNull(flags.Rows(0)(i)) AndAlso CInt(flags.Rows(0)(i)) = -1 Then Return names(i)
        Next
        Return "NONE"
    End Function

#End Region

End Class
