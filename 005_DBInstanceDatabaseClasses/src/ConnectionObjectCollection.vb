' Holds the settings for one database connection and turns them into a provider-specific
' connection string, along with a list type that stores, finds and removes those settings by name,
' type or position. Setting ConnectionType, Driver, Server, Catalog, UserName, Password or
' OtherParams immediately rebuilds the cached string through the parameterless BuildConnectString.
' The public overloads let callers ask instead for the run-direct server or a masked password.
' Each overload dispatches on the connection type to one private builder, stores the result in
' m_ConnectString and returns it. Custom serialization writes every field except the cached string
' under its own field name, and the deserializing constructor restores each field independently
' with a fallback.
Imports System.Runtime.Serialization

#Region " Class ConnectionObject "

	''' <summary>
	''' Serialization is handled by hand through ISerializable, so the key strings used in
	''' GetObjectData and the deserializing constructor must stay identical; renaming one on either
	''' side silently drops that value to its fallback.
	''' </summary>
	<Serializable()> _
Public Class ConnectionObject
    Implements System.Runtime.Serialization.ISerializable


#Region " Constructors "

    ''' <summary>
    ''' A new instance keeps the field initializers: ODBC type, empty strings, date format
    ''' MM/dd/yyyy, OtherParams Nothing and zero rows per transaction.
    ''' </summary>
    Sub New()

    End Sub

#End Region

#Region " Clone Function "

    ''' <summary>
    ''' Returns a new object carrying this one's connection settings but with DescriptiveName
    ''' blanked, so the copy can be named separately; DefaultRowsPerTransaction is not carried over
    ''' and stays at the new object's initial value of zero.
    ''' </summary>
    Public Function Clone() As ConnectionObject

        Dim loConnectionObject As New ConnectionObject

        loConnectionObject.DescriptiveName = ""
        ' These go through the property setters, so each assignment of a string-affecting property
        ' rebuilds the copy's cached string; after the last one it matches the copied settings.
        loConnectionObject.ConnectionType = Me.ConnectionType
        loConnectionObject.Driver = Me.Driver
        loConnectionObject.Server = Me.Server
        loConnectionObject.UseAlternateServerForRunDirect = Me.UseAlternateServerForRunDirect
        loConnectionObject.ServerForRunDirect = Me.ServerForRunDirect
        loConnectionObject.Catalog = Me.Catalog
        loConnectionObject.UserName = Me.UserName
        loConnectionObject.Password = Me.Password
        loConnectionObject.OtherParams = Me.OtherParams
        loConnectionObject.DefaultDateFormat = Me.DefaultDateFormat
        loConnectionObject.DatabaseMatrixMapping = Me.DatabaseMatrixMapping

        Return loConnectionObject

    End Function

#End Region

#Region " GetObjectData "

    ''' <summary>
    ''' Writes thirteen values, one per field, keyed by the field name; m_ConnectString is not
    ''' written, so a restored object holds no cached string until a BuildConnectString overload or
    ''' a rebuilding setter runs.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

        info.AddValue("m_ConnectionType", Me.m_ConnectionType)
        info.AddValue("m_Driver", Me.m_Driver)
        info.AddValue("m_Server", Me.m_Server)
        info.AddValue("m_UseAlternateServerForRunDirect", Me.m_UseAlternateServerForRunDirect)
        info.AddValue("m_ServerForRunDirect", Me.m_ServerForRunDirect)
        info.AddValue("m_Catalog", Me.m_Catalog)
        info.AddValue("m_UserName", Me.m_UserName)
        info.AddValue("m_Password", Me.m_Password)
        info.AddValue("m_OtherParams", Me.m_OtherParams)
        info.AddValue("m_DefaultDateFormat", Me.m_DefaultDateFormat)
        info.AddValue("m_DefaultRowsPerTransaction", Me.m_DefaultRowsPerTransaction)
        info.AddValue("m_DescriptiveName", Me.m_DescriptiveName)
        info.AddValue("m_DatabaseMatrixMapping", Me.m_DatabaseMatrixMapping)

    End Sub

#End Region

