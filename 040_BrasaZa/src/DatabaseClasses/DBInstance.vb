' Wraps one ADO.NET provider connection behind a connection-type switch. Connect resolves a
' DbProviderFactory from the type, opens m_Connection, and caches the provider's
' MetaDataCollections table, the name of its database-list collection and the list of databases.
' The schema routines (_GetTables, GetTableSchema with UpdateTableSchemaTypes,
' GetTableIndexInformation, GetPKFKRelationships) then read from that open connection. They turn
' each provider's own column layout into TableObject, FileStructure and DataTable results. The
' cached metadata sets how many restriction slots the schema calls pass, so Connect must run
' before the table and column routines. The query and non-query helpers either reuse m_Connection
' or open and close a private connection per call, and they report failures through a ByRef Errors
' string instead of throwing.
Option Explicit On

Imports System.Data.Common
Namespace DatabaseClasses
Public Class DBInstance
    ''' <summary>
    ''' Selects the provider for Connect (through GetFactoryIdentifier) and the column layout every
    ''' schema routine expects. Only the constructors set it, so one instance serves one provider
    ''' type for its whole life.
    ''' </summary>
    Private m_ConnectionType As ConnectionTypes
    ''' <summary>
    ''' Connection string handed to the provider in Connect. The default constructor leaves it empty
    ''' and nothing else in this class assigns it, so such an instance can only work through
    ''' DBConnectionObject or the RunQuery overloads that bring their own connection details.
    ''' </summary>
    Private m_ConnectString As String
    ''' <summary>
    ''' Provider factory last resolved. Connect sets it, and so do the RunQuery, RunNonQuery and
    ''' RunNonQueryInTransaction overloads that open their own connection, so after one of those it
    ''' may belong to a different provider than m_Connection.
    ''' </summary>
    Private m_Factory As System.Data.Common.DbProviderFactory
    ''' <summary>
    ''' The connection that all schema routines and the m_Connection-based query routines use.
    ''' Connect creates and opens it (or a caller supplies it through DBConnectionObject), and Close
    ''' sets it to Nothing.
    ''' </summary>
    Private m_Connection As System.Data.Common.DbConnection
    ''' <summary>
    ''' Database or catalog names listed by Connect. They come from the provider's Catalogs or
    ''' Databases collection, or form a single entry taken from the connect string when neither
    ''' collection exists; each Connect rebuilds the list.
    ''' </summary>
    Private m_Databases As ArrayList
    ''' <summary>
    ''' Parsed key/value view of the connect string, read only by DeriveDataSourceFromConnectString;
    ''' it stays empty after the default constructor.
    ''' </summary>
    Private m_ConnectStringBuilder As System.Data.Common.DbConnectionStringBuilder
    ''' <summary>
    ''' Provider's MetaDataCollections table from the argument-less GetSchema call, one row per
    ''' collection with its NumberOfRestrictions. It is Nothing until Connect loads it, and the
    ''' table and column routines return early while it is Nothing.
    ''' </summary>
    Private m_AvailableMetaData As System.Data.DataTable
    ''' <summary>
    ''' Holds "Catalogs", "Databases" or "NA", as chosen by GetDatabaseCollectionName during
    ''' Connect; "NA" makes Connect build the database list from the connect string instead.
    ''' </summary>
    Private m_DatabaseCollectionName As String
    ''' <summary>
    ''' ConnectionObject stamped as OriginalConnection onto every TableObject that _GetTables
    ''' creates. It is a fresh empty object unless a caller assigns the Connection property.
    ''' </summary>
    Private m_ConnectionObj As ConnectionObject

    Private m_Key As String = "YOUR_PRODUCT_KEY"
    ''' <summary>
    ''' Fallback map from numeric OLE DB type codes to generic type names. Both constructors fill it
    ''' through BuildOleDbTypesHT, and UpdateTableSchemaTypes consults it when the provider's own
    ''' DataTypes table gives no name for a code.
    ''' </summary>
    Private m_OleDbTypesHT As Hashtable
    ''' <summary>
    ''' Set True only when Connect sees the connection Open or Connecting; nothing else in this
    ''' class writes it.
    ''' </summary>
    Private m_IsConnected As Boolean
    ''' <summary>
    ''' Default command timeout in seconds, exposed through DefaultTimeout; the query routines below
    ''' take their timeout as an explicit argument instead of reading this value.
    ''' </summary>
    Private m_DefaultTimeout As Integer = 120

    ''' <summary>
    ''' Public table filled by Connect with the provider's Restrictions collection, or with its
    ''' Tables collection if that call fails, or Nothing if both fail.
    ''' </summary>
    Public m_Play As DataTable
    Private m_Catalogs As ArrayList

    ''' <summary>
    ''' Builds an ODBC-typed instance with an empty connect string and an empty builder; the OLE DB
    ''' type map is built here just as in the other constructor.
    ''' </summary>
    Public Sub New()
        m_ConnectString = ""
        m_ConnectionType = ConnectionTypes.Odbc
        m_ConnectStringBuilder = New System.Data.Common.DbConnectionStringBuilder()
        m_ConnectionObj = New ConnectionObject()
        BuildOleDbTypesHT()
    End Sub
    ''' <summary>
    ''' Keeps the connect string raw for Connect and parsed into the builder for
    ''' DeriveDataSourceFromConnectString. DbConnectionStringBuilder throws ArgumentException on a
    ''' malformed string, so a bad string fails here rather than later in Connect.
    ''' </summary>
    Public Sub New(ByVal ConnectString As String, ByVal ctConnectionType As ConnectionTypes)
        m_ConnectString = ConnectString
        m_ConnectionType = ctConnectionType
        m_ConnectStringBuilder = New System.Data.Common.DbConnectionStringBuilder()
        m_ConnectStringBuilder.ConnectionString = ConnectString
        m_ConnectionObj = New ConnectionObject()
        BuildOleDbTypesHT()
    End Sub
    ''' <summary>
    ''' Gets or replaces the ConnectionObject that _GetTables attaches to each new TableObject; it
    ''' plays no part in opening m_Connection.
    ''' </summary>
    Public Property Connection() As ConnectionObject
        Get
            Return (m_ConnectionObj)
        End Get
        Set(ByVal Value As ConnectionObject)
            m_ConnectionObj = Value
        End Set
    End Property
    ''' <summary>
    ''' Direct access to the live connection. Assigning one here lets the schema and query routines
    ''' run without Connect, but IsConnected, AvailableMetaData and Databases keep their previous
    ''' values, so _GetTables and UpdateTableSchemaTypes still need metadata from an earlier
    ''' Connect.
    ''' </summary>
    Public Property DBConnectionObject() As System.Data.Common.DbConnection
        Get
            Return (m_Connection)
        End Get
        Set(ByVal Value As System.Data.Common.DbConnection)
            m_Connection = Value
        End Set
    End Property
    ''' <summary>
    ''' Reports the state Connect saw right after opening; it is not a live check, and Close does
    ''' not change it.
    ''' </summary>
    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return (m_IsConnected)
        End Get
    End Property
    Public Property DefaultTimeout() As Integer
        Get
            Return (m_DefaultTimeout)
        End Get
        Set(ByVal Value As Integer)
            m_DefaultTimeout = Value
        End Set
    End Property
