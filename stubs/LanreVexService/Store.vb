' Stand-in store of the LanreVex web service: users, roles, profiles, shares, alerts, query groups, flash reports, groups,
' statistics and the ids, owners and paths of the documents in an SQLite file (Mono.Data.Sqlite); the documents themselves
' are files in a folder tree under the data folder (Web.config's DataFolder). The first start creates the administrator:
' user admin, password admin.
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.Configuration
Imports Mono.Data.Sqlite

Friend Module Store

    Private ReadOnly m_Lock As New Object
    Private m_Ready As Boolean

    ''' <summary>Role ids are numbered from 100001 on, so that a user's id and a role's id never meet in the lists of
    ''' user-or-role ids the share dialogs send (SetDatasetSharesForUsers, ...).</summary>
    Private Const Schema As String =
        "CREATE TABLE USERS (USER_ID INTEGER PRIMARY KEY AUTOINCREMENT, USER_NAME TEXT NOT NULL UNIQUE COLLATE NOCASE, PASSWORD TEXT," &
        " FIRST_NAME TEXT, LAST_NAME TEXT, EMAIL TEXT, DESCRIPTION TEXT, IS_SYSADMIN INTEGER NOT NULL DEFAULT 0);" &
        "CREATE TABLE ROLES (ROLE_ID INTEGER PRIMARY KEY AUTOINCREMENT, ROLE_NAME TEXT NOT NULL UNIQUE COLLATE NOCASE, ROLE_DESCRIPTION TEXT," &
        " SYSTEM_ADMIN INTEGER NOT NULL DEFAULT 0, OBJECT_ADMINISTRATOR INTEGER NOT NULL DEFAULT 0, OBJECT_DESIGNER INTEGER NOT NULL DEFAULT 0," &
        " OBJECT_USER INTEGER NOT NULL DEFAULT 0);" &
        "INSERT INTO sqlite_sequence (name, seq) VALUES ('ROLES', 100000);" &
        "CREATE TABLE USER_ROLES (USER_ID INTEGER NOT NULL, ROLE_ID INTEGER NOT NULL, PRIMARY KEY (USER_ID, ROLE_ID));" &
        "CREATE TABLE PROFILES (PROFILE_ID INTEGER PRIMARY KEY AUTOINCREMENT, PROFILE_NAME TEXT, DESCRIPTION TEXT, WORLD_ID INTEGER, TABLE_NAME TEXT," &
        " TABLE_ALIAS TEXT, COLUMN_NAME TEXT, COLUMN_TYPE TEXT, OPERATOR TEXT, VALUE1 TEXT, VALUE2 TEXT, AS_SQL TEXT, AS_XPATH TEXT);" &
        "CREATE TABLE PROFILE_MEMBERS (PROFILE_ID INTEGER NOT NULL, USER_ID INTEGER, ROLE_ID INTEGER);" &
        "CREATE TABLE PB_PROFILES (PB_ID INTEGER NOT NULL, PROFILE_ID INTEGER NOT NULL, PRIMARY KEY (PB_ID, PROFILE_ID));" &
        "CREATE TABLE OBJECTS (OBJECT_ID INTEGER PRIMARY KEY, OBJECT_TYPE TEXT NOT NULL, PATH TEXT NOT NULL UNIQUE COLLATE NOCASE, NAME TEXT," &
        " DESCRIPTION TEXT, OWNER_ID INTEGER, SOURCE_ID INTEGER, SOURCE_TYPE TEXT, CREATED_DATE TEXT, MODIFIED_DATE TEXT, GROUP_NAME TEXT," &
        " APP_NAME TEXT, URL TEXT, PUBLISHED INTEGER NOT NULL DEFAULT 0);" &
        "CREATE TABLE OBJECT_ROLES (OBJECT_ID INTEGER NOT NULL, ROLE_ID INTEGER NOT NULL, PRIMARY KEY (OBJECT_ID, ROLE_ID));" &
        "CREATE TABLE SHARES (OBJECT_ID INTEGER NOT NULL, SHARED_WITH TEXT NOT NULL COLLATE NOCASE, SHARED_BY TEXT, SHARED_ON TEXT, APP_NAME TEXT);" &
        "CREATE TABLE LATEST_SHARES (REPORT_ID INTEGER NOT NULL, USER_NAME TEXT NOT NULL COLLATE NOCASE, SHARED_ON TEXT, PRIMARY KEY (REPORT_ID, USER_NAME));" &
        "CREATE TABLE ALERTS (REPORT_ID INTEGER PRIMARY KEY, ALERT_NAME TEXT, ALERT_TEXT TEXT, EMAIL_FLAG TEXT, SHOW_ON_STARTPAGE TEXT, ENABLED TEXT," &
        " CATEGORY INTEGER, CATEGORY_NAME TEXT);" &
        "CREATE TABLE ALERT_USER_DETAIL (REPORT_ID INTEGER NOT NULL, USER_ID INTEGER NOT NULL, CATEGORY INTEGER, CATEGORY_NAME TEXT, RECORD_COUNT TEXT," &
        " ALERT_TEXT TEXT, LAST_RAN_ON TEXT, SUPPRESS_UNTIL TEXT, PRIMARY KEY (REPORT_ID, USER_ID));" &
        "CREATE TABLE QUERY_GROUPS (GROUP_ID TEXT NOT NULL COLLATE NOCASE, QUERY_ID INTEGER NOT NULL, RUN_ORDINAL INTEGER, PRIMARY KEY (GROUP_ID, QUERY_ID));" &
        "CREATE TABLE QUERY_GROUP_LOG (GROUP_ID TEXT NOT NULL COLLATE NOCASE, QUERY_ID INTEGER NOT NULL, GROUP_START_KEY TEXT, RUN_ORDINAL INTEGER," &
        " RUNDATE TEXT, RUNDATENUM INTEGER, PID TEXT, STARTTIME TEXT, ENDTIME TEXT, STATUS TEXT, NUMROWS INTEGER, LOGENTRY TEXT);" &
        "CREATE TABLE FLASH_REPORTS (GROUP_NAME TEXT, GROUP_ORDINAL INTEGER, USER_NAME TEXT COLLATE NOCASE, INDICATOR INTEGER, DESCRIPTION TEXT," &
        " FROM_VALUE_LABEL TEXT, FROM_VALUE TEXT, TO_VALUE_LABEL TEXT, TO_VALUE TEXT);" &
        "CREATE TABLE BLUESKY_GROUPS (GROUP_ID INTEGER PRIMARY KEY, GROUP_NAME TEXT, GROUP_DESC TEXT, CATEGORY TEXT, OWNER_ID INTEGER, IS_PUBLIC TEXT," &
        " IS_CONDITION TEXT, KEYFIELD_NAME TEXT, KEYFIELD_TYPE TEXT, GROUP1_NAME TEXT, GROUP1_TYPE TEXT, GROUP1_VISIBLE TEXT, GROUP2_NAME TEXT," &
        " GROUP2_TYPE TEXT, GROUP2_VISIBLE TEXT, GROUP3_NAME TEXT, GROUP3_TYPE TEXT, GROUP3_VISIBLE TEXT);" &
        "CREATE TABLE BLUESKY_GROUP_VALUES (GROUP_ID INTEGER NOT NULL, KEY_VALUE TEXT, GROUP1_VALUE TEXT, GROUP2_VALUE TEXT, GROUP3_VALUE TEXT);" &
        "CREATE TABLE STATS_LOG (OBJECT_ID INTEGER, OBJECT_NAME TEXT, OBJECT_TYPE TEXT, TRIGGERED_BY TEXT, EVENT_TYPE TEXT, EVENT_VALUE TEXT," &
        " EVENT_NUM_VALUE NUMERIC, EVENT_DATE TEXT);" &
        "CREATE TABLE UNIQUE_IDS (ID INTEGER PRIMARY KEY AUTOINCREMENT, ISSUED_ON TEXT);"

    Public Function Setting(ByVal name As String) As String
        Return WebConfigurationManager.AppSettings(name)
    End Function

    Public Function Sep() As String
        Return Setting("AppSeparator")
    End Function

    Public Function Ok(ByVal ParamArray fields() As String) As String
        If fields.Length = 0 Then Return "[OK]"
        Return "[OK]" & Sep() & String.Join(Sep(), fields)
    End Function

    Public Function Err(ByVal message As String) As String
        Return "[ERROR]" & Sep() & message
    End Function

    ''' <summary>The data folder, full path, without a trailing separator.</summary>
    Public Function Home() As String
        Return Path.GetFullPath(Path.Combine(HttpRuntime.AppDomainAppPath, Setting("DataFolder"))).TrimEnd("/"c)
    End Function

    ''' <summary>A path as the callers give it (full or relative to the home, either slash) made relative to the home: "/World/A.XML".</summary>
    Public Function Rel(ByVal anyPath As String) As String
        Dim s As String = anyPath.Replace("\", "/")
        If s.StartsWith(Home(), StringComparison.OrdinalIgnoreCase) Then s = s.Substring(Home().Length)
        Do While s.Contains("//")
            s = s.Replace("//", "/")
        Loop
        If Not s.StartsWith("/") Then s = "/" & s
        Return s.TrimEnd("/"c)
    End Function

    ''' <summary>The full path of a path the callers give; each part that is not there as given takes the case of an entry
    ''' that is, as on the Windows server the callers were written for (they upper-case the books' data paths).</summary>
    Public Function Full(ByVal anyPath As String) As String
        Dim resolved As String = Home()
        For Each part As String In Rel(anyPath).Split("/"c).Skip(1)
            Dim exact As String = resolved & "/" & part
            If Not File.Exists(exact) AndAlso Not Directory.Exists(exact) AndAlso Directory.Exists(resolved) Then
                exact = If(Directory.EnumerateFileSystemEntries(resolved).FirstOrDefault(
                    Function(e) String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase)), exact)
            End If
            resolved = exact
        Next
        Return resolved
    End Function

    ''' <summary>A document's full path in the form from which the callers cut the home's folders: the home, then the
    ''' path relative to it in backslash form ("/srv/App_Data\Queries\A.XML": GetBlueSkyHomes' home and "\Queries\").</summary>
    Public Function Shown(ByVal anyPath As String) As String
        Return Home() & Rel(anyPath).Replace("/", "\")
    End Function

    Public Function Hash(ByVal password As String) As String
        Using sha As SHA256 = SHA256.Create()
            Return Convert.ToBase64String(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(password)))
        End Using
    End Function

    Private Function Connect() As SqliteConnection
        SyncLock m_Lock
            Dim file As String = Path.Combine(Home(), "LanreVex.db")
            Dim isNew As Boolean = Not System.IO.File.Exists(file)
            Directory.CreateDirectory(Home())
            Dim cn As New SqliteConnection("Data Source=" & file)
            cn.Open()
            If isNew Then
                Using cmd As New SqliteCommand(Schema, cn)
                    cmd.ExecuteNonQuery()
                End Using
                Using cmd As New SqliteCommand("INSERT INTO USERS (USER_NAME, PASSWORD, FIRST_NAME, IS_SYSADMIN) VALUES (@p0, @p1, 'Administrator', 1)", cn)
                    cmd.Parameters.AddWithValue("@p0", "admin")
                    cmd.Parameters.AddWithValue("@p1", Hash("admin"))
                    cmd.ExecuteNonQuery()
                End Using
            End If
            Return cn
        End SyncLock
    End Function

    Private Function Command(ByVal cn As SqliteConnection, ByVal sql As String, ByVal args() As Object) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, cn)
        For i As Integer = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(args(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Public Function Exec(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        Using cn As SqliteConnection = Connect(), cmd As SqliteCommand = Command(cn, sql, args)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using cn As SqliteConnection = Connect(), cmd As SqliteCommand = Command(cn, sql, args)
            Dim o As Object = cmd.ExecuteScalar()
            Return If(o Is DBNull.Value, Nothing, o)
        End Using
    End Function

    ''' <summary>The rows of a query as a DataSet holding one table named as the callers test it (USERS, ROLES, ...).</summary>
    Public Function Rows(ByVal tableName As String, ByVal sql As String, ByVal ParamArray args() As Object) As DataSet
        Dim ds As New DataSet
        Try
            Fill(ds, tableName, sql, args)
        Catch ex As Exception
            ds = ErrorSet(ex.Message)
        End Try
        Return ds
    End Function

    ''' <summary>Adds the rows of a query to a DataSet as a table of the name given.</summary>
    Public Sub Fill(ByVal ds As DataSet, ByVal tableName As String, ByVal sql As String, ByVal ParamArray args() As Object)
        Using cn As SqliteConnection = Connect(), cmd As SqliteCommand = Command(cn, sql, args), da As New SqliteDataAdapter(cmd)
            da.Fill(ds, tableName)
        End Using
    End Sub

    ''' <summary>The error reply of a DataSet method as the callers read it: a first table ERRORS, the message in ERRORMESSAGE.</summary>
    Public Function ErrorSet(ByVal message As String) As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("ERRORS").Columns.Add("ERRORMESSAGE")
        ds.Tables(0).Rows.Add(message)
        Return ds
    End Function

    ''' <summary>A new id for a document (GetUniqueId).</summary>
    Public Function NewId() As Integer
        Return CInt(Scalar("INSERT INTO UNIQUE_IDS (ISSUED_ON) VALUES (@p0); SELECT last_insert_rowid()", Now.ToString("s")))
    End Function

    ''' <summary>The id recorded for a document path, or -1.</summary>
    Public Function ObjectId(ByVal anyPath As String) As Integer
        Dim o As Object = Scalar("SELECT OBJECT_ID FROM OBJECTS WHERE PATH = @p0", Rel(anyPath))
        Return If(o Is Nothing, -1, CInt(o))
    End Function

    ''' <summary>The path recorded for a document id, relative to the home, or Nothing.</summary>
    Public Function ObjectPath(ByVal id As Integer) As String
        Return CStr(Scalar("SELECT PATH FROM OBJECTS WHERE OBJECT_ID = @p0", id))
    End Function

    ''' <summary>The names of the users and roles that the share dialogs' user-or-role ids stand for; unknown ids drop out.</summary>
    Public Function PrincipalNames(ByVal ids() As Object) As List(Of String)
        Dim names As New List(Of String)
        For Each id As Object In If(ids, New Object() {})
            Dim name As Object = Scalar("SELECT USER_NAME FROM USERS WHERE USER_ID = @p0 UNION ALL SELECT ROLE_NAME FROM ROLES WHERE ROLE_ID = @p0", CInt(id))
            If name IsNot Nothing AndAlso Not names.Contains(CStr(name)) Then names.Add(CStr(name))
        Next
        Return names
    End Function

    ''' <summary>SQL condition: the user @p0 may use the document O (an administrator, its owner, or a member of one of its roles).</summary>
    Public Const UserMayUse As String = "((SELECT IS_SYSADMIN FROM USERS WHERE USER_ID = @p0) = 1 OR O.OWNER_ID = @p0" &
        " OR O.OBJECT_ID IN (SELECT R.OBJECT_ID FROM OBJECT_ROLES R JOIN USER_ROLES U ON U.ROLE_ID = R.ROLE_ID WHERE U.USER_ID = @p0))"

    ''' <summary>SQL condition: the share S is with the user named @p0, directly or through one of the user's roles.</summary>
    Public Const SharedWithUser As String = "(S.SHARED_WITH = @p0 OR S.SHARED_WITH IN (SELECT R.ROLE_NAME FROM ROLES R" &
        " JOIN USER_ROLES UR ON UR.ROLE_ID = R.ROLE_ID JOIN USERS X ON X.USER_ID = UR.USER_ID WHERE X.USER_NAME = @p0))"

End Module