#Region " Deserialize Constructor "

    ''' <summary>
    ''' Each field is read inside its own Try, so a stream that lacks a key, or stores it as an
    ''' incompatible type, loses only that field rather than failing the whole object.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Try
            Me.m_ConnectionType = CType(info.GetValue("m_ConnectionType", GetType(DatabaseClasses.ConnectionTypes)), ConnectionTypes)
        Catch ex As Exception
            ' Fallbacks here do not all match the field initializers: the date format falls back
            ' to yyyy-MM-dd instead of MM/dd/yyyy, and rows per transaction falls back to 1000
            ' instead of 0.
            Me.m_ConnectionType = ConnectionTypes.Odbc
        End Try
        Try
            ' Fields are assigned directly rather than through the properties, so no setter runs
            ' and no connection string is built while the object is restored.
            Me.m_Driver = info.GetValue("m_Driver", GetType(String))
        Catch ex As Exception
            Me.m_Driver = ""
        End Try
        Try
            Me.m_Server = info.GetValue("m_Server", GetType(String))
        Catch ex As Exception
            Me.m_Server = ""
        End Try
        Try
            Me.m_UseAlternateServerForRunDirect = info.GetValue("m_UseAlternateServerForRunDirect", GetType(Boolean))
        Catch ex As Exception
            Me.m_UseAlternateServerForRunDirect = False
        End Try
        Try
            Me.m_ServerForRunDirect = info.GetValue("m_ServerForRunDirect", GetType(String))
        Catch ex As Exception
            Me.m_ServerForRunDirect = ""
        End Try
        Try
            Me.m_Catalog = info.GetValue("m_Catalog", GetType(String))
        Catch ex As Exception
            Me.m_Catalog = ""
        End Try
        Try
            Me.m_UserName = info.GetValue("m_UserName", GetType(String))
        Catch ex As Exception
            Me.m_UserName = ""
        End Try
        Try
            Me.m_Password = info.GetValue("m_Password", GetType(String))
        Catch ex As Exception
            Me.m_Password = ""
        End Try
        Try
            Me.m_OtherParams = info.GetValue("m_OtherParams", GetType(String))
        Catch ex As Exception
            Me.m_OtherParams = ""
        End Try
        Try
            Me.m_DefaultDateFormat = info.GetValue("m_DefaultDateFormat", GetType(String))
        Catch ex As Exception
            Me.m_DefaultDateFormat = "yyyy-MM-dd"
        End Try
        Try
            Me.m_DefaultRowsPerTransaction = info.GetValue("m_DefaultRowsPerTransaction", GetType(Integer))
        Catch ex As Exception
            Me.m_DefaultRowsPerTransaction = 1000
        End Try
        Try
            Me.m_DescriptiveName = info.GetValue("m_DescriptiveName", GetType(String))
        Catch ex As Exception
            Me.m_DescriptiveName = ""
        End Try
        Try
            Me.m_DatabaseMatrixMapping = info.GetValue("m_DatabaseMatrixMapping", GetType(String))
        Catch ex As Exception
            Me.m_DatabaseMatrixMapping = ""
        End Try

    End Sub

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Backing fields for the public properties; the builders read these directly, and several of
    ''' them are never checked for Nothing before concatenation, which VB's &amp; operator treats as
    ''' an empty string.
    ''' </summary>
    Private m_DescriptiveName As String = ""
    Private m_DatabaseMatrixMapping As String = ""
    Private m_ConnectionType As ConnectionTypes = ConnectionTypes.Odbc
    Private m_Driver As String = ""
    Private m_Server As String = ""
    Private m_UseAlternateServerForRunDirect As Boolean = False
    Private m_ServerForRunDirect As String = ""
    Private m_Catalog As String = ""
    Private m_UserName As String = ""
    Private m_Password As String = ""
    ''' <summary>
    ''' Has no initializer, so it starts as Nothing; every builder that uses it checks for Nothing
    ''' before trimming.
    ''' </summary>
    Private m_OtherParams As String
    ''' <summary>
    ''' Cache of the most recent BuildConnectString result; it is overwritten whenever any overload
    ''' runs, including the automatic rebuild inside the setters.
    ''' </summary>
    Private m_ConnectString As String
    Private m_DefaultDateFormat As String = "MM/dd/yyyy"
    ''' <summary>
    ''' Starts at zero on a new object; only the deserialization fallback supplies 1000.
    ''' </summary>
    Private m_DefaultRowsPerTransaction As Integer

#End Region

#Region " Public Properties "

    Public Property DatabaseMatrixMapping() As String
        Get
            Return m_DatabaseMatrixMapping
        End Get
        Set(ByVal Value As String)
            m_DatabaseMatrixMapping = Value
        End Set
    End Property

    Public Property DescriptiveName() As String
        Get
            Return m_DescriptiveName
        End Get
        Set(ByVal Value As String)
            m_DescriptiveName = Value
        End Set
    End Property

    ''' <summary>
    ''' Changing the type re-dispatches the cached string to a different builder at once, for
    ''' example switching from Odbc to MsSql turns "DSN=..." into "Data Source=...".
    ''' </summary>
    Public Property ConnectionType() As ConnectionTypes
        Get
            Return m_ConnectionType
        End Get
        Set(ByVal Value As ConnectionTypes)
            m_ConnectionType = Value
            Call Me.BuildConnectString()
        End Set
    End Property

    Public Property Driver() As String
        Get
            Return m_Driver
        End Get
        Set(ByVal Value As String)
            m_Driver = Value
            Call Me.BuildConnectString()
        End Set
    End Property

    Public Property Server() As String
        Get
            Return m_Server
        End Get
        Set(ByVal Value As String)
            m_Server = Value
            Call Me.BuildConnectString()
        End Set
    End Property

    ''' <summary>
    ''' This setter and ServerForRunDirect do not rebuild the cached string, because the alternate
    ''' server is only used when a caller passes RunningDirect = True to an overload.
    ''' </summary>
    Public Property UseAlternateServerForRunDirect() As Boolean
        Get
            Return m_UseAlternateServerForRunDirect
        End Get
        Set(ByVal Value As Boolean)
            m_UseAlternateServerForRunDirect = Value
        End Set
    End Property

    Public Property ServerForRunDirect() As String
        Get
            Return m_ServerForRunDirect
        End Get
        Set(ByVal Value As String)
            m_ServerForRunDirect = Value
        End Set
    End Property

    Public Property Catalog() As String
        Get
            Return m_Catalog
        End Get
        Set(ByVal Value As String)
            m_Catalog = Value
            Call Me.BuildConnectString()
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return m_UserName
        End Get
        Set(ByVal Value As String)
            m_UserName = Value
            Call Me.BuildConnectString()
        End Set
    End Property

    Public Property Password() As String
        Get
            Return m_Password
        End Get
        Set(ByVal Value As String)
            m_Password = Value
            Call Me.BuildConnectString()
        End Set
    End Property

    Public Property OtherParams() As String
        Get
            Return m_OtherParams
        End Get
        Set(ByVal Value As String)
            m_OtherParams = Value
            Call Me.BuildConnectString()
        End Set
    End Property

    ''' <summary>
    ''' Neither date format nor rows per transaction take part in any connection string, so their
    ''' setters skip the rebuild.
    ''' </summary>
    Public Property DefaultDateFormat() As String
        Get
            Return m_DefaultDateFormat
        End Get
        Set(ByVal Value As String)
            m_DefaultDateFormat = Value
        End Set
    End Property

    Public Property DefaultRowsPerTransaction() As Integer
        Get
            Return m_DefaultRowsPerTransaction
        End Get
        Set(ByVal Value As Integer)
            m_DefaultRowsPerTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Full overload: RunningDirect lets the MsSql, OLE DB, Access, Excel, Oracle, MySQL and
    ''' PostgreSQL builders pick the alternate server, and HidePassword replaces the password with
    ''' asterisks so the result can be displayed. ODBC and SQLite ignore RunningDirect. A type with
    ''' no Case here leaves m_ConnectString at its previous value, and that value is returned.
    ''' </summary>
    Public Function BuildConnectString(ByVal RunningDirect As Boolean, ByVal HidePassword As Boolean) As String

        Select Case m_ConnectionType
            Case ConnectionTypes.MsSql
                m_ConnectString = Me.BuildMSSQLConnectString(RunningDirect, HidePassword)
            Case ConnectionTypes.Odbc
                m_ConnectString = Me.BuildODBCConnectString(HidePassword)
            Case ConnectionTypes.Oledb
                m_ConnectString = Me.BuildOLEDBConnectString(RunningDirect, HidePassword)
            Case ConnectionTypes.Access
                m_ConnectString = Me.BuildOLEDBConnectString(RunningDirect, HidePassword)
            Case ConnectionTypes.Excel
                m_ConnectString = Me.BuildOLEDBConnectString(RunningDirect, HidePassword)
            Case ConnectionTypes.Oracle
                m_ConnectString = Me.BuildOracleConnectString(RunningDirect, HidePassword)
            Case ConnectionTypes.SqlLite
                m_ConnectString = Me.BuildSqlLiteConnectString(HidePassword)
            Case ConnectionTypes.MySQL
                m_ConnectString = Me.BuildMySQLConnectString(RunningDirect, HidePassword)
            Case ConnectionTypes.PostgreSQL
                m_ConnectString = Me.BuildPostgreSQLConnectString(RunningDirect, HidePassword)
        End Select

        Return m_ConnectString

    End Function

    ''' <summary>
    ''' Same dispatch as the full overload with HidePassword fixed at False, so the real password is
    ''' always included.
    ''' </summary>
    Public Function BuildConnectString(ByVal RunningDirect As Boolean) As String

        Select Case m_ConnectionType
            Case ConnectionTypes.MsSql
                m_ConnectString = Me.BuildMSSQLConnectString(RunningDirect, False)
            Case ConnectionTypes.Odbc
                m_ConnectString = Me.BuildODBCConnectString(False)
            Case ConnectionTypes.Oledb
                m_ConnectString = Me.BuildOLEDBConnectString(RunningDirect, False)
            Case ConnectionTypes.Access
                m_ConnectString = Me.BuildOLEDBConnectString(RunningDirect, False)
            Case ConnectionTypes.Excel
                m_ConnectString = Me.BuildOLEDBConnectString(RunningDirect, False)
            Case ConnectionTypes.Oracle
                m_ConnectString = Me.BuildOracleConnectString(RunningDirect, False)
            Case ConnectionTypes.SqlLite
                m_ConnectString = Me.BuildSqlLiteConnectString(False)
            Case ConnectionTypes.MySQL
                m_ConnectString = Me.BuildMySQLConnectString(RunningDirect, False)
            Case ConnectionTypes.PostgreSQL
                m_ConnectString = Me.BuildPostgreSQLConnectString(RunningDirect, False)
        End Select

        Return m_ConnectString

    End Function

    ''' <summary>
    ''' Used by the setters after every change; it always builds for the main server with the real
    ''' password, so m_ConnectString as cached by the setters never contains the alternate server or
    ''' a masked password.
    ''' </summary>
    Public Function BuildConnectString() As String

        Select Case m_ConnectionType
            Case ConnectionTypes.MsSql
                m_ConnectString = Me.BuildMSSQLConnectString(False, False)
            Case ConnectionTypes.Odbc
                m_ConnectString = Me.BuildODBCConnectString(False)
            Case ConnectionTypes.Oledb
                m_ConnectString = Me.BuildOLEDBConnectString(False, False)
            Case ConnectionTypes.Access
                m_ConnectString = Me.BuildOLEDBConnectString(False, False)
            Case ConnectionTypes.Excel
                m_ConnectString = Me.BuildOLEDBConnectString(False, False)
            Case ConnectionTypes.Oracle
                m_ConnectString = Me.BuildOracleConnectString(False, False)
            Case ConnectionTypes.SqlLite
                m_ConnectString = Me.BuildSqlLiteConnectString(False)
            Case ConnectionTypes.MySQL
                m_ConnectString = Me.BuildMySQLConnectString(False, False)
            Case ConnectionTypes.PostgreSQL
                m_ConnectString = Me.BuildPostgreSQLConnectString(False, False)
        End Select

        Return m_ConnectString

    End Function