#Region "Tracing"
    ''' <summary>
    ''' Appends one timestamped entry to the given log file, creating the file if needed. If an
    ''' existing file cannot be opened for append, it is deleted and recreated once; if that also
    ''' fails, the entry is dropped without notice. Errors raised after the stream is open, such as
    ''' while writing, are rethrown, and the Finally closes writer and stream on both paths.
    ''' </summary>
    Public Sub DBITraceLog(ByVal FileName As String, ByVal sOutput As String)
        Dim stream As System.IO.FileStream = Nothing
        Dim writer As System.IO.StreamWriter = Nothing
        Dim i As Integer
        Dim CurTime As String
        Dim sLineFeed As String = vbCr & vbLf

        Try
            Dim ex As Exception = Nothing
            i = 0

            ' A Do ... Loop While (False) body runs exactly once; it serves as a block that Exit
            ' Do can leave early, so a freshly created file skips the append attempt below.
            Do
                Dim sFile As String = FileName
                If (Not System.IO.File.Exists(sFile)) Then
                    Try
                        ' FileShare.ReadWrite lets other readers and writers keep the log open
                        ' while this entry is written.
                        stream = New System.IO.FileStream(sFile, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    Catch ex
                        stream = Nothing
                    End Try
                    Exit Do
                End If
                Try
                    stream = New System.IO.FileStream(sFile, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                Catch ex
                    stream = Nothing
                End Try
            Loop While (False)
            ' Second attempt: a file that exists but could not be opened is deleted, then the same
            ' create-or-append block runs again. A failed delete is ignored, which simply lets the
            ' following open fail as well.
            If (stream Is Nothing) Then
                Try
                    If (IO.File.Exists(FileName)) Then
                        IO.File.Delete(FileName)
                    End If
                Catch ex
                End Try

                Do
                    Dim sFile As String = FileName
                    If (Not System.IO.File.Exists(sFile)) Then
                        Try
                            stream = New System.IO.FileStream(sFile, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                        Catch ex
                            Exit Do
                        End Try
                        Exit Do
                    End If
                    Try
                        stream = New System.IO.FileStream(sFile, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                    Catch ex
                        Exit Do
                    End Try
                Loop While (False)
            End If

            ' Both attempts failed. Tracing is best-effort, so the caller is not told.
            If (stream Is Nothing) Then
                Exit Sub
            End If

            ' Each entry is "*Trace: <short date> <long time> - " followed by the message. The two
            ' CR/LF pairs plus WriteLine's own line end leave two blank lines after every entry.
            CurTime = "*Trace: " & Now.ToShortDateString & " " & Now.ToLongTimeString & " - "
            writer = New System.IO.StreamWriter(stream)
            writer.WriteLine((CurTime & sOutput & sLineFeed & sLineFeed))
            ' The writer is flushed first so its buffered text reaches the stream, then the stream
            ' is flushed to the file before the Finally closes both.
            writer.Flush()
            stream.Flush()
        Catch ex As System.Exception
            Throw (ex)
        Finally
            If (Not (writer Is Nothing)) Then
                writer.Close()
                writer = Nothing
            End If
            If (Not (stream Is Nothing)) Then
                stream.Close()
                stream = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a log file if it exists. Any failure, such as a locked file, is ignored, so clearing
    ''' the log cannot make the caller fail.
    ''' </summary>
    Public Sub DeleteDBITraceLog(ByVal FileName As String)
        Dim ex As Exception = Nothing
        Try
            Dim sFile As String = FileName
            If (System.IO.File.Exists(sFile)) Then
                System.IO.File.Delete(sFile)
            End If
        Catch ex
            ' Exception - don't worry about it
        End Try
    End Sub
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Returns nine display names. Each one matches a Case in GetConnectionTypeFromDescriptiveName,
    ''' so a new entry needs a matching Case there, or it maps to ODBC by default.
    ''' </summary>
    Public Function GetSupportedDatabasesListDescriptive() As ArrayList
        Dim alRet As ArrayList

        alRet = New ArrayList

        alRet.Add("Microsoft SQL Server")
        alRet.Add("Oracle")
        alRet.Add("MySQL")
        alRet.Add("PostgreSQL")
        alRet.Add("Microsoft Excel")
        alRet.Add("Microsoft Access")
        alRet.Add("SQLite")
        alRet.Add("ODBC")
        alRet.Add("OLEDB")

        Return alRet
    End Function
    ''' <summary>
    ''' Inverse of GetDescriptiveTypeNameFromConnectionType. Any name not listed, Nothing included,
    ''' falls through every Case and leaves the ODBC default.
    ''' </summary>
    Public Function GetConnectionTypeFromDescriptiveName(ByVal DescName As String) As ConnectionTypes
        Dim ctRet As ConnectionTypes = ConnectionTypes.Odbc
        Dim sName As String
        sName = DescName
        Select Case sName
            Case "Microsoft SQL Server"
                ctRet = ConnectionTypes.MsSql
            Case "Oracle"
                ctRet = ConnectionTypes.Oracle
            Case "SQLite"
                ctRet = ConnectionTypes.SqlLite
            Case "MySQL"
                ctRet = ConnectionTypes.MySQL
            Case "PostgreSQL"
                ctRet = ConnectionTypes.PostgreSQL
            Case "Microsoft Excel"
                ctRet = ConnectionTypes.Excel
            Case "Microsoft Access"
                ctRet = ConnectionTypes.Access
            Case "ODBC"
                ctRet = ConnectionTypes.Odbc
            Case "OLEDB"
                ctRet = ConnectionTypes.Oledb
        End Select
        Return (ctRet)
    End Function
    ''' <summary>
    ''' Maps a connection type back to its display name; a value outside the nine cases returns an
    ''' empty string rather than a default.
    ''' </summary>
    Public Function GetDescriptiveTypeNameFromConnectionType(ByVal ct As ConnectionTypes) As String
        Dim sDescName As String = ""

        Select Case ct
            Case ConnectionTypes.MsSql
                sDescName = "Microsoft SQL Server"
            Case ConnectionTypes.Oracle
                sDescName = "Oracle"
            Case ConnectionTypes.SqlLite
                sDescName = "SQLite"
            Case ConnectionTypes.MySQL
                sDescName = "MySQL"
            Case ConnectionTypes.PostgreSQL
                sDescName = "PostgreSQL"
            Case ConnectionTypes.Excel
                sDescName = "Microsoft Excel"
            Case ConnectionTypes.Access
                sDescName = "Microsoft Access"
            Case ConnectionTypes.Odbc
                sDescName = "ODBC"
            Case ConnectionTypes.Oledb
                sDescName = "OLEDB"
        End Select
        Return (sDescName)
    End Function
    ''' <summary>
    ''' Returns the conversion-matrix key for this instance's own connection type, with "ODBC" for
    ''' any value not listed; the overload below takes the type as an argument instead.
    ''' </summary>
    Public Function GetDataTypeConversionMatrixDescriptor() As String
        Dim Desc As String = ""

        Select Case m_ConnectionType
            Case ConnectionTypes.Access
                Desc = "MSACCESS"
            Case ConnectionTypes.Excel
                Desc = "MSEXCEL"
            Case ConnectionTypes.MsSql
                Desc = "MSSQL"
            Case ConnectionTypes.MySQL
                Desc = "MSSQL"
            Case ConnectionTypes.PostgreSQL
                Desc = "POSTGRESQL"
            Case ConnectionTypes.Odbc
                Desc = "ODBC"
            Case ConnectionTypes.Oledb
                Desc = "OLEDB"
            Case ConnectionTypes.Oracle
                Desc = "ORACLE"
            Case ConnectionTypes.SqlLite
                Desc = "SQLITE"
            Case Else
                Desc = "ODBC"
        End Select
        Return (Desc)
    End Function
    ''' <summary>
    ''' Matrix key for any connection type passed in, so a caller can look up a type other than the
    ''' one this instance was built with; unknown values give "ODBC".
    ''' </summary>
    Public Function GetDataTypeConversionMatrixDescriptor(ByVal ct As ConnectionTypes) As String
        Dim Desc As String = ""

        Select Case ct
            Case ConnectionTypes.Access
                Desc = "MSACCESS"
            Case ConnectionTypes.Excel
                Desc = "MSEXCEL"
            Case ConnectionTypes.MsSql
                Desc = "MSSQL"
            Case ConnectionTypes.MySQL
                Desc = "MYSQL"
            Case ConnectionTypes.PostgreSQL
                Desc = "POSTGRESQL"
            Case ConnectionTypes.Odbc
                Desc = "ODBC"
            Case ConnectionTypes.Oledb
                Desc = "OLEDB"
            Case ConnectionTypes.Oracle
                Desc = "ORACLE"
            Case ConnectionTypes.SqlLite
                Desc = "SQLITE"
            Case Else
                Desc = "ODBC"
        End Select
        Return (Desc)
    End Function
    ''' <summary>
    ''' Opens a new provider connection from m_ConnectionType and m_ConnectString, then caches what
    ''' the schema routines depend on: the metadata table, the database-list collection name, m_Play
    ''' and m_Databases. GetFactory and Open can both throw, and those exceptions reach the caller
    ''' with m_IsConnected still False. The new connection replaces m_Connection; an earlier one is
    ''' not closed here, which is what Close is for.
    ''' </summary>
    Public Function Connect() As System.Data.Common.DbConnection
        Dim sErr As String
        Dim dr As DataRow
        Dim dt As DataTable
        Dim sFactoryName As String = ""

        sErr = ""
        dt = New DataTable()

        ' Reset before anything can fail, so a failed reconnect cannot leave an earlier True
        ' behind.
        m_IsConnected = False
        sFactoryName = GetFactoryIdentifier()
        ' GetFactoryIdentifier returns an empty string for an unlisted type; GetFactory throws
        ' ArgumentException for that or for any invariant name not registered at run time.
        m_Factory = System.Data.Common.DbProviderFactories.GetFactory(sFactoryName)

        m_Connection = m_Factory.CreateConnection
        m_Connection.ConnectionString = m_ConnectString
        m_Connection.Open()
        If (m_Connection IsNot Nothing) Then
            Try
                ' Connecting also counts as connected, so a provider that reports that state right
                ' after Open is not treated as having failed.
                If ((m_Connection.State = ConnectionState.Open) _
                    Or (m_Connection.State = ConnectionState.Connecting)) Then
                    m_IsConnected = True
                End If
                ' The MetaDataCollections table is kept because _GetTables and
                ' UpdateTableSchemaTypes read NumberOfRestrictions from it. Failures here are
                ' swallowed, and the earlier metadata stays in place.
                m_AvailableMetaData = m_Connection.GetSchema()
            Catch ex As Exception
            End Try
            ' Without metadata (Mono's ODBC provider has none) the name is "NA": no database list is read.
            m_DatabaseCollectionName = GetDatabaseCollectionName()
        End If
        Try
            ' m_Play prefers the Restrictions collection and falls back to Tables. Each failure is
            ' swallowed so Connect still reaches the database list.
            m_Play = m_Connection.GetSchema(DbMetaDataCollectionNames.Restrictions)
        Catch ex As Exception
            Try
                m_Play = m_Connection.GetSchema("Tables")
            Catch ex2 As Exception
                m_Play = Nothing
            End Try
        End Try
        ' This GetSchema call has no Try around it. If the provider lists the collection but
        ' cannot return it, the exception leaves Connect with the connection already open and
        ' m_IsConnected already set.
        If (Not (m_DatabaseCollectionName = "NA")) Then
            dt = m_Connection.GetSchema(m_DatabaseCollectionName)
            m_Databases = Nothing
            m_Databases = New ArrayList()
            For Each dr In dt.Rows
                ' MySQL carries the database name in the second column of the list, every other
                ' provider in the first. DBNull names are skipped, so the list can be shorter than
                ' the row count.
                If (m_ConnectionType = ConnectionTypes.MySQL) Then
                    If (Not (IsDBNull(dr.Item(1)))) Then
                        m_Databases.Add(dr.Item(1))
                    End If
                Else
                    If (Not (IsDBNull(dr.Item(0)))) Then
                        m_Databases.Add(dr.Item(0))
                    End If

                End If
            Next
        Else
            dt = Nothing
            m_Databases = Nothing
            m_Databases = New ArrayList()
            ' Without a database collection the single entry is the data source (or DSN for ODBC)
            ' read from the connect string; if that key is absent, the builder's indexer throws
            ' and Connect ends with that exception.
            m_Databases.Add(DeriveDataSourceFromConnectString())
        End If
        Return (m_Connection)
    End Function

    ''' <summary>
    ''' Starts a transaction on m_Connection only when it is Open; in every other case it returns
    ''' Nothing, which callers have to check before Commit.
    ''' </summary>
    Public Function BeginTransaction() As System.Data.Common.DbTransaction
        Dim dbt As System.Data.Common.DbTransaction = Nothing
        If (m_Connection IsNot Nothing) Then
            If (m_Connection.State = ConnectionState.Open) Then
                dbt = m_Connection.BeginTransaction()
            End If
        End If
        Return (dbt)
    End Function

    ''' <summary>
    ''' Closes and then disposes m_Connection, ignoring errors from either step. The Finally clears
    ''' the field even when Close throws, so every later schema or query call finds no connection
    ''' until Connect runs again.
    ''' </summary>
    Public Sub Close()
        Try
            If (Not (m_Connection Is Nothing)) Then
                m_Connection.Close()
                Try
                    m_Connection.Dispose()
                Catch ex As Exception
                    ' Ignore problems while disposing the connection - on return from the 
                    ' procedure, the GC will dispose of the object anyway
                End Try
            End If
        Catch ex As Exception
            ' Ignore problems closing the connection
        Finally
            m_Connection = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' GetSchema pass-through that shows failures in a message box through
    ''' NorteVo.Globals.bsMessageBox instead of throwing. It returns Nothing both when there is no
    ''' connection and when the call fails, so callers cannot tell the two apart.
    ''' </summary>
    Public Function GetSchema(ByVal SchemaName As String) As System.Data.DataTable
        If (Not (m_Connection Is Nothing)) Then
            Try
                Return (m_Connection.GetSchema(SchemaName))
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
            End Try
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Same as above with a restrictions array; a slot left Nothing means no filter on that
    ''' position.
    ''' </summary>
    Public Function GetSchema(ByVal SchemaName As String, ByVal restrictions() As String) As System.Data.DataTable
        If (Not (m_Connection Is Nothing)) Then
            Try
                Return (m_Connection.GetSchema(SchemaName, restrictions))
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
            End Try
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' For Oracle only, turns a multi-statement script into one anonymous PL/SQL block: CR/LF pairs
    ''' become spaces and the text is wrapped in BEGIN ... END;. Example: "DELETE FROM A;" CR/LF
    ''' "DELETE FROM B;" becomes "BEGIN DELETE FROM A; DELETE FROM B; END;". A lone CR or LF stays
    ''' in place, and other connection types get the SQL back unchanged.
    ''' </summary>
    Public Shadows Function FormatBatchSQLForOracle(ByVal sql As String) As String
        Dim sLineFeed As String = vbCr & vbLf
        If (sql Is Nothing) Then
            Return (sql)
        End If
        If (m_ConnectionType = ConnectionTypes.Oracle) Then
            ' Remove LineFeeds
            sql = sql.Replace(sLineFeed, " ")
            ' Surround with BEGIN and End
            sql = "BEGIN " & sql & " END;"
        End If
        Return (sql)
    End Function
    ''' <summary>
    ''' For SQL Server, OLE DB and Excel only the Tables collection is read. For the other six types
    ''' the Views collection is read too and appended, so views follow all tables. Without cached
    ''' metadata both reads return Nothing, and so does this method.
    ''' </summary>
    Public Function GetTables(ByVal Schema As String) As TableCollection
        Dim tbc As TableCollection = Nothing
        Dim tbc2 As TableCollection

        Select Case m_ConnectionType
            Case ConnectionTypes.MsSql, ConnectionTypes.Oledb, _
                 ConnectionTypes.Excel
                tbc = _GetTables(Schema, "Tables")
            Case ConnectionTypes.Odbc, ConnectionTypes.Oracle, ConnectionTypes.SqlLite, _
                 ConnectionTypes.Access, ConnectionTypes.MySQL, ConnectionTypes.PostgreSQL

                tbc = _GetTables(Schema, "Tables")
                tbc2 = _GetTables(Schema, "Views")
                ' Views come back as Nothing only when no metadata is cached, and in that case the
                ' tables result is Nothing too.
                If (tbc2 IsNot Nothing) Then
                    tbc.AppendCollection(tbc2)
                End If
        End Select
        Return (tbc)
    End Function
    ''' <summary>
    ''' Reads only the Tables collection for every connection type, skipping the Views merge that
    ''' GetTables performs for six of them.
    ''' </summary>
    Public Function GetTablesOnly(ByVal Schema As String) As TableCollection
        Return _GetTables(Schema, "Tables")
    End Function

    ''' <summary>
    ''' Reads one schema collection (Tables or Views) and turns each row into a TableObject with
    ''' catalog, schema, name, a dotted canonical name and an object type. The restriction array is
    ''' sized from the collection's NumberOfRestrictions, and only the schema or owner slot is ever
    ''' filled. Column positions differ by provider: Oracle gives owner and name in columns 0 and 1,
    ''' MySQL gives catalog and name in 1 and 2, and all others give catalog, schema and name in 0,
    ''' 1 and 2.
    ''' </summary>
    Private Function _GetTables(ByVal Schema As String, ByVal MetaDataName As String) As TableCollection
        Dim dt As DataTable
        Dim dr As DataRow
        Dim i As Integer = 0
        Dim RestrictionsArray() As String
        Dim iDbNameElement As Integer = 1
        Dim sCatalog, sTableSchema, sTableName As String
        Dim iTableNameElement As Integer = 2
        Dim sCanonicalTable As String
        Dim sTableType As String = ""
        Dim tbl As TableObject
        Dim tbc As TableCollection
        Dim sViewText As String = ""

        sCatalog = ""
        sTableSchema = ""
        sTableName = ""
        sCanonicalTable = ""

        ' Without cached metadata the restriction count is unknown, so callers get Nothing rather
        ' than an empty collection.
        If (m_AvailableMetaData Is Nothing) Then
            Return (Nothing)
        End If
        If (m_AvailableMetaData.Rows Is Nothing) Then
            Return (Nothing)
        End If

        tbc = New TableCollection()

        If (Not (m_AvailableMetaData Is Nothing)) Then
            ' Finds the row for the requested collection and takes its restriction count; if the
            ' collection is not listed or its count is DBNull, i stays 0.
            For Each dr In m_AvailableMetaData.Rows
                If (Not (IsDBNull(dr.Item("CollectionName")))) Then
                    If (dr.Item("CollectionName") = MetaDataName) Then
                        If (Not (IsDBNull(dr.Item("NumberOfRestrictions")))) Then
                            i = CInt(dr.Item("NumberOfRestrictions"))
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        ' Oracle's Tables and Views restrictions start with the owner, so the schema goes into
        ' slot 0 instead of slot 1.
        If (m_ConnectionType = ConnectionTypes.Oracle) Then
            iDbNameElement = 0
            iTableNameElement = 1
        End If

        ' A count of 0 gives a one-slot array; any other count gives exactly that many slots.
        ' Example: a collection reporting 4 restrictions gets slots 0 to 3, and a schema of "dbo"
        ' lands in slot 1.
        If (i = 0) Then
            ReDim RestrictionsArray(0)
        Else
            ReDim RestrictionsArray(i - 1)
        End If
        ' Nothing, blank and "*" all mean every schema: the unrestricted GetSchema overload is
        ' called and no array is passed.
        If (Schema Is Nothing) Then
            Schema = "*"
        End If
        If (Schema.Trim = "") Then
            Schema = "*"
        End If
        If (Schema.Trim <> "*") Then
            If (Not (Schema Is Nothing)) Then
                If (Schema.Trim <> "") Then
                    RestrictionsArray(iDbNameElement) = Schema
                End If
            End If
            dt = m_Connection.GetSchema(MetaDataName, RestrictionsArray)
        Else
            dt = m_Connection.GetSchema(MetaDataName)
        End If

        If (Not (dt Is Nothing)) Then
            For Each dr In dt.Rows
                sCatalog = ""
                sTableSchema = ""
                sTableName = ""
                Select Case m_ConnectionType
                    Case ConnectionTypes.Oracle
                        ' Oracle rows carry only owner and name. A blank owner becomes PUBLIC, so
                        ' the canonical name is always OWNER.NAME, for example "HR.EMPLOYEES" or
                        ' "PUBLIC.T1". When reading Views, the view text is taken from the TEXT
                        ' column.
                        If (Not (IsDBNull(dr.Item(0)))) Then
                            sTableSchema = CStr(dr.Item(0))
                        End If
                        If (Not (IsDBNull(dr.Item(1)))) Then
                            sTableName = CStr(dr.Item(1))
                        End If
                        If (sTableSchema.Trim = "") Then
                            sTableSchema = "PUBLIC"
                        End If
                        sCanonicalTable = sTableSchema.Trim & "." & sTableName
                        sTableType = "TABLE"
                        If (MetaDataName = "Views") Then
                            sTableType = "VIEW"
                            If (Not (IsDBNull(dr.Item("TEXT")))) Then
                                sViewText = CStr(dr.Item("TEXT"))
                            End If
                        End If

                    Case ConnectionTypes.MySQL
                        ' MySQL rows carry the database in column 1 and the name in column 2, and
                        ' the schema stays blank. The canonical name is therefore "database.table"
                        ' (for example "shop.orders"), or just the table name when the database is
                        ' blank.
                        If (Not (IsDBNull(dr.Item(1)))) Then
                            sCatalog = CStr(dr.Item(1))
                        End If
                        If (Not (IsDBNull(dr.Item(2)))) Then
                            sTableName = CStr(dr.Item(2))
                        End If
                        If (sCatalog.Trim = "") And (sTableSchema.Trim = "") Then
                            sCanonicalTable = sTableName
                        Else
                            If (sCatalog.Trim = "") Then
                                sCanonicalTable = sTableSchema.Trim & "." & sTableName
                            Else
                                sCanonicalTable = sCatalog.Trim + _
                                                  IIf((sCatalog.Trim <> ""), ".", "") + _
                                                  sTableSchema.Trim + _
                                                  IIf((sTableSchema.Trim <> ""), ".", "") + _
                                                  sTableName
                            End If
                        End If
                        ' Check to see if TABLE_TYPE was returned in this query
                        sTableType = "TABLE"
                        ' If the result has no TABLE_TYPE column, Item throws, and the Catch types
                        ' the row as a view.
                        Try
                            If (Not (IsDBNull(dr.Item("TABLE_TYPE")))) Then
                                sTableType = CStr(dr.Item("TABLE_TYPE"))
                            End If
                        Catch ex As Exception
                            ' Not present
                            sTableType = "VIEW"
                        End Try
                        sViewText = ""
                    Case Else
                        If (Not (IsDBNull(dr.Item(0)))) Then
                            sCatalog = CStr(dr.Item(0))
                        End If
                        If (Not (IsDBNull(dr.Item(1)))) Then
                            sTableSchema = CStr(dr.Item(1))
                        End If
                        If (Not (IsDBNull(dr.Item(2)))) Then
                            sTableName = CStr(dr.Item(2))
                        End If

                        ' A catalog containing a backslash is dropped, which keeps path-like
                        ' values out of the dotted name.
                        If (InStr(sCatalog, "\") > 0) Then
                            sCatalog = ""
                        End If
                        ' Canonical name rules: with catalog and schema both blank it is just the
                        ' table; with a blank catalog it is schema.table; otherwise the non-blank
                        ' parts are joined with dots. Example: "Sales", "dbo", "Orders" gives
                        ' "Sales.dbo.Orders", and "Sales", "", "Orders" gives "Sales.Orders".
                        If (sCatalog.Trim = "") And (sTableSchema.Trim = "") Then
                            sCanonicalTable = sTableName
                        Else
                            If (sCatalog.Trim = "") Then
                                sCanonicalTable = sTableSchema.Trim & "." & sTableName
                            Else
                                sCanonicalTable = sCatalog.Trim + _
                                                  IIf((sCatalog.Trim <> ""), ".", "") + _
                                                  sTableSchema.Trim + _
                                                  IIf((sTableSchema.Trim <> ""), ".", "") + _
                                                  sTableName
                            End If
                        End If
                        ' Check to see if TABLE_TYPE was returned in this query
                        sTableType = "TABLE"
                        Try
                            If (Not (IsDBNull(dr.Item("TABLE_TYPE")))) Then
                                sTableType = CStr(dr.Item("TABLE_TYPE"))
                            End If
                        Catch ex As Exception
                            ' Not present
                            sTableType = "VIEW"
                        End Try
                        sViewText = ""
                End Select
                tbl = New TableObject()
                tbl.CanonicalTableName = sCanonicalTable
                tbl.Catalog = sCatalog
                tbl.Schema = sTableSchema
                tbl.TableName = sTableName
                tbl.SimpleTableName = sTableName
                tbl.OriginalConnection = m_ConnectionObj
                ' The type text is matched by upper-cased substring, so "BASE TABLE" or "SYSTEM
                ' TABLE" becomes a table and "VIEW" a view. Text containing neither word, such as
                ' "SYNONYM", also defaults to a table.
                If (sTableType.ToUpper.Contains("TABLE")) Then
                    tbl.ObjectType = TableObject.ObjectTypes.Table
                ElseIf (sTableType.ToUpper.Contains("VIEW")) Then
                    tbl.ObjectType = TableObject.ObjectTypes.View
                Else
                    tbl.ObjectType = TableObject.ObjectTypes.Table
                End If
                ' Every object from here is marked as defined by the database; ViewText is
                ' non-empty only for Oracle views.
                tbl.TableDefinitionType = TableObject.TableDefinitionTypes.Database
                tbl.ViewText = sViewText

                tbc.Add(tbl)
            Next
        End If
        Return (tbc)
    End Function
    ''' <summary>
    ''' Compares SimpleTableName case-insensitively with every Tables-collection entry across all
    ''' schemas, so a name that exists in two schemas still returns True; views are not searched.
    ''' Any exception returns False. That includes no cached metadata, where the Nothing collection
    ''' makes the loop throw, and a Nothing argument, where ToUpper throws.
    ''' </summary>
    Public Function DoesTableExist(ByVal SimpleTableName As String) As Boolean
        Dim Exists As Boolean = False
        Dim tbl As TableObject
        Dim tbc As TableCollection = Nothing

        Try
            tbc = _GetTables("*", "Tables")
            For Each tbl In tbc
                If (tbl.SimpleTableName.ToUpper = SimpleTableName.ToUpper) Then
                    Exists = True
                End If
            Next
        Catch ex As Exception
        End Try
        Return (Exists)
    End Function
    ''' <summary>
    ''' Describes the result columns of an arbitrary query without fetching rows: it runs the query
    ''' with CommandBehavior.SchemaOnly and turns the reader's schema table into FileStructure
    ''' entries. DatabaseName selects the type-mapping set that is used only when the provider gives
    ''' no DataTypeName. Tracing to conf\GetQuerySchema.log switches on when a conf folder exists
    ''' under the application base directory, and each call clears that log first. Failures are
    ''' logged and rethrown; with no connection an empty collection comes back.
    ''' </summary>
    Public Function GetQuerySchema(ByVal sqlQuery As String, _
                           ByVal DatabaseName As String) As FileStructureCollection
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim dr As DataRow
        Dim dt As DataTable
        Dim sDT As String
        Dim fs As FileStructure
        Dim fsc As FileStructureCollection
        Dim Precision, Scale As Integer
        Dim dbDataReader As System.Data.Common.DbDataReader = Nothing
        Dim sCatalog, sSchema, sColumn As String
        Dim sCDS As String
        Dim tbl As New TableObject()
        Dim tmf As DBTypeMappingFunctions
        Dim tmc As DBTypeMappingCollection
        Dim Supported As Boolean
        Dim sDB2GenDataType As String
        Dim bTrace As Boolean
        Dim ConfFile As String

        sCatalog = ""
        sSchema = ""
        sColumn = ""
        sCDS = ""
        sDT = ""
        Precision = 0
        Scale = 0
        sDB2GenDataType = ""
        bTrace = False

        ' Are we tracing?
        ConfFile = System.AppDomain.CurrentDomain.BaseDirectory
        ' A trailing backslash is added when the base directory lacks one, so the trace folder is
        ' always the base directory followed by "conf\".
        If (ConfFile(ConfFile.Length - 1) <> "\") Then
            ConfFile = ConfFile & "\"
        End If
        ConfFile = ConfFile & "conf\"
        If (System.IO.Directory.Exists(ConfFile)) Then
            bTrace = True
        End If

        ' Are we tracing?
        If (bTrace) Then
            Try
                DeleteDBITraceLog(ConfFile & "GetQuerySchema.log")
            Catch ex As Exception
            End Try
        End If

        ' Trace
        If (bTrace) Then
            DBITraceLog(ConfFile & "GetQuerySchema.log", "Entered Function GetQuerySchema()")
        End If

        fsc = New FileStructureCollection()

        ' The Try covers the whole schema read, so any failure is traced as EXCEPTION before it is
        ' rethrown; the Finally disposes the command and closes the reader on both paths.
        Try

        ' Trace
        If (bTrace) Then
            DBITraceLog(ConfFile & "GetQuerySchema.log", "Getting DBTypes Collection")
        End If

        tmf = New DBTypeMappingFunctions()
        ' The mapping set is loaded before the query runs, so the DataType fallback further down
        ' has something to map with; if loading fails, the call ends through the Catch.
        tmc = tmf.DBTypes.GetTypes(DatabaseName)

        If (m_Connection IsNot Nothing) Then
            ' Trace
            If (bTrace) Then
                DBITraceLog(ConfFile & "GetQuerySchema.log", "Connection is not null - looks good")
            End If
            cmd = m_Connection.CreateCommand
            If (cmd IsNot Nothing) Then
                ' A Nothing query is replaced by empty text so both CommandText and the trace line
                ' receive a string.
                If (sqlQuery Is Nothing) Then
                    sqlQuery = ""
                End If
                ' Trace
                If (bTrace) Then
                    DBITraceLog(ConfFile & "GetQuerySchema.log", "sql = " & sqlQuery)
                End If

                cmd.CommandText = sqlQuery

                ' Trace
                If (bTrace) Then
                    DBITraceLog(ConfFile & "GetQuerySchema.log", "Executing Reader with CommandBehavior.SchemaOnly")
                End If

                ' SchemaOnly asks the provider for column metadata without rows, but the command
                ' is still sent, so the SQL has to be valid for that provider.
                dbDataReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)

                ' Trace
                If (bTrace) Then
                    DBITraceLog(ConfFile & "GetQuerySchema.log", "ExecuteReader has been executed, calling GetSchemaTable()")
                End If

                dt = dbDataReader.GetSchemaTable()

                If (dt IsNot Nothing) Then
                    ' Trace
                    If (bTrace) Then
                        DBITraceLog(ConfFile & "GetQuerySchema.log", "GetSchemaTable executed - DataTable is not null - loop through it now...")
                    End If
                    For Each dr In dt.Rows
                        fs = New FileStructure()

                        ' All four name fields start as the raw ColumnName; a DBNull name leaves
                        ' them all unset.
                        If (Not (IsDBNull(dr.Item("ColumnName")))) Then
                            fs.ActualColumnName = CStr(dr.Item("ColumnName"))
                            fs.AliasColumnName = CStr(dr.Item("ColumnName"))
                            fs.SimpleColumnName = CStr(dr.Item("ColumnName"))
                            fs.DescriptiveColumnName = CStr(dr.Item("ColumnName"))
                        End If
                        If (Not (IsDBNull(dr.Item("ColumnOrdinal")))) Then
                            fs.Ordinal = CInt(dr.Item("ColumnOrdinal"))
                        Else
                            fs.Ordinal = 0
                        End If
                        If (Not (IsDBNull(dr.Item("IsKey")))) Then
                            fs.IsKey = CBool(dr.Item("IsKey"))
                        Else
                            fs.IsKey = False
                        End If
                        ' DataTypeName is preferred. If reading it throws because the schema table
                        ' has no such column, the .NET DataType name is stored and then mapped
                        ' through MapSimpleDataTypeToDatabase with the loaded set. A failure in
                        ' the mapping leaves the .NET type name in Datatype.
                        Try
                            If (Not (IsDBNull(dr.Item("DataTypeName")))) Then
                                sDT = CStr(dr.Item("DataTypeName"))
                                If (sDT Is Nothing) Then
                                    sDT = ""
                                End If
                                fs.Datatype = sDT.ToUpper
                            End If
                        Catch ex As Exception
                            Try
                                If (Not (IsDBNull(dr.Item("DataType")))) Then
                                    sDT = dr.Item("DataType").ToString
                                    If (sDT Is Nothing) Then
                                        sDT = ""
                                    End If
                                    fs.Datatype = sDT

                                    sDB2GenDataType = fs.MapSimpleDataTypeToDatabase(tmc, Supported)

                                    fs.Datatype = sDB2GenDataType.ToUpper
                                End If
                            Catch ex2 As Exception
                            End Try
                        End Try
                        ' Two renames follow either path: SMALLDATETIME becomes "DateTime" and
                        ' REAL becomes "DECIMAL". Both tests are case-insensitive, so a lower-case
                        ' "real" is caught as well.
                        If (Not (fs.Datatype Is Nothing)) Then
                            If (fs.Datatype.ToUpper = "SMALLDATETIME") Then
                                fs.Datatype = "DateTime"
                            End If
                            If (fs.Datatype.ToUpper = "REAL") Then
                                fs.Datatype = "DECIMAL"
                            End If
                        End If
                        ' ColumnSize falls back to 50 when the provider reports DBNull.
                        If (Not (IsDBNull(dr.Item("ColumnSize")))) Then
                            fs.ColumnSize = CInt(dr.Item("ColumnSize"))
                        Else
                            fs.ColumnSize = 50
                        End If

                        ' Precision and scale are reset for every row so one column's values
                        ' cannot leak into the next. They are not stored on fs here; they go to
                        ' UpdateColumnTypeInfo together with the name, ordinal, size and type.
                        Precision = 0
                        Scale = 0
                        If (Not (IsDBNull(dr.Item("NumericPrecision")))) Then
                            Precision = CInt(dr.Item("NumericPrecision"))
                        End If
                        If (Not (IsDBNull(dr.Item("NumericScale")))) Then
                            Scale = CInt(dr.Item("NumericScale"))
                        End If
                        fsc.Add(fs)
                        ' Trace
                        If (bTrace) Then
                            DBITraceLog(ConfFile & "GetQuerySchema.log", "Calling UpdateColumnTypeInfo()")
                        End If
                        fsc.UpdateColumnTypeInfo(fs.SimpleColumnName, fs.Ordinal, fs.ColumnSize, Precision, Scale, fs.Datatype)
                    Next
                Else
                    ' Trace
                    If (bTrace) Then
                        DBITraceLog(ConfFile & "GetQuerySchema.log", "GetSchemaTable - return DataTable is null")
                    End If
                End If
            End If
        End If
        ' Trace
        If (bTrace) Then
            DBITraceLog(ConfFile & "GetQuerySchema.log", "Cleaning up...")
        End If
        dt = Nothing
        If (dbDataReader IsNot Nothing) Then
            dbDataReader.Close()
        End If
        dbDataReader = Nothing
        ' Exit Try jumps straight to the Finally, whose reader cleanup then has nothing left to do
        ' because dbDataReader is already Nothing.
        Exit Try

        Catch ex As System.Exception
            ' Trace
            If (bTrace) Then
                DBITraceLog(ConfFile & "GetQuerySchema.log", "EXCEPTION: " & ex.Message)
            End If
            Throw (ex)
        Finally
            ' Trace
            If (bTrace) Then
                DBITraceLog(ConfFile & "GetQuerySchema.log", "In Finally - cleaning up")
            End If
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
        End Try

        ' Trace
        If (bTrace) Then
            ' fsc is created before the Try and never reassigned, so on this path the count line
            ' records how many columns were described.
            DBITraceLog(ConfFile & "GetQuerySchema.log", "Returning fsc")
            If (fsc IsNot Nothing) Then
                DBITraceLog(ConfFile & "GetQuerySchema.log", "fsc is not null")
                DBITraceLog(ConfFile & "GetQuerySchema.log", "fsc has: " & fsc.Count.ToString & " array elements")
            Else
                DBITraceLog(ConfFile & "GetQuerySchema.log", "fsc IS NULL")
            End If
        End If

        Return (fsc)
    End Function
    ''' <summary>
    ''' Describes a table's columns in two passes. A SchemaOnly SELECT * gives names, ordinals and
    ''' key flags, then UpdateTableSchemaTypes overlays type, length, precision, scale and
    ''' nullability from the provider's Columns collection. Any failure is rethrown after the
    ''' command and reader are cleaned up, so callers get either the collection or an exception.
    ''' </summary>
    Public Function GetTableSchema(ByVal CanonicalTableName As String) As FileStructureCollection
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim dr As DataRow
        Dim dt As DataTable
        Dim fs As FileStructure
        Dim fsc As FileStructureCollection
        Dim dbDataReader As System.Data.Common.DbDataReader = Nothing
        Dim sCatalog, sSchema, sTable As String
        Dim sCDS As String
        Dim tbl As New TableObject()

        sCatalog = ""
        sSchema = ""
        sTable = ""
        sCDS = ""

        fsc = New FileStructureCollection()

        Try
            If (m_Connection IsNot Nothing) Then
                cmd = m_Connection.CreateCommand
                If (cmd IsNot Nothing) Then
                    If (CanonicalTableName Is Nothing) Then
                        CanonicalTableName = ""
                    End If
                    ' Excel sheet names need brackets in SQL, so a missing [ or ] is added;
                    ' "Sheet1$" becomes "[Sheet1$]".
                    If (m_ConnectionType = ConnectionTypes.Excel) Then
                        If Not (CanonicalTableName.StartsWith("[")) Then
                            CanonicalTableName = "[" & CanonicalTableName
                        End If
                        If Not (CanonicalTableName.Trim.EndsWith("]")) Then
                            CanonicalTableName = CanonicalTableName & "]"
                        End If
                    End If
                    ' A name containing a space is split by ParseTableName and each part is
                    ' bracketed again. A table part alone gives "[Order Details]", with schema dbo
                    ' it gives "[dbo].[Order Details]", and with a catalog as well
                    ' "[Sales].[dbo].[Order Details]". Names without spaces are used as given.
                    If (CanonicalTableName.Trim.Contains(" ")) Then
                        tbl.ParseTableName(CanonicalTableName, sCatalog, sSchema, sTable)
                        If (sCatalog.Trim = "") And (sSchema.Trim = "") Then
                            If Not (sTable.StartsWith("[")) Then
                                sTable = "[" & sTable
                            End If
                            If Not (sTable.Trim.EndsWith("]")) Then
                                sTable = sTable & "]"
                            End If
                            sCDS = sTable
                        Else
                            If (sCatalog.Trim = "") Then
                                sCDS = "[" & sSchema.Trim & "].[" & sTable & "]"
                            Else
                                sCDS = "[" & sCatalog.Trim & "].[" & sSchema.Trim & "].[" & sTable & "]"
                            End If
                        End If
                        cmd.CommandText = "SELECT * FROM " & sCDS
                    Else
                        cmd.CommandText = "SELECT * FROM " & CanonicalTableName
                    End If

                    dbDataReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)

                    dt = dbDataReader.GetSchemaTable()
                    If (Not (dt Is Nothing)) Then
                        For Each dr In dt.Rows
                            fs = New FileStructure()

                            If (Not (IsDBNull(dr.Item("ColumnName")))) Then
                                ' ActualColumnName is qualified with the trimmed table name as
                                ' passed in, after any Excel bracketing; for example "dbo.Orders"
                                ' and "OrderId" give "dbo.Orders.OrderId".
                                fs.ActualColumnName = CanonicalTableName.Trim + "." + dr.Item("ColumnName")
                                fs.AliasColumnName = CStr(dr.Item("ColumnName"))
                                fs.SimpleColumnName = CStr(dr.Item("ColumnName"))
                                fs.DescriptiveColumnName = CStr(dr.Item("ColumnName"))
                            End If
                            If (Not (IsDBNull(dr.Item("ColumnOrdinal")))) Then
                                fs.Ordinal = CInt(dr.Item("ColumnOrdinal"))
                            Else
                                fs.Ordinal = 0
                            End If
                            If (Not (IsDBNull(dr.Item("IsKey")))) Then
                                fs.IsKey = CBool(dr.Item("IsKey"))
                            Else
                                fs.IsKey = False
                            End If

                            fsc.Add(fs)
                        Next

                        ' Second pass: a blank alias is rebuilt from the simple name with spaces
                        ' removed, so "Order Date" gets the alias "OrderDate".
                        For Each fs In fsc
                            If (fs.AliasColumnName Is Nothing) Then
                                fs.AliasColumnName = ""
                            End If

                            If (fs.AliasColumnName.Trim = "") Then
                                fs.AliasColumnName = fs.SimpleColumnName.Replace(" ", "")
                            End If
                        Next
                    End If
                End If
            End If
            dt = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
            ' The reader is closed before this call because UpdateTableSchemaTypes issues more
            ' GetSchema calls on the same connection, and providers such as SqlClient allow only
            ' one open reader per connection by default.
            UpdateTableSchemaTypes(CanonicalTableName, fsc)
        Catch ex As System.Exception
            Throw (ex)
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
        End Try
        Return (fsc)
    End Function
    ''' <summary>
    ''' Overlays type facts onto the columns already in fsc. It reads the provider's Columns
    ''' collection for one table, restricted by schema and table name, and calls
    ''' fsc.UpdateColumnTypeInfo once per row. The Select Case maps each provider's column names to
    ''' one common set: name, ordinal, length, precision, scale, type name and a nullable flag.
    ''' Without cached metadata the method returns and fsc is unchanged.
    ''' </summary>
    Private Sub UpdateTableSchemaTypes(ByVal CanonicalTableName As String, _
                                       ByRef fsc As FileStructureCollection)
        Dim dr As DataRow
        Dim dt As DataTable
        Dim dc As DataColumn = Nothing
        Dim sCatalog, sSchema, sTable As String
        Dim iLength As Integer
        Dim iPrecision, iScale As Integer
        Dim sSimpleColumnName As String
        Dim sDataType As String
        Dim sNullable As String
        Dim bNullable As Boolean
        Dim iOrdinal As Integer
        Dim RestrictionsArray() As String
        Dim iSchemaElement As Integer = 1
        Dim iTableNameElement As Integer = 2
        Dim tbl As TableObject
        Dim i As Integer = 0
        Dim sTrace As String
        Dim iOleDbDataType As Integer
        Dim dtDataTypes As DataTable
        Dim dr2 As DataRow
        Dim hashOleDbDataTypes As Hashtable
        Dim ColName As String
        Dim sDelim As String

        sCatalog = ""
        sSchema = ""
        sTable = ""
        iOrdinal = 0
        sSimpleColumnName = ""
        iLength = 0
        iPrecision = 0
        iScale = 0
        bNullable = True
        sNullable = ""
        iOleDbDataType = 0
        dtDataTypes = Nothing
        dr2 = Nothing
        hashOleDbDataTypes = Nothing
        ColName = ""
        sTrace = ""
        sDelim = vbCr & vbLf

        If (m_AvailableMetaData Is Nothing) Then
            Return
        End If
        If (m_AvailableMetaData.Rows Is Nothing) Then
            Return
        End If

        tbl = New TableObject()

        ' The table-name slot is index 2 (1 for Oracle), so the Columns collection has to report
        ' at least 3 restrictions (2 for Oracle) for that slot to exist in the array built below.
        For Each dr In m_AvailableMetaData.Rows
            If (Not (IsDBNull(dr.Item("CollectionName")))) Then
                If (dr.Item("CollectionName") = "Columns") Then
                    If (Not (IsDBNull(dr.Item("NumberOfRestrictions")))) Then
                        i = CInt(dr.Item("NumberOfRestrictions"))
                        Exit For
                    End If
                End If
            End If
        Next

        If (m_ConnectionType = ConnectionTypes.Oracle) Then
            iSchemaElement = 0
            iTableNameElement = 1
        End If

        sCatalog = ""
        sSchema = ""
        sTable = ""
        tbl.ParseTableName(CanonicalTableName, sCatalog, sSchema, sTable)
        ' Example: 4 restrictions give slots 0 to 3, schema "dbo" goes into slot 1 and table
        ' "Orders" into slot 2, and catalog and column stay unrestricted.
        ReDim RestrictionsArray(i - 1)
        If (sSchema Is Nothing) Then
            sSchema = ""
        End If
        If (sSchema.Trim <> "") Then
            RestrictionsArray(iSchemaElement) = sSchema
        End If
        If (sTable Is Nothing) Then
            sTable = ""
        End If
        ' Bracketed Excel sheet names lose their brackets, so "[Sheet1$]" becomes "Sheet1$"; other
        ' bracketed names are left as they are.
        If (sTable.StartsWith("[") And sTable.EndsWith("$]")) Then
            sTable = sTable.Substring(1)
            sTable = sTable.Substring(0, sTable.Length - 1)
        End If
        RestrictionsArray(iTableNameElement) = sTable
        ' Not guarded: a failing Columns query propagates to GetTableSchema, which rethrows it.
        dt = m_Connection.GetSchema("Columns", RestrictionsArray)

        ' For OLE DB, Excel and Access the provider's DataTypes collection yields a code-to-name
        ' map for this call. Hashtable.Add throws on a duplicate code, and the empty Catch
        ' swallows it, so the first TypeName listed for a code wins.
        If (m_ConnectionType = ConnectionTypes.Oledb) _
            Or (m_ConnectionType = ConnectionTypes.Access) _
            Or (m_ConnectionType = ConnectionTypes.Excel) Then
            hashOleDbDataTypes = New Hashtable()

            dtDataTypes = m_Connection.GetSchema("DataTypes")
            If (Not (dtDataTypes Is Nothing)) Then
                For Each dr2 In dtDataTypes.Rows
                    If (Not (IsDBNull(dr2.Item("ProviderDbType")))) Then
                        If (Not (IsDBNull(dr2.Item("TypeName")))) Then
                            Try
                                hashOleDbDataTypes.Add(dr2.Item("ProviderDbType"), dr2.Item("TypeName"))
                                sTrace = sTrace & dr2.Item("ProviderDbType").ToString & " -> " & dr2.Item("TypeName").ToString & sDelim
                            Catch
                            End Try
                        End If
                    End If
                Next
            End If
        End If


        If (Not (dt Is Nothing)) Then
            For Each dr In dt.Rows
                sSimpleColumnName = ""
                iOrdinal = 0
                iLength = 0
                iPrecision = 0
                iScale = 0
                sDataType = ""
                iOleDbDataType = 0
                bNullable = True
                sNullable = ""
                Select Case m_ConnectionType
                    ' Oracle's Columns rows use ID, LENGTH, PRECISION, SCALE, DATATYPE and a Y/N
                    ' NULLABLE flag. A DBNull or blank flag counts as nullable, and only "N" marks
                    ' the column NOT NULL.
                    Case ConnectionTypes.Oracle
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sSimpleColumnName = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("ID")))) Then
                            iOrdinal = CInt(dr.Item("ID"))
                        End If
                        If (Not (IsDBNull(dr.Item("LENGTH")))) Then
                            iLength = CInt(dr.Item("LENGTH"))
                        End If
                        If (Not (IsDBNull(dr.Item("PRECISION")))) Then
                            iPrecision = CInt(dr.Item("PRECISION"))
                        End If
                        If (Not (IsDBNull(dr.Item("SCALE")))) Then
                            iScale = CInt(dr.Item("SCALE"))
                        End If
                        If (Not (IsDBNull(dr.Item("DATATYPE")))) Then
                            sDataType = CStr(dr.Item("DATATYPE"))
                        End If
                        sNullable = "Y"
                        If (Not (IsDBNull(dr.Item("NULLABLE")))) Then
                            sNullable = CStr(dr.Item("NULLABLE"))
                        End If
                        If (sNullable.Trim = "") Then
                            sNullable = "Y"
                        End If
                        If (sNullable = "N") Then
                            bNullable = False
                        Else
                            bNullable = True
                        End If
                    ' The SQL Server, MySQL and PostgreSQL branches read the same
                    ' information-schema style columns. IS_NULLABLE is "YES" or "NO": only an
                    ' exact "NO" marks the column NOT NULL, and a DBNull or blank value counts as
                    ' YES.
                    Case ConnectionTypes.MsSql
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sSimpleColumnName = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                        End If
                        If (Not (IsDBNull(dr.Item("CHARACTER_MAXIMUM_LENGTH")))) Then
                            iLength = CInt(dr.Item("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_PRECISION")))) Then
                            iPrecision = CInt(dr.Item("NUMERIC_PRECISION"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_SCALE")))) Then
                            iScale = CInt(dr.Item("NUMERIC_SCALE"))
                        End If
                        If (Not (IsDBNull(dr.Item("DATA_TYPE")))) Then
                            sDataType = CStr(dr.Item("DATA_TYPE"))
                        End If
                        sNullable = "YES"
                        If (Not (IsDBNull(dr.Item("IS_NULLABLE")))) Then
                            sNullable = CStr(dr.Item("IS_NULLABLE"))
                        End If
                        If (sNullable.Trim = "") Then
                            sNullable = "YES"
                        End If
                        If (sNullable = "NO") Then
                            bNullable = False
                        Else
                            bNullable = True
                        End If
                    Case ConnectionTypes.MySQL
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sSimpleColumnName = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                        End If
                        If (Not (IsDBNull(dr.Item("CHARACTER_MAXIMUM_LENGTH")))) Then
                            iLength = CInt(dr.Item("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_PRECISION")))) Then
                            iPrecision = CInt(dr.Item("NUMERIC_PRECISION"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_SCALE")))) Then
                            iScale = CInt(dr.Item("NUMERIC_SCALE"))
                        End If
                        If (Not (IsDBNull(dr.Item("DATA_TYPE")))) Then
                            sDataType = CStr(dr.Item("DATA_TYPE"))
                        End If
                        sNullable = "YES"
                        If (Not (IsDBNull(dr.Item("IS_NULLABLE")))) Then
                            sNullable = CStr(dr.Item("IS_NULLABLE"))
                        End If
                        If (sNullable.Trim = "") Then
                            sNullable = "YES"
                        End If
                        If (sNullable = "NO") Then
                            bNullable = False
                        Else
                            bNullable = True
                        End If
                    Case ConnectionTypes.PostgreSQL
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sSimpleColumnName = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                        End If
                        If (Not (IsDBNull(dr.Item("CHARACTER_MAXIMUM_LENGTH")))) Then
                            iLength = CInt(dr.Item("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_PRECISION")))) Then
                            iPrecision = CInt(dr.Item("NUMERIC_PRECISION"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_SCALE")))) Then
                            iScale = CInt(dr.Item("NUMERIC_SCALE"))
                        End If
                        If (Not (IsDBNull(dr.Item("DATA_TYPE")))) Then
                            sDataType = CStr(dr.Item("DATA_TYPE"))
                        End If
                        sNullable = "YES"
                        If (Not (IsDBNull(dr.Item("IS_NULLABLE")))) Then
                            sNullable = CStr(dr.Item("IS_NULLABLE"))
                        End If
                        If (sNullable.Trim = "") Then
                            sNullable = "YES"
                        End If
                        If (sNullable = "NO") Then
                            bNullable = False
                        Else
                            bNullable = True
                        End If
                    ' SQLite's IS_NULLABLE goes through CBool, so it has to be a Boolean or text
                    ' CBool accepts, such as "True"; DBNull leaves the column nullable.
                    Case ConnectionTypes.SqlLite
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sSimpleColumnName = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("DATA_TYPE")))) Then
                            sDataType = CStr(dr.Item("DATA_TYPE"))
                        End If
                        If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                        End If
                        If (Not (IsDBNull(dr.Item("CHARACTER_MAXIMUM_LENGTH")))) Then
                            iLength = CInt(dr.Item("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_PRECISION")))) Then
                            iPrecision = CInt(dr.Item("NUMERIC_PRECISION"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_SCALE")))) Then
                            iScale = CInt(dr.Item("NUMERIC_SCALE"))
                        End If
                        bNullable = True
                        If (Not (IsDBNull(dr.Item("IS_NULLABLE")))) Then
                            bNullable = CBool(dr.Item("IS_NULLABLE"))
                        End If
                    ' ODBC drivers name these columns differently, so each value comes from the
                    ' first of two candidates that exists: COLUMN_SIZE or LENGTH, PRECISION or
                    ' DECIMAL_DIGITS, SCALE or NUM_PREC_RADIX, TYPE_NAME or DATA_TYPE. When
                    ' neither exists, the value keeps its default: 0, or VARCHAR for the type.
                    Case ConnectionTypes.Odbc
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sSimpleColumnName = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                        End If

                        ColName = ""
                        dc = dt.Columns("COLUMN_SIZE")
                        If (dc Is Nothing) Then
                            dc = dt.Columns("LENGTH")
                            If (dc IsNot Nothing) Then
                                ColName = "LENGTH"
                            End If
                        Else
                            ColName = "COLUMN_SIZE"
                        End If
                        iLength = 0
                        ' OrElse stops dr.Item from being evaluated with an empty column name,
                        ' which would throw because no such column exists.
                        If Not ((ColName.Trim = "") OrElse ((IsDBNull(dr.Item(ColName))))) Then
                            iLength = CInt(dr.Item(ColName))
                        End If

                        ColName = ""
                        dc = dt.Columns("PRECISION")
                        If (dc Is Nothing) Then
                            dc = dt.Columns("DECIMAL_DIGITS")
                            If (dc IsNot Nothing) Then
                                ColName = "DECIMAL_DIGITS"
                            End If
                        Else
                            ColName = "PRECISION"
                        End If
                        iPrecision = 0
                        If Not ((ColName.Trim = "") OrElse ((IsDBNull(dr.Item(ColName))))) Then
                            iPrecision = CInt(dr.Item(ColName))
                        End If

                        ColName = ""
                        dc = dt.Columns("SCALE")
                        If (dc Is Nothing) Then
                            dc = dt.Columns("NUM_PREC_RADIX")
                            If (dc IsNot Nothing) Then
                                ColName = "NUM_PREC_RADIX"
                            End If
                        Else
                            ColName = "SCALE"
                        End If
                        iScale = 0
                        If Not ((ColName.Trim = "") OrElse ((IsDBNull(dr.Item(ColName))))) Then
                            iScale = CInt(dr.Item(ColName))
                        End If

                        ColName = ""
                        dc = dt.Columns("TYPE_NAME")
                        If (dc Is Nothing) Then
                            dc = dt.Columns("DATA_TYPE")
                            If (dc IsNot Nothing) Then
                                ColName = "DATA_TYPE"
                            End If
                        Else
                            ColName = "TYPE_NAME"
                        End If
                        sDataType = "VARCHAR"
                        If Not ((ColName.Trim = "") OrElse ((IsDBNull(dr.Item(ColName))))) Then
                            sDataType = CStr(dr.Item(ColName))
                        End If
                        ' When the driver reports length 0 or nothing, VARCHAR gets 100, DATE or
                        ' DATETIME gets 22, and any other type gets 16. The comparisons are
                        ' case-sensitive, so an INTEGER column or a lower-case "varchar" both end
                        ' with 16.
                        If (iLength = 0) Then
                            If (sDataType = "VARCHAR") Then
                                iLength = 100
                            End If
                            If (sDataType = "DATE") Or (sDataType = "DATETIME") Then
                                iLength = 22
                            End If
                            If (iLength = 0) Then
                                iLength = 16
                            End If
                        End If
                        ' ODBC NULLABLE is numeric, and only a value equal to 0 marks NOT NULL; a
                        ' DBNull value defaults to "1", which means nullable.
                        sNullable = CStr(1)
                        If (Not (IsDBNull(dr.Item("NULLABLE")))) Then
                            sNullable = CStr(dr.Item("NULLABLE"))
                        End If
                        If (CDbl(sNullable) = 0.0) Then
                            bNullable = False
                        Else
                            bNullable = True
                        End If

                    ' OLE DB, Excel and Access rows give the type as an integer code in DATA_TYPE.
                    ' The code is looked up in the provider map built above; if that gives
                    ' Nothing, m_OleDbTypesHT is tried, and a code absent from both becomes
                    ' VARCHAR.
                    Case ConnectionTypes.Oledb, ConnectionTypes.Excel, ConnectionTypes.Access
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sSimpleColumnName = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                        End If
                        If (Not (IsDBNull(dr.Item("CHARACTER_MAXIMUM_LENGTH")))) Then
                            iLength = CInt(dr.Item("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_PRECISION")))) Then
                            iPrecision = CInt(dr.Item("NUMERIC_PRECISION"))
                        End If
                        If (Not (IsDBNull(dr.Item("NUMERIC_SCALE")))) Then
                            iScale = CInt(dr.Item("NUMERIC_SCALE"))
                        End If
                        If (Not (IsDBNull(dr.Item("DATA_TYPE")))) Then
                            sDataType = ""
                            iOleDbDataType = CInt(dr.Item("DATA_TYPE"))
                            If (Not (hashOleDbDataTypes Is Nothing)) Then
                                Try
                                    sDataType = CStr(hashOleDbDataTypes(iOleDbDataType))
                                    Exit Try
                                Catch ex As Exception
                                Finally
                                    ' The Finally runs after the lookup whether or not it threw,
                                    ' but it replaces sDataType only when the provider map
                                    ' returned Nothing for this code.
                                    If (sDataType Is Nothing) Then
                                        If Not (m_OleDbTypesHT Is Nothing) Then
                                            sDataType = CStr(m_OleDbTypesHT(iOleDbDataType))
                                            If (sDataType Is Nothing) Then
                                                sDataType = "VARCHAR"
                                            End If
                                        End If
                                    End If
                                End Try
                            End If
                        End If
                        ' A DATE or DATETIME column with no size, precision or scale gets length
                        ' 23; other types with all three at zero keep 0.
                        If (iLength = 0) And (iPrecision = 0) And (iScale = 0) Then
                            If (sDataType.ToUpper = "DATE") Or (sDataType.ToUpper = "DATETIME") Then
                                iLength = 23
                            End If
                        End If
                        ' IS_NULLABLE is converted with CBool here as well; DBNull leaves the
                        ' column nullable.
                        bNullable = True
                        If (Not (IsDBNull(dr.Item("IS_NULLABLE")))) Then
                            bNullable = CBool(dr.Item("IS_NULLABLE"))
                        End If
                End Select
                fsc.UpdateColumnTypeInfo(sSimpleColumnName, iOrdinal, iLength, _
                                         iPrecision, iScale, sDataType, bNullable)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Reads one table's index metadata and flattens it into a new INDEXINFO table with one row per
    ''' indexed column. The collection name, the restriction layout and the primary-key test differ
    ''' by provider. PostgreSQL gets no query at all and therefore an empty INDEXINFO table.
    ''' </summary>
    Private Function GetTableIndexInformation(ByVal CanonicalTableName As String) As DataTable
        Dim sIndexName As String
        Dim sCatalog, sSchema As String
        Dim dr As DataRow = Nothing
        Dim dt As DataTable = Nothing
        Dim dr2 As DataRow
        Dim dt2 As DataTable
        Dim hashIndexNames As Hashtable
        Dim sTypeName As String
        Dim RestrictionsArray() As String
        Dim sTableName As String = ""
        Dim iLength As Integer
        Dim dcCol As DataColumn = Nothing
        Dim sDelim As String
        Dim bPrimaryKey As Boolean
        Dim sIndexColumn As String
        Dim tbl As TableObject
        Dim iOrdinal As Integer
        Dim sAscDesc As String
        Dim dtIndexInfo As DataTable
        Dim drIndexInfo As DataRow
        Dim dcIndexInfo As DataColumn
        Dim sSimpleTableName As String = ""
        Dim bObjectFound As Boolean
        Dim iType As Integer

        sCatalog = ""
        sSchema = ""
        iOrdinal = 0
        sIndexColumn = ""
        sIndexName = ""
        sAscDesc = ""
        iLength = 0
        dt2 = Nothing
        dr2 = Nothing
        hashIndexNames = Nothing
        sDelim = vbCr & vbLf
        dtIndexInfo = Nothing
        drIndexInfo = Nothing
        dcIndexInfo = Nothing
        iType = 0
        sTypeName = ""
        tbl = New TableObject()

        sCatalog = ""
        sSchema = ""
        sSimpleTableName = ""
        tbl.ParseTableName(CanonicalTableName, sCatalog, sSchema, sSimpleTableName)
        If (sSchema Is Nothing) Then
            sSchema = ""
        End If
        If (sCatalog Is Nothing) Then
            sCatalog = ""
        End If
        If (sSimpleTableName Is Nothing) Then
            sSimpleTableName = ""
        End If
        ' Same stripping as in UpdateTableSchemaTypes: "[Sheet1$]" becomes "Sheet1$".
        If (sSimpleTableName.StartsWith("[") And sSimpleTableName.EndsWith("$]")) Then
            sSimpleTableName = sSimpleTableName.Substring(1)
            sSimpleTableName = sSimpleTableName.Substring(0, sSimpleTableName.Length - 1)
        End If

        Select Case (m_ConnectionType)
            ' OLE DB's Indexes restrictions have five slots, with the schema in slot 1 and the
            ' table name in the last slot (4); the catalog is not restricted.
            Case ConnectionTypes.Oledb, ConnectionTypes.Excel, ConnectionTypes.Access
                ReDim RestrictionsArray(4)
                If (sSchema.Trim <> "") Then
                    RestrictionsArray(1) = sSchema
                End If
                RestrictionsArray(4) = sSimpleTableName
                dt = m_Connection.GetSchema("Indexes", RestrictionsArray)
            ' SQL Server and MySQL query IndexColumns with catalog, schema and table in slots 0 to
            ' 2. ODBC uses Indexes with a four-slot array of the same layout, and Oracle's
            ' IndexColumns takes the owner in slot 2 and the table in slot 3.
            Case ConnectionTypes.MsSql
                ReDim RestrictionsArray(4)
                If (sCatalog.Trim <> "") Then
                    RestrictionsArray(0) = sCatalog
                End If
                If (sSchema.Trim <> "") Then
                    RestrictionsArray(1) = sSchema
                End If
                RestrictionsArray(2) = sSimpleTableName
                dt = m_Connection.GetSchema("IndexColumns", RestrictionsArray)
            Case ConnectionTypes.MySQL
                ReDim RestrictionsArray(4)
                If (sCatalog.Trim <> "") Then
                    RestrictionsArray(0) = sCatalog
                End If
                If (sSchema.Trim <> "") Then
                    RestrictionsArray(1) = sSchema
                End If
                RestrictionsArray(2) = sSimpleTableName

                dt = m_Connection.GetSchema("IndexColumns", RestrictionsArray)
            Case ConnectionTypes.PostgreSQL
                dt = Nothing
            Case ConnectionTypes.Odbc
                ReDim RestrictionsArray(3)
                If (sCatalog.Trim <> "") Then
                    RestrictionsArray(0) = sCatalog
                End If
                If (sSchema.Trim <> "") Then
                    RestrictionsArray(1) = sSchema
                End If
                RestrictionsArray(2) = sSimpleTableName
                dt = m_Connection.GetSchema("Indexes", RestrictionsArray)
            Case ConnectionTypes.Oracle
                ReDim RestrictionsArray(4)
                If (sSchema.Trim <> "") Then
                    RestrictionsArray(2) = sSchema
                End If
                RestrictionsArray(3) = sSimpleTableName
                dt = m_Connection.GetSchema("IndexColumns", RestrictionsArray)
            ' SQLite's IndexColumns is read without restrictions for the whole database; the loop
            ' below filters out rows for other tables by name.
            Case ConnectionTypes.SqlLite
                dt = m_Connection.GetSchema("IndexColumns")
        End Select

        ' CATALOG
        ' SCHEMA
        ' TABLENAME
        ' COLUMNNAME
        ' ORDINAL
        ' ASCDESC
        ' ISPRIMARYKEY
        ' INDEXNAME
        dtIndexInfo = New DataTable("INDEXINFO")

        ' ORDINAL is typed Int32 and ISPRIMARYKEY Boolean, which GetCreateIndexStatements reads
        ' back with CInt and CBool.
        dcIndexInfo = New DataColumn("CATALOG", GetType(System.String))
        dtIndexInfo.Columns.Add(dcIndexInfo)
        dcIndexInfo = New DataColumn("SCHEMA", GetType(System.String))
        dtIndexInfo.Columns.Add(dcIndexInfo)
        dcIndexInfo = New DataColumn("TABLENAME", GetType(System.String))
        dtIndexInfo.Columns.Add(dcIndexInfo)
        dcIndexInfo = New DataColumn("COLUMNNAME", GetType(System.String))
        dtIndexInfo.Columns.Add(dcIndexInfo)
        dcIndexInfo = New DataColumn("ORDINAL", GetType(System.Int32))
        dtIndexInfo.Columns.Add(dcIndexInfo)
        dcIndexInfo = New DataColumn("ASCDESC", GetType(System.String))
        dtIndexInfo.Columns.Add(dcIndexInfo)
        dcIndexInfo = New DataColumn("ISPRIMARYKEY", GetType(System.Boolean))
        dtIndexInfo.Columns.Add(dcIndexInfo)
        dcIndexInfo = New DataColumn("INDEXNAME", GetType(System.String))
        dtIndexInfo.Columns.Add(dcIndexInfo)

        If (Not (dt Is Nothing)) Then
            For Each dr In dt.Rows
                sCatalog = ""
                sSchema = ""
                iOrdinal = 0
                sIndexColumn = ""
                sIndexName = ""
                ' Defaults for each row: ascending, not a primary key, and bObjectFound True so
                ' the row is kept unless a branch rejects it; only the SQLite branch does.
                sAscDesc = "A"
                iLength = 0
                bObjectFound = True
                bPrimaryKey = False
                iType = 0
                sTypeName = ""

                Select Case m_ConnectionType
                    Case ConnectionTypes.Oracle
                        If (Not (IsDBNull(dr.Item("INDEX_NAME")))) Then
                            sIndexName = CStr(dr.Item("INDEX_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("TABLE_OWNER")))) Then
                            sSchema = CStr(dr.Item("TABLE_OWNER"))
                        End If
                        If (Not (IsDBNull(dr.Item("TABLE_NAME")))) Then
                            sTableName = CStr(dr.Item("TABLE_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sIndexColumn = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("COLUMN_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("COLUMN_POSITION"))
                        End If
                        ' Oracle's DESCEND value is reduced to the single letters used later: ASC
                        ' becomes A and DESC becomes D; any other text is kept unchanged.
                        If (Not (IsDBNull(dr.Item("DESCEND")))) Then
                            sAscDesc = CStr(dr.Item("DESCEND"))
                            If (sAscDesc = "ASC") Then
                                sAscDesc = "A"
                            End If
                            If (sAscDesc = "DESC") Then
                                sAscDesc = "D"
                            End If
                        End If
                        ' These rows carry no key flag, so an index whose name starts with PK_ in
                        ' any case counts as the primary key: PK_ORDERS qualifies, ORDERS_PK does
                        ' not. The SQL Server branch below uses the same rule.
                        bPrimaryKey = False
                        If (Not (sIndexName Is Nothing)) Then
                            If (sIndexName.ToUpper.StartsWith("PK_")) Then
                                bPrimaryKey = True
                            End If
                        End If
                    Case ConnectionTypes.MsSql
                        If (Not (IsDBNull(dr.Item("table_catalog")))) Then
                            sCatalog = CStr(dr.Item("table_catalog"))
                        End If
                        If (Not (IsDBNull(dr.Item("index_name")))) Then
                            sIndexName = CStr(dr.Item("index_name"))
                        End If
                        If (Not (IsDBNull(dr.Item("table_schema")))) Then
                            sSchema = CStr(dr.Item("table_schema"))
                        End If
                        If (Not (IsDBNull(dr.Item("table_name")))) Then
                            sTableName = CStr(dr.Item("table_name"))
                        End If
                        If (Not (IsDBNull(dr.Item("column_name")))) Then
                            sIndexColumn = CStr(dr.Item("column_name"))
                        End If
                        If (Not (IsDBNull(dr.Item("ordinal_position")))) Then
                            iOrdinal = CInt(dr.Item("ordinal_position"))
                        End If
                        bPrimaryKey = False
                        If (Not (sIndexName Is Nothing)) Then
                            If (sIndexName.ToUpper.StartsWith("PK_")) Then
                                bPrimaryKey = True
                            End If
                        End If
                    Case ConnectionTypes.MySQL
                        If (Not (IsDBNull(dr.Item("INDEX_NAME")))) Then
                            sIndexName = CStr(dr.Item("INDEX_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("INDEX_SCHEMA")))) Then
                            sSchema = CStr(dr.Item("INDEX_SCHEMA"))
                        End If
                        If (Not (IsDBNull(dr.Item("TABLE_NAME")))) Then
                            sTableName = CStr(dr.Item("TABLE_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sIndexColumn = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                        End If
                        ' MySQL's SORT_ORDER is copied unchanged, and only the index named PRIMARY
                        ' is flagged as the primary key.
                        If (Not (IsDBNull(dr.Item("SORT_ORDER")))) Then
                            sAscDesc = CStr(dr.Item("SORT_ORDER"))
                        End If
                        If (sIndexName = "PRIMARY") Then
                            bPrimaryKey = True
                        Else
                            bPrimaryKey = False
                        End If
                    ' PostgreSQL needs no branch: dt is always Nothing for it, so this loop never
                    ' runs for that type.
                    Case ConnectionTypes.PostgreSQL
                    Case ConnectionTypes.SqlLite
                        If (Not (IsDBNull(dr.Item("TABLE_NAME")))) Then
                            sTableName = CStr(dr.Item("TABLE_NAME"))
                        End If
                        ' Rows for other tables are skipped through bObjectFound. An index name
                        ' containing _PK_ or _AUTOINDEX_ marks a primary key.
                        If (sSimpleTableName.ToUpper = sTableName.ToUpper) Then
                            If (Not (IsDBNull(dr.Item("CONSTRAINT_CATALOG")))) Then
                                sCatalog = CStr(dr.Item("CONSTRAINT_CATALOG"))
                            End If
                            If (Not (IsDBNull(dr.Item("CONSTRAINT_SCHEMA")))) Then
                                sSchema = CStr(dr.Item("CONSTRAINT_SCHEMA"))
                            End If
                            If (Not (IsDBNull(dr.Item("INDEX_NAME")))) Then
                                sIndexName = CStr(dr.Item("INDEX_NAME"))
                            End If
                            If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                                sIndexColumn = CStr(dr.Item("COLUMN_NAME"))
                            End If
                            If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                                iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                            End If
                            bPrimaryKey = False
                            If (Not (sIndexName Is Nothing)) Then
                                If (sIndexName.ToUpper.Contains("_PK_")) Then
                                    bPrimaryKey = True
                                End If
                                If (sIndexName.ToUpper.Contains("_AUTOINDEX_")) Then
                                    bPrimaryKey = True
                                End If
                            End If
                        Else
                            bObjectFound = False
                        End If
                    Case ConnectionTypes.Odbc
                        If (Not (IsDBNull(dr.Item("TABLE_CAT")))) Then
                            sCatalog = CStr(dr.Item("TABLE_CAT"))
                        End If
                        If (Not (IsDBNull(dr.Item("TABLE_SCHEM")))) Then
                            sSchema = CStr(dr.Item("TABLE_SCHEM"))
                        End If
                        If (Not (IsDBNull(dr.Item("INDEX_NAME")))) Then
                            sIndexName = CStr(dr.Item("INDEX_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("TABLE_NAME")))) Then
                            sTableName = CStr(dr.Item("TABLE_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sIndexColumn = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                        End If
                        If (Not (IsDBNull(dr.Item("ASC_OR_DESC")))) Then
                            sAscDesc = CStr(dr.Item("ASC_OR_DESC"))
                        End If
                        ' Only TYPE 1 sets the primary-key flag; any other code leaves it False.
                        If (Not (IsDBNull(dr.Item("TYPE")))) Then
                            iType = CInt(dr.Item("TYPE"))
                            If (iType = 1) Then ' Clustered
                                bPrimaryKey = True
                            End If
                        End If
                    Case ConnectionTypes.Oledb, ConnectionTypes.Excel, ConnectionTypes.Access
                        If (Not (IsDBNull(dr.Item("TABLE_CATALOG")))) Then
                            sCatalog = CStr(dr.Item("TABLE_CATALOG"))
                        End If
                        If (Not (IsDBNull(dr.Item("TABLE_SCHEMA")))) Then
                            sSchema = CStr(dr.Item("TABLE_SCHEMA"))
                        End If
                        If (Not (IsDBNull(dr.Item("INDEX_NAME")))) Then
                            sIndexName = CStr(dr.Item("INDEX_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("TABLE_NAME")))) Then
                            sTableName = CStr(dr.Item("TABLE_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("COLUMN_NAME")))) Then
                            sIndexColumn = CStr(dr.Item("COLUMN_NAME"))
                        End If
                        If (Not (IsDBNull(dr.Item("ORDINAL_POSITION")))) Then
                            iOrdinal = CInt(dr.Item("ORDINAL_POSITION"))
                        End If
                        If (Not (IsDBNull(dr.Item("ASC_OR_DESC")))) Then
                            sAscDesc = CStr(dr.Item("ASC_OR_DESC"))
                        End If
                        ' OLE DB reports PRIMARY_KEY directly, so no name rule is needed.
                        If (Not (IsDBNull(dr.Item("PRIMARY_KEY")))) Then
                            bPrimaryKey = CBool(dr.Item("PRIMARY_KEY"))
                        End If
                End Select
                ' Rows that the SQLite name filter rejected are not copied into INDEXINFO.
                If (bObjectFound) Then
                    drIndexInfo = dtIndexInfo.NewRow()

                    drIndexInfo("CATALOG") = sCatalog
                    drIndexInfo("SCHEMA") = sSchema
                    drIndexInfo("TABLENAME") = sTableName
                    drIndexInfo("COLUMNNAME") = sIndexColumn
                    drIndexInfo("ORDINAL") = iOrdinal
                    drIndexInfo("ASCDESC") = sAscDesc
                    drIndexInfo("ISPRIMARYKEY") = bPrimaryKey
                    drIndexInfo("INDEXNAME") = sIndexName

                    dtIndexInfo.Rows.Add(drIndexInfo)
                End If
            Next
        End If
        Return (dtIndexInfo)
    End Function

    ''' <summary>
    ''' Rebuilds DDL for one table's indexes from GetTableIndexInformation. An index flagged as
    ''' primary key becomes ALTER TABLE ... ADD PRIMARY KEY(...), and any other becomes CREATE INDEX
    ''' name ON table(...). Columns appear in ordinal order, and only the simple table name is used,
    ''' without catalog or schema. The declared return type is omitted, but the value is an
    ''' ArrayList of strings; an exception stops the build and whatever was collected so far is
    ''' returned.
    ''' </summary>
    Public Function GetCreateIndexStatements(ByVal CanonicalTableName As String)
        Dim drIndex As DataRow
        Dim bFirstIndexColumn, bIndexFound As Boolean
        Dim ics As IndexColumn
        Dim dtIndex As DataTable
        Dim hashIndexName As Hashtable
        Dim sIndexName As String = ""
        Dim slSortedList As SortedList
        Dim alIndexStatements As ArrayList = New ArrayList()
        Dim bPrimaryKey As Boolean
        Dim sDelim As String
        Dim sSQLBuild As String = ""
        Dim tbl As TableObject = New TableObject()
        Dim sCatalog As String = ""
        Dim sSchema As String = ""
        Dim sSimpleTableName As String = ""

        dtIndex = Nothing
        hashIndexName = New Hashtable()
        slSortedList = Nothing
        drIndex = Nothing
        bFirstIndexColumn = True
        sDelim = ""

        Try
            ' Create Statements
            sCatalog = ""
            sSchema = ""
            sSimpleTableName = ""
            tbl.ParseTableName(CanonicalTableName, sCatalog, sSchema, sSimpleTableName)

            dtIndex = GetTableIndexInformation(CanonicalTableName)

            If (Not (dtIndex Is Nothing)) Then
                ' First pass collects distinct index names. Hashtable enumeration order is not
                ' defined, so the statements can come back in any order relative to one another.
                For Each drIndex In dtIndex.Rows
                    If (Not (IsDBNull(drIndex.Item("INDEXNAME")))) Then
                        sIndexName = CStr(drIndex.Item("INDEXNAME"))
                        If (hashIndexName(sIndexName) Is Nothing) Then
                            hashIndexName.Add(sIndexName, sIndexName)
                        End If
                    End If
                Next
                For Each sIndexName In hashIndexName.Values
                    slSortedList = New SortedList()
                    bIndexFound = False
                    bPrimaryKey = False
                    ' Second pass gathers this index's columns into a SortedList keyed by ordinal,
                    ' and a repeated ordinal keeps the first column seen. bPrimaryKey ends up
                    ' holding the flag of the last matching row.
                    For Each drIndex In dtIndex.Rows
                        If (Not (IsDBNull(drIndex.Item("INDEXNAME")))) Then
                            If (sIndexName = drIndex.Item("INDEXNAME")) Then
                                bIndexFound = True
                                ics = New IndexColumn()
                                ics.ColumnName = CStr(drIndex("COLUMNNAME"))
                                ics.OrdinalPosition = CInt(drIndex.Item("ORDINAL"))
                                ics.AscDesc = CStr(drIndex.Item("ASCDESC"))
                                ics.IsPrimaryKey = CBool(drIndex.Item("ISPRIMARYKEY"))
                                bPrimaryKey = ics.IsPrimaryKey
                                If (slSortedList(ics.OrdinalPosition) Is Nothing) Then
                                    slSortedList.Add(ics.OrdinalPosition, ics)
                                End If
                            End If
                        End If
                    Next
                    If (bIndexFound) Then
                        If ((Not (slSortedList Is Nothing)) _
                                AndAlso (slSortedList.Count > 0)) Then
                            sSQLBuild = ""

                            If (bPrimaryKey) Then
                                ' Example: a single row PK_Orders / OrderId / ordinal 1 gives
                                ' "ALTER TABLE Orders ADD PRIMARY KEY(OrderId)".
                                sSQLBuild = "ALTER TABLE " & sSimpleTableName & " ADD " & _
                                    "PRIMARY KEY("
                                bFirstIndexColumn = True
                                sDelim = ""
                                For Each ics In slSortedList.Values
                                    If (bFirstIndexColumn = True) Then
                                        bFirstIndexColumn = False
                                    Else
                                        sDelim = ", "
                                    End If
                                    sSQLBuild = sSQLBuild & sDelim & ics.ColumnName
                                    If (ics.AscDesc = "D") Then
                                        sSQLBuild = sSQLBuild & " DESC"
                                    End If
                                Next
                                sSQLBuild = sSQLBuild & ")"
                                alIndexStatements.Add(sSQLBuild)
                            Else
                                ' Example: IX_Cust with CustId at ordinal 1 and OrderDate at
                                ' ordinal 2 marked D gives "CREATE INDEX IX_Cust ON Orders(CustId,
                                ' OrderDate DESC)". Only an ASCDESC of exactly "D" adds DESC.
                                sSQLBuild = "CREATE INDEX " & sIndexName & " ON " & sSimpleTableName & "("
                                bFirstIndexColumn = True
                                sDelim = ""
                                For Each ics In slSortedList.Values
                                    If (bFirstIndexColumn = True) Then
                                        bFirstIndexColumn = False
                                    Else
                                        sDelim = ", "
                                    End If
                                    sSQLBuild = sSQLBuild & sDelim & ics.ColumnName
                                    If (ics.AscDesc = "D") Then
                                        sSQLBuild = sSQLBuild & " DESC"
                                    End If
                                Next
                                sSQLBuild = sSQLBuild & ")"
                                alIndexStatements.Add(sSQLBuild)
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Return (alIndexStatements)
    End Function

    ''' <summary>
    ''' Brings tbl's column list in line with the live table. Each live column either updates the
    ''' matching entry (datatype, size, precision, key flag) or is cloned in at its ordinal, and
    ''' entries the live table no longer has are removed. Clones of the removed entries are
    ''' returned. If GetTableSchema throws, the exception propagates before tbl is touched.
    ''' </summary>
    Public Function SyncronizeTableSchema(ByRef tbl As TableObject) As ArrayList
        Dim alFilesRemovedFromActualTable As ArrayList = New ArrayList()
        Dim fsActualFile As FileStructure
        Dim fsc As FileStructureCollection
        Dim fs As FileStructure
        Dim fsFile As FileStructure
        Dim fsDrop As FileStructure

        fsc = GetTableSchema(tbl.CanonicalTableName)
        If (Not (fsc Is Nothing)) Then
            For Each fs In fsc
                ' The default aggregation is set on the live entry: SUM for numbers and GROUP for
                ' everything else. Existing entries keep their own setting because only the four
                ' fields below are copied, while new entries are cloned from fs after this is set.
                If (fs.GetGenericDataType = FileStructure.GenericDataTypes.Number) Then
                    fs.DefaultAggregation = FileStructure.DefaultAggrFunctions.SUM
                Else
                    fs.DefaultAggregation = FileStructure.DefaultAggrFunctions.GROUP
                End If
                fsFile = tbl.FileStructure.GetBySimpleColumnName(fs.SimpleColumnName)
                If (Not (fsFile Is Nothing)) Then
                    fsFile.Datatype = fs.Datatype
                    fsFile.ColumnSize = fs.ColumnSize
                    fsFile.NumericPrecision = fs.NumericPrecision
                    fsFile.IsKey = fs.IsKey
                Else
                    fsFile = fs.Clone
                    tbl.FileStructure.Insert(fsFile.Ordinal, fsFile)
                End If
            Next

            ' Removals are collected first and applied in a separate loop, so tbl.FileStructure is
            ' not modified while it is being enumerated.
            For Each fsActualFile In tbl.FileStructure
                fs = fsc.GetBySimpleColumnName(fsActualFile.SimpleColumnName)
                If (fs Is Nothing) Then
                    ' Column has been deleted in the underlying table
                    fsDrop = fsActualFile.Clone
                    alFilesRemovedFromActualTable.Add(fsDrop)
                End If
            Next

            For Each fsActualFile In alFilesRemovedFromActualTable
                tbl.FileStructure.RemoveBySimpleColumnName(fsActualFile.SimpleColumnName)
            Next
        End If
        Return (alFilesRemovedFromActualTable)
    End Function

    ''' <summary>
    ''' Reads the data-source key for the current type from the parsed connect string; ODBC uses DSN
    ''' instead. DbConnectionStringBuilder matches keys case-insensitively, so "Data Source=..." is
    ''' found, but its indexer throws when the key is absent.
    ''' </summary>
    Private Function DeriveDataSourceFromConnectString() As String
        Select Case m_ConnectionType
            Case ConnectionTypes.MsSql
                Return (CStr(m_ConnectStringBuilder("data source")))
            Case ConnectionTypes.MySQL
                Return (CStr(m_ConnectStringBuilder("data source")))
            Case ConnectionTypes.PostgreSQL
                Return (CStr(m_ConnectStringBuilder("data source")))
            Case ConnectionTypes.Odbc
                Return (CStr(m_ConnectStringBuilder("DSN")))
            Case ConnectionTypes.Oledb, ConnectionTypes.Excel, ConnectionTypes.Access
                Return (CStr(m_ConnectStringBuilder("data source")))
            Case ConnectionTypes.Oracle
                Return (CStr(m_ConnectStringBuilder("data source")))
            Case ConnectionTypes.SqlLite
                Return (CStr(m_ConnectStringBuilder("data source")))
            Case Else
                Return (m_ConnectStringBuilder.ToString())
        End Select
    End Function
    ''' <summary>
    ''' Scans the metadata rows and stops at whichever of Catalogs or Databases appears first, so at
    ''' most one flag is set and row order decides when a provider lists both. Returns "NA" when
    ''' neither collection is listed or no metadata is cached.
    ''' </summary>
    Private Function GetDatabaseCollectionName() As String
        Dim dr As DataRow = Nothing
        Dim bHasDatabases As Boolean
        Dim bHasCatalogs As Boolean

        bHasDatabases = False
        bHasCatalogs = False

        If (Not (m_AvailableMetaData Is Nothing)) Then
            For Each dr In m_AvailableMetaData.Rows
                If (Not (IsDBNull(dr.Item("CollectionName")))) Then
                    If (dr.Item("CollectionName") = "Catalogs") Then
                        bHasCatalogs = True
                        Exit For
                    End If
                    If (dr.Item("CollectionName") = "Databases") Then
                        bHasDatabases = True
                        Exit For
                    End If
                End If
            Next
        End If
        If (bHasCatalogs) Then
            Return ("Catalogs")
        End If
        If (bHasDatabases) Then
            Return ("Databases")
        End If
        Return ("NA")
    End Function

#End Region
#Region "Public Calculations"
    ''' <summary>
    ''' Guesses a mapping name from the DataSourceProductName in DataSourceInformation by
    ''' case-insensitive substring tests, where the first match wins. Example: "Microsoft SQL
    ''' Server" contains SQL SERVER and gives "MS SQL Server", and "PostgreSQL" passes all earlier
    ''' tests to give "PostgreSQL". No connection, no row, an unknown product or any error gives
    ''' "ANSI".
    ''' </summary>
    Public Function GetBestGuessDatabaseForDbMapping() As String
        Dim sSchemaName As String = "DataSourceInformation"
        Dim sProductName As String = ""
        Dim sDbType As String = "ANSI"
        Dim dt As DataTable
        Try
            dt = m_Connection.GetSchema(sSchemaName)
            If (Not (dt Is Nothing)) Then
                If ((dt.Rows.Count > 0) AndAlso (Not (IsDBNull(dt.Rows(0).Item("DataSourceProductName"))))) Then
                    sProductName = CStr(dt.Rows(0).Item("DataSourceProductName"))
                End If
            End If
            If (sProductName Is Nothing) Then
                sProductName = ""
            End If
            If (sProductName.Trim <> "") Then
                If (InStr(sProductName.ToUpper, "ACCESS") > 0) Then
                    sDbType = "MS Access"
                ElseIf (InStr(sProductName.ToUpper, "EXCEL") > 0) Then
                    sDbType = "MS Excel"
                ElseIf (InStr(sProductName.ToUpper, "SQL SERVER") > 0) Then
                    sDbType = "MS SQL Server"
                ElseIf (InStr(sProductName.ToUpper, "MYSQL") > 0) Then
                    sDbType = "MySQL"
                ElseIf (InStr(sProductName.ToUpper, "ORACLE") > 0) Then
                    sDbType = "Oracle"
                ElseIf (InStr(sProductName.ToUpper, "SQLITE") > 0) Then
                    sDbType = "BlueSky Database"
                ElseIf (InStr(sProductName.ToUpper, "DB2") > 0) Then
                    sDbType = "IBM DB2"
                ElseIf (InStr(sProductName.ToUpper, "SYBASE") > 0) Then
                    sDbType = "Sybase"
                ElseIf (InStr(sProductName.ToUpper, "INFORMIX") > 0) Then
                    sDbType = "Informix"
                ElseIf (InStr(sProductName.ToUpper, "SQL ANYWHERE") > 0) Then
                    sDbType = "SQL Anywhere"
                ElseIf (InStr(sProductName.ToUpper, "SQLANYWHERE") > 0) Then
                    sDbType = "SQL Anywhere"
                ElseIf (InStr(sProductName.ToUpper, "PROGRESS") > 0) Then
                    sDbType = "PROGRESS"
                ElseIf (InStr(sProductName.ToUpper, "INTERBASE") > 0) Then
                    sDbType = "Interbase"
                ElseIf (InStr(sProductName.ToUpper, "TERADATA") > 0) Then
                    sDbType = "Teradata"
                ElseIf (InStr(sProductName.ToUpper, "POSTGRESQL") > 0) Then
                    sDbType = "PostgreSQL"
                Else
                    sDbType = "ANSI"
                End If
            End If
        Catch ex As Exception
            sDbType = "ANSI"
        End Try
        Return (sDbType)
    End Function

    ''' <summary>
    ''' Returns foreign-key column pairs for the given tables: referencing and referenced table,
    ''' column, ordinal and constraint names. SQL Server reads INFORMATION_SCHEMA views and Oracle
    ''' reads ALL_CONSTRAINTS and ALL_CONS_COLUMNS. Other connection types get an empty DataTable
    ''' because no SQL is built for them. Errors are rethrown after the command and reader are
    ''' cleaned up.
    ''' </summary>
    Public Function GetPKFKRelationships(ByVal TablesArray As ArrayList) As DataTable
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim CanonicalTableName As String
        Dim dt As DataTable = New DataTable()
        Dim bFirstTime As Boolean
        Dim dbDataReader As System.Data.Common.DbDataReader = Nothing
        Dim sCatalog, sCatalogFK As String
        Dim tbl As New TableObject()
        Dim sSql As String
        Dim sSchemaFK, sTableNameFK As String
        Dim s As String = ""
        Dim sDelim As String

        sCatalog = ""
        sSchemaFK = ""
        sTableNameFK = ""
        sCatalogFK = ""
        sSql = ""
        CanonicalTableName = ""
        sDelim = ""
        bFirstTime = True

        Try
            s = ""
            If ((Not (TablesArray Is Nothing)) _
                    AndAlso (TablesArray.Count > 0)) Then
                For Each CanonicalTableName In TablesArray
                    If (bFirstTime) Then
                        sDelim = ""
                        bFirstTime = False
                    Else
                        sDelim = ", "
                    End If

                    ' Each name is upper-cased, trimmed, has its single quotes doubled and is then
                    ' quoted, so "orders" and "o'brien" become 'ORDERS', 'O''BRIEN'. The list is
                    ' compared with the bare FK table name, so entries need to carry no schema
                    ' prefix.
                    s = s & sDelim & "'" & CanonicalTableName.ToUpper.Trim.Replace("'", "''") & "'"
                Next
            End If
            ' An empty or Nothing list becomes IN (NULL), which matches no row, so the query still
            ' runs and returns an empty table with the expected columns.
            If (s = "") Then s = "NULL"

            If (Not (m_Connection Is Nothing)) Then
                cmd = m_Connection.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    Select Case m_ConnectionType
                        Case ConnectionTypes.MsSql
                            sSql = ""
                            sSql = sSql & "SELECT "
                            sSql = sSql & "    FK.TABLE_CATALOG     AS FK_TABLE_CATALOG, "
                            sSql = sSql & "    FK.TABLE_SCHEMA      AS FK_TABLE_SCHEMA, "
                            sSql = sSql & "    FK.TABLE_NAME        AS FK_TABLE_NAME, "
                            sSql = sSql & "    FK.COLUMN_NAME       AS FK_COLUMN_NAME, "
                            sSql = sSql & "    FK.ORDINAL_POSITION  AS FK_ORDINAL_POSITION, "
                            sSql = sSql & "    PK.TABLE_CATALOG     AS UQ_TABLE_CATALOG, "
                            sSql = sSql & "    PK.TABLE_SCHEMA      AS UQ_TABLE_SCHEMA, "
                            sSql = sSql & "    PK.TABLE_NAME        AS UQ_TABLE_NAME, "
                            sSql = sSql & "    PK.COLUMN_NAME       AS UQ_COLUMN_NAME, "
                            sSql = sSql & "    PK.ORDINAL_POSITION  AS UQ_ORDINAL_POSITION, "
                            sSql = sSql & "    FK.CONSTRAINT_NAME   AS FK_CONSTRAINT_NAME, "
                            sSql = sSql & "    PK.CONSTRAINT_NAME   AS UQ_CONSTRAINT_NAME "
                            sSql = sSql & "FROM INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS RC "
                            sSql = sSql & "   JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE FK "
                            sSql = sSql & "      ON     FK.CONSTRAINT_CATALOG = RC.CONSTRAINT_CATALOG "
                            sSql = sSql & "         AND FK.CONSTRAINT_SCHEMA = RC.CONSTRAINT_SCHEMA "
                            sSql = sSql & "         AND FK.CONSTRAINT_NAME = RC.CONSTRAINT_NAME "
                            sSql = sSql & "   JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE PK "
                            sSql = sSql & "      ON     PK.CONSTRAINT_CATALOG = RC.UNIQUE_CONSTRAINT_CATALOG "
                            sSql = sSql & "         AND PK.CONSTRAINT_SCHEMA = RC.UNIQUE_CONSTRAINT_SCHEMA "
                            sSql = sSql & "         AND PK.CONSTRAINT_NAME = RC.UNIQUE_CONSTRAINT_NAME "
                            ' Pairing by ORDINAL_POSITION lines up each column of a composite
                            ' foreign key with the matching column of the referenced key; without
                            ' it every FK column would pair with every key column.
                            sSql = sSql & "         AND PK.ORDINAL_POSITION = FK.ORDINAL_POSITION "
                            sSql = sSql & "WHERE UPPER(FK.TABLE_NAME) IN (" & s & ") "
                            sSql = sSql & "ORDER BY FK.TABLE_NAME, FK.ORDINAL_POSITION, PK.TABLE_NAME, PK.ORDINAL_POSITION "
                        Case ConnectionTypes.Oracle
                            sSql = ""
                            sSql = sSql & "select "
                            ' Oracle has no catalogs, so both catalog columns are empty strings;
                            ' this keeps the same column names as the SQL Server query.
                            sSql = sSql & "    '' as FK_TABLE_CATALOG, "
                            sSql = sSql & "    b.FK_TABLE_SCHEMA, "
                            sSql = sSql & "    b.FK_TABLE_NAME, "
                            sSql = sSql & "    b.FK_COLUMN_NAME, "
                            sSql = sSql & "    b.FK_ORDINAL_POSITION, "
                            sSql = sSql & "    '' as UQ_TABLE_CATALOG, "
                            sSql = sSql & "    b.UQ_TABLE_SCHEMA, "
                            sSql = sSql & "    b.UQ_TABLE_NAME, "
                            sSql = sSql & "    a.COLUMN_NAME as UQ_COLUMN_NAME, "
                            sSql = sSql & "    a.POSITION as UQ_ORDINAL_POSITION, "
                            sSql = sSql & "    b.FK_CONSTRAINT_NAME, "
                            sSql = sSql & "    b.UQ_CONSTRAINT_NAME "
                            sSql = sSql & "FROM ALL_CONS_COLUMNS a,  "
                            sSql = sSql & "    (select "
                            sSql = sSql & "        UCC.OWNER                 as FK_TABLE_SCHEMA, "
                            sSql = sSql & "        UCC.TABLE_NAME            as FK_TABLE_NAME, "
                            sSql = sSql & "        UCC.CONSTRAINT_NAME        as FK_CONSTRAINT_NAME, "
                            sSql = sSql & "        UC.CONSTRAINT_TYPE         as FK_TYPE, "
                            sSql = sSql & "        UCC.COLUMN_NAME            as FK_COLUMN_NAME, "
                            sSql = sSql & "        UCC.POSITION            as FK_ORDINAL_POSITION, "
                            sSql = sSql & "        UC2.OWNER                as UQ_TABLE_SCHEMA, "
                            sSql = sSql & "        UC2.TABLE_NAME             as UQ_TABLE_NAME, "
                            sSql = sSql & "        UC2.CONSTRAINT_NAME     as UQ_CONSTRAINT_NAME, "
                            sSql = sSql & "        UC2.CONSTRAINT_TYPE     as UQ_TYPE "
                            sSql = sSql & "    FROM ALL_CONS_COLUMNS UCC, ALL_CONSTRAINTS UC, ALL_CONSTRAINTS UC2 "
                            sSql = sSql & "    WHERE "
                            sSql = sSql & "    (UCC.CONSTRAINT_NAME = UC.CONSTRAINT_NAME AND UC.R_CONSTRAINT_NAME = UC2.CONSTRAINT_NAME and UC.CONSTRAINT_TYPE = 'R')) b "
                            ' Inner query b pairs each foreign-key column with its referenced
                            ' constraint, and the outer condition picks the referenced column at
                            ' the same position from ALL_CONS_COLUMNS.
                            sSql = sSql & "WHERE (a.CONSTRAINT_NAME = b.UQ_CONSTRAINT_NAME AND a.POSITION = b.FK_ORDINAL_POSITION) "
                            sSql = sSql & "AND (UPPER(b.FK_TABLE_NAME) IN (" & s & ")) "
                            sSql = sSql & "ORDER BY FK_TABLE_NAME, FK_ORDINAL_POSITION"
                    End Select

                    If (sSql <> "") Then
                        cmd.CommandText = sSql
                        dbDataReader = cmd.ExecuteReader()
                        If (Not (dbDataReader Is Nothing)) Then
                            ' DataTable.Load reads the whole reader and creates the table's
                            ' columns from its schema.
                            dt.Load(dbDataReader)
                        End If
                    End If
                End If
            End If
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
        Catch ex As System.Exception
            Throw (ex)
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
        End Try
        Return (dt)
    End Function
    ''' <summary>
    ''' Invariant names for DbProviderFactories.GetFactory, with Excel and Access sharing the OLE DB
    ''' provider; an unlisted type returns an empty string. Each name has to be registered with the
    ''' factory list at run time, or Connect fails.
    ''' </summary>
    Private Function GetFactoryIdentifier() As String
        Dim sRet As String = ""

        Select Case m_ConnectionType
            Case ConnectionTypes.MsSql
                sRet = "System.Data.SqlClient"
            Case ConnectionTypes.MySQL
                sRet = "MySql.Data.MySqlClient"
            Case ConnectionTypes.PostgreSQL
                sRet = "Npgsql"
            Case ConnectionTypes.Odbc
                sRet = "System.Data.Odbc"
            Case ConnectionTypes.Oledb
                sRet = "System.Data.OleDb"
            Case ConnectionTypes.Oracle
                sRet = "System.Data.OracleClient"
            Case ConnectionTypes.Excel
                sRet = "System.Data.OleDb"
            Case ConnectionTypes.Access
                sRet = "System.Data.OleDb"
            Case ConnectionTypes.SqlLite
                sRet = "System.Data.SQLite"
        End Select
        Return (sRet)
    End Function
#End Region
#Region "Properties"
    ''' <summary>
    ''' Nothing until a Connect reaches its database-listing step.
    ''' </summary>
    Public ReadOnly Property Databases() As ArrayList
        Get
            Return (m_Databases)
        End Get
    End Property
    Public ReadOnly Property AvailableMetaData() As DataTable
        Get
            Return (m_AvailableMetaData)
        End Get
    End Property
#End Region
#Region "Query Routines"
    ''' <summary>
    ''' Runs a query on a private connection built from a clone of ConnObj, loads every row into a
    ''' DataTable and closes everything before returning. The factory is resolved from the clone's
    ''' type, which also replaces m_Factory. Failures are not thrown: Errors gets the message and
    ''' the result is Nothing. A Nothing ConnObj fails at Clone and is reported the same way.
    ''' </summary>
    Public Overloads Function RunQuery(ByVal ConnObj As ConnectionObject, _
                               ByVal SqlQuery As String, _
                               ByVal iTimeoutSeconds As Integer, _
                               ByRef Errors As String) As DataTable
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim conn As System.Data.Common.DbConnection = Nothing
        Dim ConnObject As ConnectionObject = Nothing
        Dim sFactoryName As String = ""
        Dim sDelim As String = ""
        Dim dt As DataTable = Nothing
        Dim dbDataReader As System.Data.Common.DbDataReader = Nothing

        Errors = Nothing
        Try
            ConnObject = ConnObj.Clone
            Select Case ConnObject.ConnectionType
                Case ConnectionTypes.MsSql
                    sFactoryName = "System.Data.SqlClient"
                Case ConnectionTypes.MySQL
                    sFactoryName = "MySql.Data.MySqlClient"
                Case ConnectionTypes.PostgreSQL
                    sFactoryName = "Npgsql"
                Case ConnectionTypes.Odbc
                    sFactoryName = "System.Data.Odbc"
                Case ConnectionTypes.Oledb, ConnectionTypes.Excel, _
                     ConnectionTypes.Access
                    sFactoryName = "System.Data.OleDb"
                Case ConnectionTypes.Oracle
                    sFactoryName = "System.Data.OracleClient"
                Case ConnectionTypes.SqlLite
                    sFactoryName = "System.Data.SQLite"
            End Select
            m_Factory = System.Data.Common.DbProviderFactories.GetFactory(sFactoryName)
            conn = m_Factory.CreateConnection()
            conn.ConnectionString = ConnObject.BuildConnectString()

            ' Open throws on bad settings, and that exception lands in the Catch like any query
            ' error.
            conn.Open()
            If (Not (conn Is Nothing)) Then
                cmd = conn.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeoutSeconds
                    dbDataReader = cmd.ExecuteReader()
                    dt = New DataTable()
                    dt.Load(dbDataReader)
                End If
            End If
        Catch Ex As Exception
            ' The Catch cleans up and sets each object to Nothing, so the identical cleanup in the
            ' Finally does nothing a second time on the error path.
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
            If (conn IsNot Nothing) Then
                conn.Close()
                Try
                    conn.Dispose()
                Catch Ex2 As Exception
                End Try
            End If
            conn = Nothing
            dt = Nothing
            Errors = Ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
            If (conn IsNot Nothing) Then
                conn.Close()
                Try
                    conn.Dispose()
                Catch Ex2 As Exception
                End Try
            End If
            conn = Nothing
        End Try
        Return (dt)
    End Function
    ''' <summary>
    ''' Same as the ConnectionObject overload but with a ready connect string and type; apart from
    ''' m_Factory, nothing of this instance's connection is used or changed.
    ''' </summary>
    Public Overloads Function RunQuery(ByVal ConnectString As String, _
                                       ByVal ConnType As ConnectionTypes, _
                                       ByVal SqlQuery As String, _
                                       ByVal iTimeoutSeconds As Integer, _
                                       ByRef Errors As String) As DataTable
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim conn As System.Data.Common.DbConnection = Nothing
        Dim sFactoryName As String = ""
        Dim sDelim As String = ""
        Dim dt As DataTable = Nothing
        Dim dbDataReader As System.Data.Common.DbDataReader = Nothing

        Errors = Nothing
        Try
            Select Case ConnType
                Case ConnectionTypes.MsSql
                    sFactoryName = "System.Data.SqlClient"
                Case ConnectionTypes.MySQL
                    sFactoryName = "MySql.Data.MySqlClient"
                Case ConnectionTypes.PostgreSQL
                    sFactoryName = "Npgsql"
                Case ConnectionTypes.Odbc
                    sFactoryName = "System.Data.Odbc"
                Case ConnectionTypes.Oledb, ConnectionTypes.Excel, _
                     ConnectionTypes.Access
                    sFactoryName = "System.Data.OleDb"
                Case ConnectionTypes.Oracle
                    sFactoryName = "System.Data.OracleClient"
                Case ConnectionTypes.SqlLite
                    sFactoryName = "System.Data.SQLite"
            End Select
            m_Factory = System.Data.Common.DbProviderFactories.GetFactory(sFactoryName)
            conn = m_Factory.CreateConnection()
            conn.ConnectionString = ConnectString

            conn.Open()
            If (Not (conn Is Nothing)) Then
                cmd = conn.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeoutSeconds
                    dbDataReader = cmd.ExecuteReader()
                    dt = New DataTable()
                    dt.Load(dbDataReader)
                End If
            End If
        Catch Ex As Exception
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
            If (conn IsNot Nothing) Then
                conn.Close()
                Try
                    conn.Dispose()
                Catch Ex2 As Exception
                End Try
            End If
            conn = Nothing
            dt = Nothing
            Errors = Ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
            If (conn IsNot Nothing) Then
                conn.Close()
                Try
                    conn.Dispose()
                Catch Ex2 As Exception
                End Try
            End If
            conn = Nothing
        End Try
        Return (dt)
    End Function
    ''' <summary>
    ''' Runs a query on a connection the caller owns and returns the open reader. cmd is passed back
    ''' ByRef so the caller can dispose it, and closing the reader and command is the caller's job.
    ''' On failure Errors is set and Nothing is returned, though cmd may already have been created.
    ''' </summary>
    Public Overloads Function RunQuery(ByRef conn As System.Data.Common.DbConnection, _
                               ByRef cmd As System.Data.Common.DbCommand, _
                               ByVal SqlQuery As String, _
                               ByVal iTimeoutSeconds As Integer, _
                               ByRef Errors As String) As System.Data.Common.DbDataReader
        Dim dbr As System.Data.Common.DbDataReader = Nothing
        Dim sFactoryName As String = ""
        Dim sDelim As String = ""

        Errors = Nothing
        Try
            If (Not (conn Is Nothing)) Then
                cmd = conn.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeoutSeconds
                    dbr = cmd.ExecuteReader()

                End If
            End If
        Catch Ex As Exception
            Errors = Ex.Message
        Finally
        End Try
        Return (dbr)
    End Function

    ''' <summary>
    ''' Same pattern on this instance's connection. With m_Connection Nothing the result is Nothing
    ''' while Errors stays Nothing, which is how that case differs from a failure.
    ''' </summary>
    Public Overloads Function RunQuery(ByVal SqlQuery As String, _
                               ByVal iTimeoutSeconds As Integer, _
                               ByRef Errors As String) As DataTable
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim dt As DataTable = Nothing
        Dim dbDataReader As System.Data.Common.DbDataReader = Nothing
        Dim sDelim As String = ""

        Errors = Nothing
        Try
            If (Not (m_Connection Is Nothing)) Then
                cmd = m_Connection.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    cmd.CommandText = SqlQuery
                    ' CommandTimeout is in seconds, and 0 means wait without limit.
                    cmd.CommandTimeout = iTimeoutSeconds
                    dbDataReader = cmd.ExecuteReader()
                    dt = New DataTable()
                    dt.Load(dbDataReader)
                End If
            End If
        Catch Ex As Exception
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
            dt = Nothing
            Errors = Ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
            End If
            dbDataReader = Nothing
        End Try
        Return (dt)
    End Function
    ''' <summary>
    ''' Returns the open reader on m_Connection without loading it. The command is disposed before
    ''' return, but the reader stays open for the caller to close. On providers that allow one open
    ''' reader per connection, that has to happen before anything else runs on m_Connection.
    ''' </summary>
    Public Function RunQueryGetReader(ByVal SqlQuery As String, _
                              ByVal iTimeoutSeconds As Integer, _
                              ByRef Errors As String) As System.Data.Common.DbDataReader
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim dt As DataTable = Nothing
        Dim dbDataReader As System.Data.Common.DbDataReader = Nothing
        Dim sDelim As String = ""

        Errors = Nothing
        Try
            If (Not (m_Connection Is Nothing)) Then
                cmd = m_Connection.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeoutSeconds
                    dbDataReader = cmd.ExecuteReader()

                End If
            End If
        Catch Ex As Exception
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            dt = Nothing
            Errors = Ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
        Return (dbDataReader)
    End Function
    ''' <summary>
    ''' Returns the named column from the first row only, or Nothing when that value is DBNull; the
    ''' reader and command are closed in the Finally on every path. Read's result is not checked, so
    ''' with an empty result the provider decides what the column read does. Any exception,
    ''' including one for a misspelt ReturnColumn, goes to Errors and Nothing is returned.
    ''' </summary>
    Public Function RunQueryGetSingleRowValue(ByVal SqlQuery As String, _
                              ByVal ReturnColumn As String, _
                              ByVal iTimeoutSeconds As Integer, _
                              ByRef Errors As String) As Object
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim dt As DataTable = Nothing
        Dim dbDataReader As System.Data.Common.DbDataReader = Nothing
        Dim sDelim As String = ""
        Dim dbrRet As Object

        Errors = Nothing
        dbrRet = Nothing
        Try
            If (Not (m_Connection Is Nothing)) Then
                cmd = m_Connection.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeoutSeconds
                    dbDataReader = cmd.ExecuteReader()
                    If (Not (dbDataReader Is Nothing)) Then
                        dbDataReader.Read()
                        If (Not (IsDBNull(dbDataReader.Item(ReturnColumn)))) Then
                            dbrRet = dbDataReader.Item(ReturnColumn)
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            dt = Nothing
            Errors = Ex.Message
        Finally
            If (dbDataReader IsNot Nothing) Then
                dbDataReader.Close()
                dbDataReader = Nothing
            End If
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
        Return (dbrRet)
    End Function
#End Region
#Region "Non-Query Routines"
    ''' <summary>
    ''' Executes a statement on a private connection built from a clone of ConnObj and returns
    ''' ExecuteNonQuery's count. -1 is returned when the statement failed or never ran, with the
    ''' message in Errors. ADO.NET providers also return -1 for statements without a row count, such
    ''' as DDL, so Errors rather than the count is what tells success from failure.
    ''' </summary>
    Public Overloads Function RunNonQuery(ByVal ConnObj As ConnectionObject, _
                                          ByVal SqlQuery As String, _
                                          ByVal iTimeoutSeconds As Integer, _
                                          ByRef Errors As String) As Integer
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim conn As System.Data.Common.DbConnection = Nothing
        Dim sFactoryName As String = ""
        Dim sDelim As String = ""
        Dim ConnObject As ConnectionObject = Nothing
        Dim iRecordsAffected As Integer = -1

        Errors = Nothing
        Try
            ConnObject = ConnObj.Clone
            Select Case ConnObject.ConnectionType
                Case ConnectionTypes.MsSql
                    sFactoryName = "System.Data.SqlClient"
                Case ConnectionTypes.MySQL
                    sFactoryName = "MySql.Data.MySqlClient"
                Case ConnectionTypes.PostgreSQL
                    sFactoryName = "Npgsql"
                Case ConnectionTypes.Odbc
                    sFactoryName = "System.Data.Odbc"
                Case ConnectionTypes.Oledb, ConnectionTypes.Excel, _
                     ConnectionTypes.Access
                    sFactoryName = "System.Data.OleDb"
                Case ConnectionTypes.Oracle
                    sFactoryName = "System.Data.OracleClient"
                Case ConnectionTypes.SqlLite
                    sFactoryName = "System.Data.SQLite"
            End Select
            m_Factory = System.Data.Common.DbProviderFactories.GetFactory(sFactoryName)
            conn = m_Factory.CreateConnection()
            conn.ConnectionString = ConnObject.BuildConnectString()

            conn.Open()
            If (Not (conn Is Nothing)) Then
                cmd = conn.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeoutSeconds
                    iRecordsAffected = cmd.ExecuteNonQuery
                End If
            End If
        Catch Ex As Exception
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (conn IsNot Nothing) Then
                conn.Close()
                Try
                    conn.Dispose()
                Catch Ex2 As Exception
                End Try
            End If
            conn = Nothing
            Errors = Ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (conn IsNot Nothing) Then
                conn.Close()
                Try
                    conn.Dispose()
                Catch Ex2 As Exception
                End Try
            End If
            conn = Nothing
        End Try
        Return (iRecordsAffected)
    End Function
    ''' <summary>
    ''' Same on a connection the caller owns; it is neither opened nor closed here, and only the
    ''' command is disposed.
    ''' </summary>
    Public Overloads Function RunNonQuery(ByVal DbConn As System.Data.Common.DbConnection, _
                                          ByVal SqlQuery As String, _
                                          ByVal iTimeoutSeconds As Integer, _
                                          ByRef Errors As String) As Integer
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim sFactoryName As String = ""
        Dim sDelim As String = ""
        Dim iRecordsAffected As Integer = -1

        Errors = Nothing
        Try
            If (Not (DbConn Is Nothing)) Then
                cmd = DbConn.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeoutSeconds
                    iRecordsAffected = cmd.ExecuteNonQuery
                End If
            End If
        Catch Ex As Exception
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            Errors = Ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
        Return (iRecordsAffected)
    End Function
#End Region
#Region "Transact Query Routines"
    ''' <summary>
    ''' Executes one statement on a private connection inside its own transaction: commit on
    ''' success, rollback on any failure with the message in Errors. Rollback errors are ignored,
    ''' and the transaction, command and connection are disposed in the Finally on every path.
    ''' </summary>
    Public Overloads Function RunNonQueryInTransaction(ByVal ConnObj As ConnectionObject, _
                                          ByVal SqlQuery As String, _
                                          ByVal iTimeoutSeconds As Integer, _
                                          ByRef Errors As String) As Integer
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim conn As System.Data.Common.DbConnection = Nothing
        Dim sFactoryName As String = ""
        Dim sDelim As String = ""
        Dim ConnObject As ConnectionObject = Nothing
        Dim iRecordsAffected As Integer = -1
        Dim dtbtContext As System.Data.Common.DbTransaction = Nothing

        Errors = Nothing
        Try
            ConnObject = ConnObj.Clone
            Select Case ConnObject.ConnectionType
                Case ConnectionTypes.MsSql
                    sFactoryName = "System.Data.SqlClient"
                Case ConnectionTypes.MySQL
                    sFactoryName = "MySql.Data.MySqlClient"
                Case ConnectionTypes.PostgreSQL
                    sFactoryName = "Npgsql"
                Case ConnectionTypes.Odbc
                    sFactoryName = "System.Data.Odbc"
                Case ConnectionTypes.Oledb, ConnectionTypes.Excel, _
                     ConnectionTypes.Access
                    sFactoryName = "System.Data.OleDb"
                Case ConnectionTypes.Oracle
                    sFactoryName = "System.Data.OracleClient"
                Case ConnectionTypes.SqlLite
                    sFactoryName = "System.Data.SQLite"
            End Select
            m_Factory = System.Data.Common.DbProviderFactories.GetFactory(sFactoryName)
            conn = m_Factory.CreateConnection()
            conn.ConnectionString = ConnObject.BuildConnectString()

            conn.Open()
            If (Not (conn Is Nothing)) Then
                cmd = conn.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    ' The transaction is assigned to the command before execution; providers such
                    ' as SqlClient reject a command that runs on a connection with a pending
                    ' transaction but has no transaction set.
                    dtbtContext = conn.BeginTransaction()
                    cmd.Transaction = dtbtContext
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeoutSeconds
                    iRecordsAffected = cmd.ExecuteNonQuery
                    dtbtContext.Commit()
                End If
            End If
        Catch Ex As Exception
            Errors = Ex.Message
            Try
                If (dtbtContext IsNot Nothing) Then
                    dtbtContext.Rollback()
                End If
            Catch ex2 As Exception
                ' Ignore
            End Try
        Finally
            If (dtbtContext IsNot Nothing) Then
                dtbtContext.Dispose()
            End If
            dtbtContext = Nothing
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (conn IsNot Nothing) Then
                conn.Close()
                Try
                    conn.Dispose()
                Catch Ex2 As Exception
                End Try
            End If
            conn = Nothing
        End Try
        Return (iRecordsAffected)
    End Function
    ''' <summary>
    ''' Transactional variant on a connection the caller owns, which is left open afterwards; a
    ''' failure rolls back only the statement run here. On providers without parallel transactions
    ''' the connection must have no transaction in progress, or BeginTransaction fails and the
    ''' message goes to Errors.
    ''' </summary>
    Public Overloads Function RunNonQueryInTransaction(ByVal DBConn As System.Data.Common.DbConnection, _
                                          ByVal SqlQuery As String, _
                                          ByVal iTimeoutSeconds As Integer, _
                                          ByRef Errors As String) As Integer
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Dim sFactoryName As String = ""
        Dim sDelim As String = ""
        Dim iRecordsAffected As Integer = -1
        Dim dtbtContext As System.Data.Common.DbTransaction = Nothing

        Errors = Nothing
        Try
            If (Not (DBConn Is Nothing)) Then
                cmd = DBConn.CreateCommand
                If (Not (cmd Is Nothing)) Then
                    dtbtContext = DBConn.BeginTransaction()
                    cmd.Transaction = dtbtContext
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeoutSeconds
                    iRecordsAffected = cmd.ExecuteNonQuery
                    dtbtContext.Commit()
                End If
            End If
        Catch Ex As Exception
            Errors = Ex.Message
            Try
                If (dtbtContext IsNot Nothing) Then
                    dtbtContext.Rollback()
                End If
            Catch ex2 As Exception
                ' Ignore
            End Try
        Finally
            If (dtbtContext IsNot Nothing) Then
                dtbtContext.Dispose()
            End If
            dtbtContext = Nothing
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
        Return (iRecordsAffected)
    End Function
#End Region
#Region "Miscellaneous"
    ''' <summary>
    ''' This compacts the SQLite file at the given path (VACUUM) whatever the current connection
    ''' type is; errors are rethrown.
    ''' </summary>
    Public Sub CompressDatabase(ByVal sFile As String)
        Try
            ' The served provider has no CompressFile; VACUUM does the compacting.
            Using conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & sFile), cmd As New System.Data.SQLite.SQLiteCommand("VACUUM", conn)
                ' The Using block disposes the command and connection even when VACUUM fails,
                ' before the exception is rethrown.
                conn.Open()
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a one-row table with a single String column named Message that holds sMsg.
    ''' </summary>
    Public Function GetMessageDataTable(ByVal sMsg As String) As System.Data.DataTable
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim dt As New DataTable()

        dt = New DataTable()

        dc = New DataColumn("Message")
        dc.DataType = GetType(String)
        dt.Columns.Add(dc)

        dr = dt.NewRow
        dr.Item("Message") = sMsg
        dt.Rows.Add(dr)

        Return (dt)
    End Function

#End Region
#Region "Local Converters"
    ''' <summary>
    ''' Fills the fallback map from numeric OLE DB type codes to generic names used by
    ''' UpdateTableSchemaTypes. The keys are Integers and the lookup there uses an Integer; a code
    ''' not listed yields Nothing, and the caller then uses VARCHAR. Hashtable.Add rejects duplicate
    ''' keys, so each code may appear only once.
    ''' </summary>
    Private Sub BuildOleDbTypesHT()
        m_OleDbTypesHT = Nothing
        m_OleDbTypesHT = New Hashtable()

        m_OleDbTypesHT.Add(0, "VARCHAR")
        m_OleDbTypesHT.Add(2, "SMALLINT")
        m_OleDbTypesHT.Add(3, "INTEGER")
        m_OleDbTypesHT.Add(4, "FLOAT")
        m_OleDbTypesHT.Add(5, "DOUBLE")
        m_OleDbTypesHT.Add(6, "DECIMAL")
        m_OleDbTypesHT.Add(7, "DATETIME")
        m_OleDbTypesHT.Add(8, "VARCHAR")
        m_OleDbTypesHT.Add(9, "BIGINT")
        m_OleDbTypesHT.Add(10, "BIGINT")
        m_OleDbTypesHT.Add(11, "SMALLINT")
        m_OleDbTypesHT.Add(12, "VARCHAR")
        m_OleDbTypesHT.Add(13, "BIGINT")
        m_OleDbTypesHT.Add(14, "DECIMAL")

        m_OleDbTypesHT.Add(16, "SMALLINT")
        m_OleDbTypesHT.Add(17, "SMALLINT")
        m_OleDbTypesHT.Add(18, "SMALLINT")
        m_OleDbTypesHT.Add(19, "INTEGER")
        m_OleDbTypesHT.Add(20, "BIGINT")
        m_OleDbTypesHT.Add(21, "BIGINT")

        m_OleDbTypesHT.Add(72, "VARCHAR")

        m_OleDbTypesHT.Add(128, "VARCHAR")
        m_OleDbTypesHT.Add(129, "CHAR")
        m_OleDbTypesHT.Add(130, "VARCHAR")
        m_OleDbTypesHT.Add(131, "DECIMAL")
        m_OleDbTypesHT.Add(132, "VARCHAR")
        m_OleDbTypesHT.Add(133, "DATETIME")
        m_OleDbTypesHT.Add(134, "TIME")
        m_OleDbTypesHT.Add(135, "TIMESTAMP")

        m_OleDbTypesHT.Add(200, "VARCHAR")
        m_OleDbTypesHT.Add(201, "VARCHAR")
        m_OleDbTypesHT.Add(202, "VARCHAR")
        m_OleDbTypesHT.Add(203, "VARCHAR")
        m_OleDbTypesHT.Add(204, "BLOB")
        m_OleDbTypesHT.Add(205, "BLOB")
    End Sub

#End Region
End Class
End Namespace
