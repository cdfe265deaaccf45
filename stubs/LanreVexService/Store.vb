' Stand-in store of the LanreVex web service: users, roles, profiles, shares, alert details and the ids, owners and
' paths of the documents in an SQLite file (Mono.Data.Sqlite); the documents themselves are files in a folder tree
' under the data folder (Web.config's DataFolder). The first start creates the administrator: user admin, password admin.
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.Configuration
Imports Mono.Data.Sqlite

Friend Module Store

    Private ReadOnly m_Lock As New Object
    Private m_Ready As Boolean

    Private Const Schema As String =
        "CREATE TABLE USERS (USER_ID INTEGER PRIMARY KEY AUTOINCREMENT, USER_NAME TEXT NOT NULL UNIQUE COLLATE NOCASE, PASSWORD TEXT," &
        " FIRST_NAME TEXT, LAST_NAME TEXT, EMAIL TEXT, IS_SYSADMIN INTEGER NOT NULL DEFAULT 0);" &
        "CREATE TABLE ROLES (ROLE_ID INTEGER PRIMARY KEY AUTOINCREMENT, ROLE_NAME TEXT NOT NULL UNIQUE COLLATE NOCASE, DESCRIPTION TEXT);" &
        "CREATE TABLE USER_ROLES (USER_ID INTEGER NOT NULL, ROLE_ID INTEGER NOT NULL, PRIMARY KEY (USER_ID, ROLE_ID));" &
        "CREATE TABLE PROFILES (PROFILE_ID INTEGER PRIMARY KEY AUTOINCREMENT, PROFILE_NAME TEXT, WORLD_ID INTEGER, USER_ID INTEGER, ROLE_ID INTEGER, FILTER TEXT);" &
        "CREATE TABLE OBJECTS (OBJECT_ID INTEGER PRIMARY KEY, OBJECT_TYPE TEXT NOT NULL, PATH TEXT NOT NULL UNIQUE COLLATE NOCASE, NAME TEXT," &
        " DESCRIPTION TEXT, OWNER_ID INTEGER, SOURCE_ID INTEGER, SOURCE_TYPE TEXT, CREATED_DATE TEXT, MODIFIED_DATE TEXT);" &
        "CREATE TABLE OBJECT_ROLES (OBJECT_ID INTEGER NOT NULL, ROLE_ID INTEGER NOT NULL, PRIMARY KEY (OBJECT_ID, ROLE_ID));" &
        "CREATE TABLE SHARES (OBJECT_ID INTEGER NOT NULL, SHARED_WITH TEXT NOT NULL COLLATE NOCASE, SHARED_BY TEXT, SHARED_ON TEXT, APP_NAME TEXT);" &
        "CREATE TABLE ALERT_USER_DETAIL (REPORT_ID INTEGER NOT NULL, USER_ID INTEGER NOT NULL, CATEGORY INTEGER, CATEGORY_NAME TEXT, RECORD_COUNT TEXT," &
        " ALERT_TEXT TEXT, LAST_RAN_ON TEXT, SUPPRESS_UNTIL TEXT, PRIMARY KEY (REPORT_ID, USER_ID));" &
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

    Public Function Full(ByVal anyPath As String) As String
        Return Home() & Rel(anyPath)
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
            Using cn As SqliteConnection = Connect(), cmd As SqliteCommand = Command(cn, sql, args), da As New SqliteDataAdapter(cmd)
                da.Fill(ds, tableName)
            End Using
        Catch ex As Exception
            ds = New DataSet
            ds.Tables.Add("ERRORS").Columns.Add("ERROR_MESSAGE")
            ds.Tables(0).Rows.Add(ex.Message)
        End Try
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

End Module