#End Region

#Region " Builder Functions "

    ''' <summary>
    ''' ODBC strings use Driver as the DSN name. Example: Driver "Sales", UserName "app", Password
    ''' "pw", OtherParams "Timeout=5" gives "DSN=Sales;uid=app;pwd=pw;Timeout=5". Catalog and both
    ''' server fields are not used.
    ''' </summary>
    Private Function BuildODBCConnectString(ByVal HidePassword As Boolean) As String

        Dim lsConnectString As String
        lsConnectString = "DSN=" & Me.m_Driver

        If Me.m_UserName IsNot Nothing Then
            ' Blank or whitespace-only values are omitted entirely rather than written as an empty
            ' key, but a non-blank value is appended untrimmed.
            If Me.m_UserName.Trim <> "" Then
                lsConnectString = lsConnectString & ";uid=" & Me.m_UserName
            End If
        End If

        If Me.m_Password IsNot Nothing Then
            If Me.m_Password.Trim <> "" Then
                If HidePassword Then
                    ' The ODBC mask is seven asterisks, while the other builders use five.
                    lsConnectString += ";pwd=*******"
                Else
                    lsConnectString = lsConnectString & ";pwd=" & Me.m_Password
                End If
            End If
        End If

        If Me.m_OtherParams IsNot Nothing Then
            If Me.m_OtherParams.Trim <> "" Then
                Dim lsParams As String
                lsParams = Me.m_OtherParams
                ' OtherParams is appended verbatim after a semicolon, so it must already be in
                ' key=value form, with further pairs separated by semicolons.
                lsConnectString = lsConnectString & ";" & lsParams
            End If
        End If

        Return lsConnectString

    End Function

    ''' <summary>
    ''' Shared by the Oledb, Access and Excel types; Driver supplies the Provider value and Server
    ''' the Data Source. Example: Driver "P", Server "db1", Catalog "Main", no user gives
    ''' "Provider=P;Data Source=db1;Initial Catalog=Main".
    ''' </summary>
    Private Function BuildOLEDBConnectString(ByVal RunningDirect As Boolean, ByVal HidePassword As Boolean) As String

        Dim lsDriver As String = ""
        Try
            lsDriver = Me.m_Driver
        Catch ex As Exception

        End Try
        If lsDriver Is Nothing Then
            lsDriver = ""
        End If

        Dim lsConnectString As String
        lsConnectString = "Provider=" & lsDriver


        If RunningDirect Then
            ' VB's And evaluates both operands, so m_ServerForRunDirect must be non-Nothing before
            ' .Trim runs on it. Normalizing here writes "" back into the field as a side effect.
            If Me.m_ServerForRunDirect Is Nothing Then
                Me.m_ServerForRunDirect = ""
            End If
            ' The alternate server is chosen only when all three hold: RunningDirect is True, the
            ' flag is set and the alternate name is non-blank. Otherwise the string falls back to
            ' m_Server, for example when the flag is set but ServerForRunDirect is "  ".
            If Me.m_UseAlternateServerForRunDirect And Me.m_ServerForRunDirect.Trim <> "" Then
                lsConnectString = lsConnectString & ";Data Source=" & Me.m_ServerForRunDirect
            Else
                lsConnectString = lsConnectString & ";Data Source=" & Me.m_Server
            End If
        Else
            lsConnectString = lsConnectString & ";Data Source=" & Me.m_Server
        End If

        If Me.m_UserName IsNot Nothing Then
            If Me.m_UserName.Trim <> "" Then
                lsConnectString = lsConnectString & ";User ID=" & Me.m_UserName
            End If
        End If

        If Me.m_Password IsNot Nothing Then
            If Me.m_Password.Trim <> "" Then
                If HidePassword Then
                    ' The masked form still shows that a password exists; the mask length does not
                    ' reflect the real password's length.
                    lsConnectString += ";Password=*****"
                Else
                    lsConnectString = lsConnectString & ";Password=" & Me.m_Password
                End If
            End If
        End If

        If Me.m_Catalog IsNot Nothing Then
            If Me.m_Catalog.Trim <> "" Then
                lsConnectString = lsConnectString & ";Initial Catalog=" & Me.m_Catalog
            End If
        End If

        If Me.m_OtherParams IsNot Nothing Then
            If Me.m_OtherParams.Trim <> "" Then
                Dim lsParams As String
                lsParams = Me.m_OtherParams
                lsConnectString = lsConnectString & ";" & lsParams
            End If
        End If

        Return lsConnectString

    End Function

    ''' <summary>
    ''' Same key layout as the OLE DB builder but without a Provider entry, so Driver plays no part
    ''' in the result; the server choice follows the same three-way rule.
    ''' </summary>
    Private Function BuildMSSQLConnectString(ByVal RunningDirect As Boolean, ByVal HidePassword As Boolean) As String

        Dim lsDriver As String = ""

        Dim lsConnectString As String = ""

        If RunningDirect Then
            If Me.m_ServerForRunDirect Is Nothing Then
                Me.m_ServerForRunDirect = ""
            End If
            If Me.m_UseAlternateServerForRunDirect And Me.m_ServerForRunDirect.Trim <> "" Then
                lsConnectString = "Data Source=" & Me.m_ServerForRunDirect
            Else
                lsConnectString = "Data Source=" & Me.m_Server
            End If
        Else
            lsConnectString = "Data Source=" & Me.m_Server
        End If

        If Me.m_UserName IsNot Nothing Then
            If Me.m_UserName.Trim <> "" Then
                lsConnectString = lsConnectString & ";User ID=" & Me.m_UserName
            End If
        End If

        If Me.m_Password IsNot Nothing Then
            If Me.m_Password.Trim <> "" Then
                If HidePassword Then
                    lsConnectString += ";Password=*****"
                Else
                    lsConnectString = lsConnectString & ";Password=" & Me.m_Password
                End If
            End If
        End If

        If Me.m_Catalog IsNot Nothing Then
            If Me.m_Catalog.Trim <> "" Then
                lsConnectString = lsConnectString & ";Initial Catalog=" & Me.m_Catalog
            End If
        End If

        If Me.m_OtherParams IsNot Nothing Then
            If Me.m_OtherParams.Trim <> "" Then
                Dim lsParams As String
                lsParams = Me.m_OtherParams
                lsConnectString = lsConnectString & ";" & lsParams
            End If
        End If

        Return lsConnectString

    End Function

    ''' <summary>
    ''' Produces the same keys and order as the MSSQL builder (Data Source, User ID, Password,
    ''' Initial Catalog, then OtherParams), so the two results differ only through the field values.
    ''' </summary>
    Private Function BuildMySQLConnectString(ByVal RunningDirect As Boolean, ByVal HidePassword As Boolean) As String

        Dim lsDriver As String = ""

        Dim lsConnectString As String = ""

        If RunningDirect Then
            If Me.m_ServerForRunDirect Is Nothing Then
                Me.m_ServerForRunDirect = ""
            End If
            If Me.m_UseAlternateServerForRunDirect And Me.m_ServerForRunDirect.Trim <> "" Then
                lsConnectString = "Data Source=" & Me.m_ServerForRunDirect
            Else
                lsConnectString = "Data Source=" & Me.m_Server
            End If
        Else
            lsConnectString = "Data Source=" & Me.m_Server
        End If

        If Me.m_UserName IsNot Nothing Then
            If Me.m_UserName.Trim <> "" Then
                lsConnectString = lsConnectString & ";User ID=" & Me.m_UserName
            End If
        End If

        If Me.m_Password IsNot Nothing Then
            If Me.m_Password.Trim <> "" Then
                If HidePassword Then
                    lsConnectString += ";Password=*****"
                Else
                    lsConnectString = lsConnectString & ";Password=" & Me.m_Password
                End If
            End If
        End If

        If Me.m_Catalog IsNot Nothing Then
            If Me.m_Catalog.Trim <> "" Then
                lsConnectString = lsConnectString & ";Initial Catalog=" & Me.m_Catalog
            End If
        End If

        If Me.m_OtherParams IsNot Nothing Then
            If Me.m_OtherParams.Trim <> "" Then
                Dim lsParams As String
                lsParams = Me.m_OtherParams
                lsConnectString = lsConnectString & ";" & lsParams
            End If
        End If

        Return lsConnectString

    End Function

    ''' <summary>
    ''' The MySQL builder's layout in the keys the Npgsql provider reads: Server, User ID, Password, Database.
    ''' </summary>
    Private Function BuildPostgreSQLConnectString(ByVal RunningDirect As Boolean, ByVal HidePassword As Boolean) As String

        Dim lsConnectString As String = ""

        ' The Nothing check runs whether or not RunningDirect is set, because the combined
        ' condition below uses And and always trims the alternate name.
        If Me.m_ServerForRunDirect Is Nothing Then
            Me.m_ServerForRunDirect = ""
        End If
        ' Folding RunningDirect into the same test gives the same server choice as the nested form
        ' used in the other builders.
        If RunningDirect And Me.m_UseAlternateServerForRunDirect And Me.m_ServerForRunDirect.Trim <> "" Then
            lsConnectString = "Server=" & Me.m_ServerForRunDirect
        Else
            lsConnectString = "Server=" & Me.m_Server
        End If

        If Me.m_UserName IsNot Nothing AndAlso Me.m_UserName.Trim <> "" Then
            lsConnectString = lsConnectString & ";User ID=" & Me.m_UserName
        End If

        If Me.m_Password IsNot Nothing AndAlso Me.m_Password.Trim <> "" Then
            If HidePassword Then
                lsConnectString += ";Password=*****"
            Else
                lsConnectString = lsConnectString & ";Password=" & Me.m_Password
            End If
        End If

        If Me.m_Catalog IsNot Nothing AndAlso Me.m_Catalog.Trim <> "" Then
            lsConnectString = lsConnectString & ";Database=" & Me.m_Catalog
        End If

        If Me.m_OtherParams IsNot Nothing AndAlso Me.m_OtherParams.Trim <> "" Then
            lsConnectString = lsConnectString & ";" & Me.m_OtherParams
        End If

        Return lsConnectString

    End Function

    ''' <summary>
    ''' Same layout as the MSSQL builder but with no catalog entry; Catalog is ignored for Oracle
    ''' connections.
    ''' </summary>
    Private Function BuildOracleConnectString(ByVal RunningDirect As Boolean, ByVal HidePassword As Boolean) As String

        Dim lsDriver As String = ""

        Dim lsConnectString As String = ""

        If RunningDirect Then
            If Me.m_ServerForRunDirect Is Nothing Then
                Me.m_ServerForRunDirect = ""
            End If
            If Me.m_UseAlternateServerForRunDirect And Me.m_ServerForRunDirect.Trim <> "" Then
                lsConnectString = "Data Source=" & Me.m_ServerForRunDirect
            Else
                lsConnectString = "Data Source=" & Me.m_Server
            End If
        Else
            lsConnectString = "Data Source=" & Me.m_Server
        End If

        If Me.m_UserName IsNot Nothing Then
            If Me.m_UserName.Trim <> "" Then
                lsConnectString = lsConnectString & ";User ID=" & Me.m_UserName
            End If
        End If

        If Me.m_Password IsNot Nothing Then
            If Me.m_Password.Trim <> "" Then
                If HidePassword Then
                    lsConnectString += ";Password=*****"
                Else
                    lsConnectString = lsConnectString & ";Password=" & Me.m_Password
                End If
            End If
        End If

        If Me.m_OtherParams IsNot Nothing Then
            If Me.m_OtherParams.Trim <> "" Then
                Dim lsParams As String
                lsParams = Me.m_OtherParams
                lsConnectString = lsConnectString & ";" & lsParams
            End If
        End If

        Return lsConnectString

    End Function

    ''' <summary>
    ''' Only Server is used, as the database file path; credentials, catalog, OtherParams and
    ''' HidePassword have no effect, so the masked and unmasked results are identical.
    ''' </summary>
    Private Function BuildSqlLiteConnectString(ByVal HidePassword As Boolean) As String

        Return "Data Source=" & Me.m_Server

    End Function

    ''' <summary>
    ''' Maps the connection type to a fixed mapping name string; Odbc, Oledb and any type without
    ''' its own Case, PostgreSQL among them, all map to "ANSI".
    ''' </summary>
    Public Function GetDBTypeMappingName() As String
        Select Case m_ConnectionType
            Case ConnectionTypes.Access
                Return "MS Access"
            Case ConnectionTypes.Excel
                Return "MS Excel"
            Case ConnectionTypes.MsSql
                Return "MS SQL Server"
            Case ConnectionTypes.MySQL
                Return "MySQL"
            Case ConnectionTypes.Odbc
                Return "ANSI"
            Case ConnectionTypes.Oledb
                Return "ANSI"
            Case ConnectionTypes.Oracle
                Return "Oracle"
            Case ConnectionTypes.SqlLite
                Return "BlueSky Database"
            Case Else
                Return "ANSI"
        End Select
    End Function

#End Region

End Class

#End Region

#Region " Class ConnectionObjectCollection "

    ''' <summary>
    ''' List of ConnectionObject instances kept in CollectionBase's InnerList; lookups by name
    ''' compare case-insensitively and, on duplicates, resolve to the last match.
    ''' </summary>
    <Serializable()> Public Class ConnectionObjectCollection
        Inherits CollectionBase

#Region " Public Functions "

        ''' <summary>
        ''' Stores the instance itself and returns that same reference; nothing stops a duplicate or
        ''' a Nothing entry from being added.
        ''' </summary>
        Function Add(ByVal Value As ConnectionObject) As ConnectionObject
            Me.InnerList.Add(Value)
            Add = Value
        End Function

        ''' <summary>
        ''' Adds the other collection's items by reference, so both collections then share the same
        ''' ConnectionObject instances, and changes through one are seen through the other.
        ''' </summary>
        Sub AppendCollection(ByVal Objects As ConnectionObjectCollection)
            Me.InnerList.AddRange(Objects)
        End Sub

        ''' <summary>
        ''' Builds independent copies of every item through the property setters. Unlike
        ''' ConnectionObject.Clone, this copies DescriptiveName and DefaultRowsPerTransaction too,
        ''' so the clones keep their names and can still be found by ItemData.
        ''' </summary>
        Public Function Clone() As ConnectionObjectCollection

            Dim loNewConnectionObjectCollection As New ConnectionObjectCollection
            Dim loConnectionObject As ConnectionObject, loNewConnectionObject As ConnectionObject

            Try
                For Each loConnectionObject In Me.InnerList

                    loNewConnectionObject = New ConnectionObject
                    With loConnectionObject
                        loNewConnectionObject.DescriptiveName = .DescriptiveName
                        loNewConnectionObject.DatabaseMatrixMapping = .DatabaseMatrixMapping
                        ' ConnectionType is assigned before the other settings, so every later
                        ' setter rebuilds using the copied type; the final cached string reflects
                        ' all copied fields.
                        loNewConnectionObject.ConnectionType = .ConnectionType
                        loNewConnectionObject.Driver = .Driver
                        loNewConnectionObject.Server = .Server
                        loNewConnectionObject.UseAlternateServerForRunDirect = .UseAlternateServerForRunDirect
                        loNewConnectionObject.ServerForRunDirect = .ServerForRunDirect
                        loNewConnectionObject.Catalog = .Catalog
                        loNewConnectionObject.UserName = .UserName
                        loNewConnectionObject.Password = .Password
                        loNewConnectionObject.OtherParams = .OtherParams
                        loNewConnectionObject.DefaultDateFormat = .DefaultDateFormat
                        loNewConnectionObject.DefaultRowsPerTransaction = .DefaultRowsPerTransaction
                        loNewConnectionObjectCollection.Add(loNewConnectionObject)
                    End With

                Next
            Catch ex As Exception
                Throw ex
            Finally
                If loNewConnectionObjectCollection Is Nothing Then
                    loNewConnectionObjectCollection = New ConnectionObjectCollection
                End If
            End Try

            Return loNewConnectionObjectCollection

        End Function

        ''' <summary>
        ''' Gives the same value as the inherited Count property.
        ''' </summary>
        Public Function ObjectCount() As Integer
            Return Me.InnerList.Count
        End Function

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Indexes straight into InnerList, so an index outside 0 to Count - 1 raises
        ''' ArgumentOutOfRangeException; the setter replaces the slot without any check on the new
        ''' value.
        ''' </summary>
        Default Public Property Item(ByVal idx As Integer) As ConnectionObject
            Get
                Return CType(Me.InnerList(idx), ConnectionObject)
            End Get
            Set(ByVal Value As ConnectionObject)
                Me.InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Compares upper-cased names, so "sales" finds "Sales". The loop does not stop at the
        ''' first hit, so with two items named alike the later one is returned. Returns Nothing when
        ''' no item matches. Both the argument and each stored name must be non-Nothing, because
        ''' ToUpper is called on both.
        ''' </summary>
        Public Function ItemData(ByVal DescriptiveName As String) As ConnectionObject
            Dim liIndex As Integer = -1
            Dim loObject As ConnectionObject
            For Each loObject In Me.InnerList
                If loObject.DescriptiveName.ToUpper = DescriptiveName.ToUpper Then
                    ' InnerList.IndexOf returns the first position holding this reference, which
                    ' is the loop's own position unless the same instance was added twice.
                    liIndex = Me.InnerList.IndexOf(loObject)
                End If
            Next
            If liIndex <> -1 Then
                loObject = CType(Me.InnerList(liIndex), ConnectionObject)
            Else
                loObject = Nothing
            End If
            Return loObject
        End Function

        Public Function IndexOf(ByVal TheObject As ConnectionObject) As Integer
            Dim liIndex As Integer
            liIndex = Me.InnerList.IndexOf(TheObject)
            Return liIndex
        End Function

        ''' <summary>
        ''' Like the name lookup, this keeps scanning to the end, so it returns the last index whose
        ''' type matches, or -1 if none does.
        ''' </summary>
        Public Function IndexOf(ByVal ConnectionType As ConnectionTypes) As Integer
            Dim liIndex As Integer = -1
            Dim loObject As ConnectionObject
            For Each loObject In Me.InnerList
                If loObject.ConnectionType = ConnectionType Then
                    liIndex = Me.InnerList.IndexOf(loObject)
                End If
            Next
            Return liIndex
        End Function

        ''' <summary>
        ''' ArrayList.Remove takes out only the first occurrence of the reference and does nothing
        ''' if the reference is absent.
        ''' </summary>
        Public Sub Remove(ByVal TheObject As ConnectionObject)
            Me.InnerList.Remove(TheObject)
        End Sub

        ''' <summary>
        ''' Finds the last item whose name matches case-insensitively and removes it. Returns True
        ''' when an item was removed and False when no name matched, so a second call with the same
        ''' name removes the next-latest duplicate.
        ''' </summary>
        Public Function Remove(ByVal DescriptiveName As String) As Boolean
            Dim lbReturn As Boolean = True
            Dim liIndex As Integer = -1
            Dim loObject As ConnectionObject
            For Each loObject In Me.InnerList
                If loObject.DescriptiveName.ToUpper = DescriptiveName.ToUpper Then
                    liIndex = Me.InnerList.IndexOf(loObject)
                End If
            Next
            If liIndex <> -1 Then
                loObject = CType(Me.InnerList(liIndex), ConnectionObject)
            Else
                loObject = Nothing
            End If
            If loObject IsNot Nothing Then
                Me.InnerList.Remove(loObject)
            Else
                lbReturn = False
            End If
            Return lbReturn
        End Function

        ''' <summary>
        ''' Reads the item at Index, which throws for an out-of-range index, then removes it by
        ''' reference. That removes the first occurrence of that instance, which is an earlier slot
        ''' if the same object was added twice; a Nothing entry at Index is left in place.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Dim loObject As ConnectionObject
            loObject = CType(Me.InnerList(Index), ConnectionObject)
            If loObject IsNot Nothing Then
                Me.InnerList.Remove(loObject)
            End If
        End Sub

#End Region

    End Class

#End Region
