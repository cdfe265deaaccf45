' Stores a table that maps a database product name and an application type name to a column type
' string plus a flag for whether sizing is included, kept in DBTypeMapping.xml in the application
' base directory. DBTypeMapping is one row; DBTypeMappingFunctions reads and writes the whole
' DBTypeMappingCollection with XmlSerializer through one exclusively opened FileStream. Each
' public operation reloads the file, opens it through GetLockedFileHandle and releases it with
' Cleanup before returning. File failures surface as False or an empty DataTable, with details in
' LastError where the file layer records them, and the constructor seeds default rows when no file
' exists.
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization

''' <summary>
''' One mapping row. XmlSerializer works through the public fields and the parameterless New, while
''' GetObjectData and the SerializationInfo constructor serve formatters that use ISerializable;
''' both paths use the same four value names.
''' </summary>
<Serializable()> Public Class DBTypeMapping
    Implements ISerializable


    Public Sub New()

    End Sub
    Public Sub New(ByVal sDatabaseName As String, ByVal sVISType As String, ByVal sdbType As String, ByVal InclSizing As Boolean)
        MyBase.New()
        DatabaseName = sDatabaseName
        VISType = sVISType
        DBType = sdbType
        IncludeSizing = InclSizing
    End Sub

    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("DatabaseName", DatabaseName)
        info.AddValue("VISType", VISType)
        info.AddValue("DBType", DBType)
        info.AddValue("IncludeSizing", IncludeSizing)

    End Sub
    ''' <summary>
    ''' Reads each value in its own Try, so a stream lacking one name still loads: missing strings
    ''' become Nothing and a missing IncludeSizing becomes False, instead of the whole object
    ''' failing.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Try
            DatabaseName = info.GetValue("DatabaseName", GetType(String))
        Catch ex As Exception
            DatabaseName = Nothing
        End Try
        Try
            VISType = info.GetValue("VISType", GetType(String))
        Catch ex As Exception
            VISType = Nothing
        End Try
        Try
            DBType = info.GetValue("DBType", GetType(String))
        Catch ex As Exception
            DBType = Nothing
        End Try
        Try
            IncludeSizing = info.GetValue("IncludeSizing", GetType(Boolean))
        Catch ex As Exception
            IncludeSizing = False
        End Try

    End Sub

    ''' <summary>
    ''' These initial values are the starting state under every constructor; the SerializationInfo
    ''' path then replaces them, with Nothing when a value is absent.
    ''' </summary>
    Public DatabaseName As String = ""
    Public VISType As String = ""
    Public DBType As String = ""
    Public IncludeSizing As Boolean = False
End Class

''' <summary>
''' Owns the file path, the loaded collection and the open stream; the stream field is shared by
''' every read and write on the instance, and each of them closes it through Cleanup before
''' returning.
''' </summary>
Public Class DBTypeMappingFunctions
    Private m_Filename As String
    Private m_DBTypes As DBTypeMappingCollection
    ''' <summary>
    ''' Upper bound on the retry count in GetLockedFileHandle; the constructor sets 30.
    ''' </summary>
    Private m_FileTimeout As Integer
    ''' <summary>
    ''' Set only by GetLockedFileHandle and cleared by Cleanup; it holds either the read stream or
    ''' the write stream, whichever was opened last.
    ''' </summary>
    Private infile_stream As FileStream
    Private m_LastError As String

    ''' <summary>
    ''' Builds the path from the application base directory, adding a trailing backslash when
    ''' missing so the file name is not glued onto the folder name. When the file is absent,
    ''' WriteDefaultSystemTable creates and fills it first; InsertUpdateDBType clears m_DBTypes on
    ''' its way out, so the final LoadDBTypes is what leaves the rows available through DBTypes.
    ''' </summary>
    Public Sub New()
        Dim w As String = System.AppDomain.CurrentDomain.BaseDirectory
        If w.Substring(w.Length - 1, 1) <> "\" Then
            w = w & "\"
        End If
        m_Filename = w & "DBTypeMapping.xml"
        m_FileTimeout = 30
        If Not File.Exists(m_Filename) Then
            Me.WriteDefaultSystemTable()
        End If
        m_DBTypes = Nothing
        Me.LoadDBTypes()

    End Sub
    ''' <summary>
    ''' Closes and drops the stream if one is open and otherwise does nothing, so methods can call
    ''' it both before opening and in their Finally blocks.
    ''' </summary>
    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
            infile_stream.Close()
            infile_stream = Nothing
        End If
    End Sub
    Public Property DBTypes() As DBTypeMappingCollection
        Get
            Return m_DBTypes
        End Get
        Set(ByVal Value As DBTypeMappingCollection)
            m_DBTypes = Value
        End Set
    End Property
    Public Property Filename() As String
        Get
            Return m_Filename
        End Get
        Set(ByVal Value As String)
            m_Filename = Value
        End Set
    End Property
    Public Property FileTimeout() As Integer
        Get
            Return m_FileTimeout
        End Get
        Set(ByVal Value As Integer)
            m_FileTimeout = Value
        End Set
    End Property

    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property
    ''' <summary>
    ''' Flattens an exception into LastError: the message, the inner exception's message in
    ''' brackets, the udf context text, then a blank line and the stack trace, joined by CRLF. A
    ''' sharing violation with no inner exception thus gives the IOException message, a line with
    ''' the context string, an empty line and the trace. Nothing as Ex leaves LastError empty.
    ''' </summary>
    Private Sub ProcessException(ByVal Ex As System.Exception, ByVal udf As String)
        Dim w As String = ""
        Dim nl As String = vbCrLf
        If Ex IsNot Nothing Then
            w = Ex.Message
            If Ex.InnerException IsNot Nothing Then
                w = w & nl & " [" & Ex.InnerException.Message & "]"
            End If
            If udf IsNot Nothing Then
                w = w & nl & udf
            End If
            If Ex.StackTrace IsNot Nothing Then
                w = w & nl & nl & Ex.StackTrace
            End If
        End If
        m_LastError = w
    End Sub

    ''' <summary>
    ''' Adds or updates the row keyed by database name and type name, then rewrites the whole file.
    ''' The existing file is read first so rows written since the last load are kept; every row
    ''' matching both names is updated, since the loop neither stops at the first match nor removes
    ''' repeats. Afterwards m_DBTypes is cleared, so DBTypes reads Nothing until the next load.
    ''' </summary>
    Public Function InsertUpdateDBType(ByVal sDatabaseName As String, ByVal sVISType As String, ByVal sDBType As String, ByVal InclSizing As Boolean) As Boolean
        Try
            InsertUpdateDBType = True

            ' if the file doesn't exist then create new collection
            ' if is does then load it
            If File.Exists(m_Filename) Then
                ' If an existing file cannot be read, nothing is written and False is returned,
                ' so the file keeps its rows.
                If Not LoadDBTypes() Then
                    Return False
                End If
            Else
                m_DBTypes = New DBTypeMappingCollection
            End If
            If Not m_DBTypes Is Nothing Then
                Dim bFound As Boolean
                bFound = False
                For Each dt As DBTypeMapping In m_DBTypes
                    ' Calling with ("Oracle", "Integer", "NUMBER", True) on a file whose
                    ' Oracle/Integer row says INTEGER, False changes that row in place; with
                    ' ("Oracle", "Clob", ...) no row matches and a new one is appended.
                    If dt.DatabaseName = sDatabaseName And dt.VISType = sVISType Then
                        bFound = True
                        dt.DBType = sDBType
                        dt.IncludeSizing = InclSizing
                    End If
                Next
                If Not bFound Then
                    Dim n As New DBTypeMapping
                    n.DatabaseName = sDatabaseName
                    n.VISType = sVISType
                    n.DBType = sDBType
                    n.IncludeSizing = InclSizing
                    m_DBTypes.Add(n)
                End If
                ' The write result becomes the return value, so a file that stays locked past the
                ' retry limit yields False even though the row was changed in memory.
                InsertUpdateDBType = WriteDBTypesFile()
            End If
        Catch ex As Exception
            ProcessException(ex, "In DBTypeMappingFunctions->InsertUpdateDBType")
            InsertUpdateDBType = False
        Finally
            ' Clearing here means the in-memory copy never outlives the call, and the next
            ' operation has to reload from disk.
            m_DBTypes = Nothing
            Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Returns True exactly when m_DBTypes ends up set, which the Finally decides regardless of
    ''' earlier assignments. A missing file is first created holding an empty collection so the Open
    ''' below can succeed. An existing file that cannot be opened within the retry limit, or whose
    ''' XML does not deserialize, gives False with the reason in LastError.
    ''' </summary>
    Public Function LoadDBTypes() As Boolean
        LoadDBTypes = True
        m_DBTypes = Nothing
        Cleanup()
        Try
            If Not File.Exists(m_Filename) Then
                m_DBTypes = New DBTypeMappingCollection
                WriteDBTypesFile()
            End If
            ' Opened with FileShare.None, so no other stream can write the file while it is being
            ' read.
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                ' read xml structure
                If infile_stream IsNot Nothing Then
                    Dim serializer As XmlSerializer = New XmlSerializer(GetType(DBTypeMappingCollection))
                    m_DBTypes = CType(serializer.Deserialize(infile_stream), DBTypeMappingCollection)
                    LoadDBTypes = True
                Else
                    LoadDBTypes = False
                End If
            End If
        Catch ex As Exception
            ProcessException(ex, "In DBTypeMappingFunctions->LoadDBTypes")
            LoadDBTypes = False
            m_DBTypes = Nothing
        Finally
            If m_DBTypes Is Nothing Then
                LoadDBTypes = False
            Else
                LoadDBTypes = True
            End If
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' FileMode.Create truncates an existing file, so the XML written replaces all earlier content
    ''' with m_DBTypes; Cleanup in Finally closes the stream, which flushes the serializer's output
    ''' to disk. When no handle is obtained, False comes back with LastError as GetLockedFileHandle
    ''' left it.
    ''' </summary>
    Private Function WriteDBTypesFile() As Boolean
        Dim bWriting As Boolean = False
        Try
            Me.Cleanup()
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then
                ' write xml
                Dim serializer As XmlSerializer = New XmlSerializer(GetType(DBTypeMappingCollection))
                serializer.Serialize(infile_stream, m_DBTypes)
                bWriting = True
            Else
                ' return error
                bWriting = False

            End If
        Catch ex As Exception
            ProcessException(ex, "In DBTypeMappingFunctions->WriteDBTypesFile")
            bWriting = False
        Finally
            Cleanup()
        End Try
        Return bWriting
    End Function


    ''' <summary>
    ''' Opens m_Filename with FileShare.None and retries once per second after each failure other
    ''' than access denied, which stops at once. With
    ''' FileTimeout at 30, the loop stops after the 31st failed attempt, which is about 31 seconds
    ''' of sleeping. On success, infile_stream holds the open stream and the caller must release it
    ''' through Cleanup.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim gettingHandle As Boolean = True
        Dim bGotHandle As Boolean = False
        Dim waitTimer As Integer = 0
        While gettingHandle
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                bGotHandle = True
                gettingHandle = False
            Catch ex As Exception
                ' Each failed attempt overwrites LastError, so after giving up it describes only
                ' the last attempt.
                ProcessException(ex, "In DBTypeMappingFunctions->GetLockedFileHandle")
                infile_stream = Nothing
                ' Access denied is treated as permanent, so the loop ends without sleeping; every
                ' other exception, such as a sharing violation, counts as a lock worth waiting
                ' for.
                gettingHandle = Not TypeOf ex Is UnauthorizedAccessException
            Finally
                If Not bGotHandle AndAlso gettingHandle Then
                    'file locked
                    waitTimer = waitTimer + 1
                    Thread.Sleep(1000)
                    If (waitTimer > m_FileTimeout) Then
                        gettingHandle = False
                    End If
                Else
                    gettingHandle = False
                End If
            End Try
        End While
        ' Ties the success flag to the stream itself, so a caller can rely on infile_stream being
        ' set whenever True comes back.
        If infile_stream Is Nothing Then
            bGotHandle = False
        End If
        Return bGotHandle
    End Function
    ''' <summary>
    ''' Builds a detached table named DBTypes from a fresh load. All four columns are created
    ''' without a type and so hold strings, with IncludeSizing arriving as "True" or "False". A load
    ''' failure or exception gives a DBTypes table with no columns, whereas a readable file with no
    ''' rows gives the four columns and no rows. An exception thrown while filling the table is not
    ''' recorded in LastError.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        Try
            If LoadDBTypes() = False Then
                Return New DataTable("DBTypes")
            End If
            If Not m_DBTypes Is Nothing Then
                Dim dbtblout As DataTable = New DataTable("DBTypes")
                dbtblout.Columns.Add(New DataColumn("DatabaseName"))
                dbtblout.Columns.Add(New DataColumn("VISType"))
                dbtblout.Columns.Add(New DataColumn("DBType"))
                dbtblout.Columns.Add(New DataColumn("IncludeSizing"))
                For Each dt As DBTypeMapping In m_DBTypes
                    Dim newrow As DataRow = dbtblout.NewRow
                    newrow.Item("DatabaseName") = dt.DatabaseName
                    newrow.Item("VISType") = dt.VISType
                    newrow.Item("DBType") = dt.DBType
                    newrow.Item("IncludeSizing") = dt.IncludeSizing
                    dbtblout.Rows.Add(newrow)
                Next
                Return dbtblout
            Else
                Return New DataTable("DBTypes")
            End If
        Catch ex As Exception
            Return New DataTable("DBTypes")
        Finally
            ' As in InsertUpdateDBType, the loaded rows are dropped once the table is built.
            m_DBTypes = Nothing
            Me.Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Seeds the same twelve type names for each of twelve database products, 144 rows in all. Each
    ''' call to InsertUpdateDBType reloads and rewrites the whole file, so this performs 144
    ''' read-modify-write cycles, and the first call creates the file when it does not yet exist.
    ''' Running it again on an existing file sets matching rows back to these values without adding
    ''' duplicates and leaves any other rows alone.
    ''' </summary>
    Public Sub WriteDefaultSystemTable()
        Me.InsertUpdateDBType("MS SQL Server", "BigInt", "NUMERIC", True)
        Me.InsertUpdateDBType("MS SQL Server", "Binary", "IMAGE", False)
        Me.InsertUpdateDBType("MS SQL Server", "Boolean", "SMALLINT", False)
        Me.InsertUpdateDBType("MS SQL Server", "Char", "CHAR", True)
        Me.InsertUpdateDBType("MS SQL Server", "DateTime", "DATETIME", False)
        Me.InsertUpdateDBType("MS SQL Server", "Decimal", "DECIMAL", True)
        Me.InsertUpdateDBType("MS SQL Server", "Double", "DOUBLE PRECISION", True)
        Me.InsertUpdateDBType("MS SQL Server", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("MS SQL Server", "Number", "NUMERIC", True)
        Me.InsertUpdateDBType("MS SQL Server", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("MS SQL Server", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("MS SQL Server", "Varchar", "VARCHAR", True)

        Me.InsertUpdateDBType("Teradata", "BigInt", "NUMERIC", True)
        Me.InsertUpdateDBType("Teradata", "Binary", "BLOB", False)
        Me.InsertUpdateDBType("Teradata", "Boolean", "SMALLINT", False)
        Me.InsertUpdateDBType("Teradata", "Char", "CHAR", True)
        Me.InsertUpdateDBType("Teradata", "DateTime", "DATE", False)
        Me.InsertUpdateDBType("Teradata", "Decimal", "DECIMAL", True)
        Me.InsertUpdateDBType("Teradata", "Double", "DOUBLE PRECISION", True)
        Me.InsertUpdateDBType("Teradata", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("Teradata", "Number", "NUMERIC", True)
        Me.InsertUpdateDBType("Teradata", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("Teradata", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("Teradata", "Varchar", "VARCHAR", True)

        Me.InsertUpdateDBType("MS Access", "BigInt", "INTEGER", False)
        Me.InsertUpdateDBType("MS Access", "Binary", "LONGBINARY", False)
        Me.InsertUpdateDBType("MS Access", "Boolean", "SMALLINT", False)
        Me.InsertUpdateDBType("MS Access", "Char", "CHAR", True)
        Me.InsertUpdateDBType("MS Access", "DateTime", "DATETIME", False)
        Me.InsertUpdateDBType("MS Access", "Decimal", "DOUBLE", False)
        Me.InsertUpdateDBType("MS Access", "Double", "DOUBLE", False)
        Me.InsertUpdateDBType("MS Access", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("MS Access", "Number", "DOUBLE", False)
        Me.InsertUpdateDBType("MS Access", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("MS Access", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("MS Access", "Varchar", "VARCHAR", True)

        ' MS Excel rows are the only ones whose type strings carry a NULL suffix, and only its
        ' Char, String and Varchar rows include sizing.
        Me.InsertUpdateDBType("MS Excel", "BigInt", "DOUBLE NULL", False)
        Me.InsertUpdateDBType("MS Excel", "Binary", "MEMO", False)
        Me.InsertUpdateDBType("MS Excel", "Boolean", "DOUBLE NULL", False)
        Me.InsertUpdateDBType("MS Excel", "Char", "VARCHAR", True)
        Me.InsertUpdateDBType("MS Excel", "DateTime", "DATETIME NULL", False)
        Me.InsertUpdateDBType("MS Excel", "Decimal", "DOUBLE NULL", False)
        Me.InsertUpdateDBType("MS Excel", "Double", "DOUBLE NULL", False)
        Me.InsertUpdateDBType("MS Excel", "Integer", "DOUBLE NULL", False)
        Me.InsertUpdateDBType("MS Excel", "Number", "DOUBLE NULL", False)
        Me.InsertUpdateDBType("MS Excel", "SmallInt", "DOUBLE NULL", False)
        Me.InsertUpdateDBType("MS Excel", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("MS Excel", "Varchar", "VARCHAR", True)

        Me.InsertUpdateDBType("Oracle", "BigInt", "NUMBER", True)
        Me.InsertUpdateDBType("Oracle", "Binary", "LONG RAW", False)
        Me.InsertUpdateDBType("Oracle", "Boolean", "NUMBER", True)
        Me.InsertUpdateDBType("Oracle", "Char", "CHAR", True)
        Me.InsertUpdateDBType("Oracle", "DateTime", "DATE", False)
        Me.InsertUpdateDBType("Oracle", "Decimal", "DECIMAL", True)
        Me.InsertUpdateDBType("Oracle", "Double", "NUMBER", True)
        Me.InsertUpdateDBType("Oracle", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("Oracle", "Number", "NUMBER", True)
        Me.InsertUpdateDBType("Oracle", "SmallInt", "NUMBER", True)
        Me.InsertUpdateDBType("Oracle", "String", "VARCHAR2", True)
        Me.InsertUpdateDBType("Oracle", "Varchar", "VARCHAR2", True)

        Me.InsertUpdateDBType("MySQL", "BigInt", "BIGINT", False)
        Me.InsertUpdateDBType("MySQL", "Binary", "VARBINARY", False)
        Me.InsertUpdateDBType("MySQL", "Boolean", "BOOLEAN", False)
        Me.InsertUpdateDBType("MySQL", "Char", "CHAR", True)
        Me.InsertUpdateDBType("MySQL", "DateTime", "DATETIME", False)
        Me.InsertUpdateDBType("MySQL", "Decimal", "DECIMAL", False)
        Me.InsertUpdateDBType("MySQL", "Double", "DOUBLE", False)
        Me.InsertUpdateDBType("MySQL", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("MySQL", "Number", "DECIMAL", False)
        Me.InsertUpdateDBType("MySQL", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("MySQL", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("MySQL", "Varchar", "VARCHAR", True)

        Me.InsertUpdateDBType("IBM DB2", "BigInt", "BIGINT", False)
        Me.InsertUpdateDBType("IBM DB2", "Binary", "BLOB", True)
        Me.InsertUpdateDBType("IBM DB2", "Boolean", "SMALLINT", True)
        Me.InsertUpdateDBType("IBM DB2", "Char", "CHAR", True)
        Me.InsertUpdateDBType("IBM DB2", "DateTime", "DATE", False)
        Me.InsertUpdateDBType("IBM DB2", "Decimal", "DECIMAL", True)
        Me.InsertUpdateDBType("IBM DB2", "Double", "FLOAT", False)
        Me.InsertUpdateDBType("IBM DB2", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("IBM DB2", "Number", "NUMERIC", True)
        Me.InsertUpdateDBType("IBM DB2", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("IBM DB2", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("IBM DB2", "Varchar", "VARCHAR", True)

        Me.InsertUpdateDBType("Informix", "BigInt", "INT8", True)
        Me.InsertUpdateDBType("Informix", "Binary", "BYTE", False)
        Me.InsertUpdateDBType("Informix", "Boolean", "SMALLINT", True)
        Me.InsertUpdateDBType("Informix", "Char", "CHAR", True)
        Me.InsertUpdateDBType("Informix", "DateTime", "DATE", False)
        Me.InsertUpdateDBType("Informix", "Decimal", "DECIMAL", True)
        Me.InsertUpdateDBType("Informix", "Double", "DOUBLE PRECISION", False)
        Me.InsertUpdateDBType("Informix", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("Informix", "Number", "NUMERIC", True)
        Me.InsertUpdateDBType("Informix", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("Informix", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("Informix", "Varchar", "VARCHAR", True)

        Me.InsertUpdateDBType("Sybase", "BigInt", "NUMERIC", True)
        Me.InsertUpdateDBType("Sybase", "Binary", "IMAGE", False)
        Me.InsertUpdateDBType("Sybase", "Boolean", "SMALLINT", False)
        Me.InsertUpdateDBType("Sybase", "Char", "CHAR", True)
        Me.InsertUpdateDBType("Sybase", "DateTime", "DATETIME", False)
        Me.InsertUpdateDBType("Sybase", "Decimal", "DECIMAL", True)
        Me.InsertUpdateDBType("Sybase", "Double", "DOUBLE PRECISION", True)
        Me.InsertUpdateDBType("Sybase", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("Sybase", "Number", "NUMERIC", True)
        Me.InsertUpdateDBType("Sybase", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("Sybase", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("Sybase", "Varchar", "VARCHAR", True)

        Me.InsertUpdateDBType("SQL Anywhere", "BigInt", "NUMERIC", True)
        Me.InsertUpdateDBType("SQL Anywhere", "Binary", "IMAGE", False)
        Me.InsertUpdateDBType("SQL Anywhere", "Boolean", "SMALLINT", False)
        Me.InsertUpdateDBType("SQL Anywhere", "Char", "CHAR", True)
        Me.InsertUpdateDBType("SQL Anywhere", "DateTime", "DATE", False)
        Me.InsertUpdateDBType("SQL Anywhere", "Decimal", "DECIMAL", True)
        Me.InsertUpdateDBType("SQL Anywhere", "Double", "DOUBLE PRECISION", True)
        Me.InsertUpdateDBType("SQL Anywhere", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("SQL Anywhere", "Number", "NUMERIC", True)
        Me.InsertUpdateDBType("SQL Anywhere", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("SQL Anywhere", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("SQL Anywhere", "Varchar", "VARCHAR", True)

        ' Progress rows are the only ones that use TIMESTAMP for DateTime and TINYINT for Boolean.
        Me.InsertUpdateDBType("Progress", "BigInt", "BIGINT", False)
        Me.InsertUpdateDBType("Progress", "Binary", "LVARBINARY", True)
        Me.InsertUpdateDBType("Progress", "Boolean", "TINYINT", False)
        Me.InsertUpdateDBType("Progress", "Char", "CHAR", True)
        Me.InsertUpdateDBType("Progress", "DateTime", "TIMESTAMP", False)
        Me.InsertUpdateDBType("Progress", "Decimal", "DECIMAL", True)
        Me.InsertUpdateDBType("Progress", "Double", "DECIMAL", True)
        Me.InsertUpdateDBType("Progress", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("Progress", "Number", "DECIMAL", True)
        Me.InsertUpdateDBType("Progress", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("Progress", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("Progress", "Varchar", "VARCHAR", True)

        Me.InsertUpdateDBType("Interbase", "BigInt", "BIGINT", False)
        Me.InsertUpdateDBType("Interbase", "Binary", "BLOB", True)
        Me.InsertUpdateDBType("Interbase", "Boolean", "SMALLINT", False)
        Me.InsertUpdateDBType("Interbase", "Char", "CHAR", True)
        Me.InsertUpdateDBType("Interbase", "DateTime", "DATE", False)
        Me.InsertUpdateDBType("Interbase", "Decimal", "NUMERIC", True)
        Me.InsertUpdateDBType("Interbase", "Double", "NUMERIC", True)
        Me.InsertUpdateDBType("Interbase", "Integer", "INTEGER", False)
        Me.InsertUpdateDBType("Interbase", "Number", "NUMERIC", True)
        Me.InsertUpdateDBType("Interbase", "SmallInt", "SMALLINT", False)
        Me.InsertUpdateDBType("Interbase", "String", "VARCHAR", True)
        Me.InsertUpdateDBType("Interbase", "Varchar", "VARCHAR", True)

    End Sub

End Class
