' Keeps a forecast database ready and stores the settings for reaching it.
' ForecastPriceListTableGenerator checks for the FCST_PRICELIST table and, when it is missing,
' creates it with two indexes. ForecastServerConfigFile loads or saves a ForecastServerConfig as
' XML in conf.xml beside the application, opening the file exclusively for each read or write.
' ForecastServerConfig holds the settings and builds a ConnectionObject with the password
' decrypted, which is the kind of object the generator's constructor takes.
Imports System.Data
Imports System.data.common
Imports BrasaZa.DatabaseClasses

''' <summary>
''' Each database step opens its own DBInstance and connection into the two private fields and
''' releases them through Cleanup in a Finally block, so no connection stays open between public
''' calls.
''' </summary>
Public Class ForecastPriceListTableGenerator

#Region "Private variables"
    Private ForecastDBI As BrasaZa.DatabaseClasses.DBInstance = Nothing
    Private ForecastDB As DbConnection = Nothing

#End Region
    ''' <summary>
    ''' Every connecting method reads this, and BuildPriceListTableCreateSQL reads its
    ''' ConnectionType without a null check. With Nothing here, ValidateTable quietly does nothing,
    ''' but a direct call to BuildPriceListTableCreateSQL throws.
    ''' </summary>
    Private ForecastDbConnectionObject As ConnectionObject = Nothing

    Public Sub New(ByVal ConnObject As ConnectionObject)
        ForecastDbConnectionObject = ConnObject
    End Sub

    ''' <summary>
    ''' Closes the raw connection before the DBInstance. Errors from Dispose are swallowed, but a
    ''' failing Close propagates. Both fields are reset to Nothing, so repeated calls do nothing.
    ''' </summary>
    Public Sub Cleanup()
        If ForecastDB IsNot Nothing Then
            ForecastDB.Close()
            Try
                ForecastDB.Dispose()
            Catch ex As Exception
            End Try
            ForecastDB = Nothing
        End If


        If ForecastDBI IsNot Nothing Then
            ForecastDBI.Close()
            ForecastDBI = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Calling this when the table already exists changes nothing. No open connection is needed
    ''' beforehand, because each helper connects and cleans up by itself.
    ''' </summary>
    Public Sub ValidateTable()
        If Not DoesPriceListTableExist() Then
            CreatePriceListTable()
        End If
    End Sub

    Private Function DoesPriceListTableExist() As Boolean
        Dim RetVal As Boolean = False
        Dim tb As TableObject
        Dim tbc As TableCollection

        Try

            If (ForecastDbConnectionObject IsNot Nothing) Then
                ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(ForecastDbConnectionObject.BuildConnectString, ForecastDbConnectionObject.ConnectionType)
                ForecastDB = ForecastDBI.Connect()


                ' The "*" pattern asks for every table. Names are compared after ToUpper, so
                ' "fcst_pricelist" matches too. A null name is replaced with "" first so that
                ' ToUpper cannot throw.
                tbc = ForecastDBI.GetTables("*")
                If (tbc IsNot Nothing) Then

                    For Each tb In tbc

                        If tb.SimpleTableName Is Nothing Then
                            tb.SimpleTableName = ""
                        End If

                        If tb.SimpleTableName.ToUpper = "FCST_PRICELIST" Then
                            RetVal = True
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' Any connection or listing error reports the table as missing, which makes
            ' ValidateTable attempt creation. That attempt tolerates an existing table because
            ' each of its statements catches its own errors.
            RetVal = False
        Finally
            ' The connection is released here so that CreatePriceListTable can open a fresh one
            ' into the same fields.
            Cleanup()
            tbc = Nothing
            tb = Nothing
        End Try


        Return RetVal
    End Function

    Private Sub CreatePriceListTable()
        Dim SQL As String = ""
        Dim Delimiter As String = vbCrLf
        Dim ErrorMessage As String = ""

        Try

            If (ForecastDbConnectionObject IsNot Nothing) Then
                ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(ForecastDbConnectionObject.BuildConnectString, ForecastDbConnectionObject.ConnectionType)
                ForecastDB = ForecastDBI.Connect()

                ' Uses the dialect chosen by ConnectionType: Oracle or anything else.
                SQL = BuildPriceListTableCreateSQL()

                ' Each statement has its own Try, so a failed CREATE TABLE, for example because
                ' the table exists, does not stop the index statements.
                Try
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, ErrorMessage)
                Catch ex As Exception
                    'do nothing...this could happen because the table already exists
                End Try

                ''OK...lets try to create an index on the PRICELIST_ID field
                Try
                    SQL = "CREATE INDEX FCST_PRICELISTID_IDX ON FCST_PRICELIST(PRICELIST_ID)"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, ErrorMessage)
                Catch ex As Exception
                    'do nothing...this could happen because an index already exists on this table
                End Try

                ''OK...lets try to create an index on the PRICELIST_ID, CUSTOMER_ID and PRODUCT_ID fields
                Try
                    ' This composite index serves lookups by price list, customer and product
                    ' together. The single-column index above serves lookups by price list alone.
                    SQL = "CREATE INDEX FCST_PRICELISTIDCP_IDX ON FCST_PRICELIST(PRICELIST_ID, CUSTOMER_ID, PRODUCT_ID)"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, ErrorMessage)
                Catch ex As Exception
                    'do nothing...this could happen because an index already exists on this table
                End Try

            End If


        Catch ex As Exception

        Finally
            Cleanup()
        End Try

    End Sub

    ''' <summary>
    ''' Only the column types differ between branches. Oracle gets VARCHAR2 and DATE, while every
    ''' other connection type gets VARCHAR and DATETIME. DECIMAL(16,4) allows 12 digits before the
    ''' point and 4 after, for example 123456789012.3456. The statement is built as text only and is
    ''' not run here.
    ''' </summary>
    Public Function BuildPriceListTableCreateSQL() As String
        Dim RetStr As String = ""
        Dim Delimiter As String = vbCrLf


        If ForecastDbConnectionObject.ConnectionType = ConnectionTypes.Oracle Then
            RetStr = RetStr & "CREATE TABLE FCST_PRICELIST" & Delimiter
            RetStr = RetStr & "(" & Delimiter
            RetStr = RetStr & "    PRICELIST_ID  VARCHAR2(50)," & Delimiter
            RetStr = RetStr & "    CUSTOMER_ID   VARCHAR2(50)," & Delimiter
            RetStr = RetStr & "    PRODUCT_ID    VARCHAR2(50)," & Delimiter
            RetStr = RetStr & "    SELLING_PRICE DECIMAL(16,4)," & Delimiter
            RetStr = RetStr & "    STANDARD_COST DECIMAL(16,4)," & Delimiter
            RetStr = RetStr & "    EFFECTIVE_FROM_DATE  DATE," & Delimiter
            RetStr = RetStr & "    EFFECTIVE_TO_DATE    DATE" & Delimiter
            RetStr = RetStr & ")"
        Else
            RetStr = RetStr & "CREATE TABLE FCST_PRICELIST" & Delimiter
            RetStr = RetStr & "(" & Delimiter
            RetStr = RetStr & "    PRICELIST_ID  VARCHAR(50)," & Delimiter
            RetStr = RetStr & "    CUSTOMER_ID   VARCHAR(50)," & Delimiter
            RetStr = RetStr & "    PRODUCT_ID    VARCHAR(50)," & Delimiter
            RetStr = RetStr & "    SELLING_PRICE DECIMAL(16,4)," & Delimiter
            RetStr = RetStr & "    STANDARD_COST DECIMAL(16,4)," & Delimiter
            RetStr = RetStr & "    EFFECTIVE_FROM_DATE  DATETIME," & Delimiter
            RetStr = RetStr & "    EFFECTIVE_TO_DATE    DATETIME" & Delimiter
            RetStr = RetStr & ")"
        End If

        Return RetStr

    End Function
End Class

''' <summary>
''' The constructor writes a default file when conf.xml is absent and loads it otherwise. All file
''' access goes through infile_stream, which GetLockedFileHandle opens with no sharing and Cleanup
''' closes after each read or write.
''' </summary>
Public Class ForecastServerConfigFile
    Private m_ConfigSettings As ForecastServerConfig

    Private infile_stream As System.IO.FileStream
    Private m_Filename As String
    ''' <summary>
    ''' This is the retry ceiling for GetLockedFileHandle, with roughly one second slept per failed
    ''' attempt. Left at its default 0, only one attempt is made.
    ''' </summary>
    Private m_Filetimeout As Integer
    ''' <summary>
    ''' DeserializeFromText uses this to turn text into bytes. It can be an encoding name or a
    ''' numeric code page, and Nothing or blank becomes ISO-8859-1.
    ''' </summary>
    Private m_Encoding As String = Nothing

    Public Sub New()
        Dim appDir As String = AppDomain.CurrentDomain.BaseDirectory
        ' Adds a trailing backslash when missing, so a base of C:\App yields C:\App\conf.xml.
        If appDir(appDir.Length - 1) <> "\" Then
            appDir = appDir & "\"
        End If
        m_Filename = appDir & "conf.xml"

        If Not System.IO.File.Exists(m_Filename) Then
            m_ConfigSettings = New ForecastServerConfig
            ' Persists the defaults at once, so the next start finds a file to read.
            WriteConfigFile()
        Else
            ReadConfigfile()
        End If

        Cleanup()


    End Sub

    ''' <summary>
    ''' Close and Dispose failures are both swallowed, and the field is always cleared, so a later
    ''' open starts fresh.
    ''' </summary>
    Public Sub Cleanup()
        If infile_stream IsNot Nothing Then
            Try
                infile_stream.Close()
                Try
                    infile_stream.Dispose()
                Catch ex As Exception

                End Try

            Catch ex As Exception
            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub

    Public Property ConfigSettings() As ForecastServerConfig
        Get
            Return m_ConfigSettings
        End Get
        Set(ByVal value As ForecastServerConfig)
            m_ConfigSettings = value
        End Set
    End Property

    ''' <summary>
    ''' Throws if there are no settings. XmlSerializer writes UTF-8 bytes by default when given a
    ''' stream, which MemoryStreamToText then decodes as UTF-8.
    ''' </summary>
    Public Function SerializeToText() As String
        Dim RetVal As String = ""
        Dim stream As IO.MemoryStream
        Dim writer As System.Xml.Serialization.XmlSerializer

        If m_ConfigSettings Is Nothing Then
            Throw New Exception("ConfigSettings is null")
        End If

        Try
            ' Create a new memory stream to serialize into.
            stream = New IO.MemoryStream
            ' Construct a serializer for the ConfigSettings
            writer = _
            New System.Xml.Serialization. _
            XmlSerializer(GetType(ForecastServerConfig))
            ' Call the serializer and pass the config
            writer.Serialize(stream, m_ConfigSettings)
            RetVal = MemoryStreamToText(stream)
        Catch e As Exception
            stream = Nothing
            Throw e
        Finally
            writer = Nothing
            stream = Nothing
        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' On any failure ConfigSettings is set to Nothing before the exception is rethrown, so callers
    ''' must not assume it still holds the previous settings. For example, an m_Encoding of "1252"
    ''' is numeric and selects code page 1252, while "UTF-8" is looked up by name.
    ''' </summary>
    Public Function DeserializeFromText(ByVal XMLText As String) As ForecastServerConfig
        Dim Encoder As System.Text.Encoding
        Dim stream As IO.MemoryStream
        Dim sr As System.Xml.Serialization.XmlSerializer

        Try
            If m_Encoding Is Nothing Then
                m_Encoding = "ISO-8859-1"
            End If

            If m_Encoding.Trim = "" Then
                m_Encoding = "ISO-8859-1"
            End If

            If IsNumeric(m_Encoding) Then
                Encoder = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
            Else
                Encoder = System.Text.Encoding.GetEncoding(m_Encoding)
            End If
            stream = New IO.MemoryStream(Encoder.GetBytes(XMLText))
            sr = New Xml.Serialization.XmlSerializer(GetType(ForecastServerConfig))
            m_ConfigSettings = CType(sr.Deserialize(stream), ForecastServerConfig)
        Catch e As Exception
            m_ConfigSettings = Nothing
            Throw e
        Finally
            sr = Nothing
        End Try

        Return m_ConfigSettings

    End Function

    ''' <summary>
    ''' Reads the whole buffer from position 0, whatever the current position is, and decodes it as
    ''' UTF-8. A Nothing stream gives "".
    ''' </summary>
    Public Function MemoryStreamToText(ByVal ms As System.IO.MemoryStream) As String
        Dim RetVal As String = ""
        Dim bytes As Byte()                                'Local working array

        If ms Is Nothing Then
            Return ""
        End If

        ReDim bytes(ms.Length - 1)
        ms.Position = 0                                     'For completeness
        ms.Read(bytes, 0, ms.Length)
        RetVal = System.Text.Encoding.UTF8.GetString(bytes) 'Convert to string

        Return RetVal

    End Function

    ''' <summary>
    ''' ConfigSettings is never left Nothing after this. Any failure, including a lock timeout,
    ''' installs fresh defaults and returns False, and True is returned only when deserialization
    ''' produced an object.
    ''' </summary>
    Public Function ReadConfigfile() As Boolean
        ' Construct an instance of the XmlSerializer with the type
        ReadConfigfile = True
        m_ConfigSettings = Nothing
        Cleanup()
        Try
            ' A lock failure throws nothing here. m_ConfigSettings stays Nothing, so the Finally
            ' block installs defaults and returns False.
            If GetLockedFileHandle(IO.FileMode.Open, IO.FileAccess.Read) Then
                If infile_stream IsNot Nothing Then
                    Dim reader As New System.Xml.Serialization.XmlSerializer(GetType(ForecastServerConfig))
                    ' Call the Deserialize method and cast to the object type.
                    m_ConfigSettings = _
                    CType(reader.Deserialize(infile_stream), ForecastServerConfig)
                    ReadConfigfile = True
                Else
                    ReadConfigfile = False
                End If
            End If

        Catch e As Exception
            ReadConfigfile = False
            m_ConfigSettings = Nothing
            Cleanup()
        Finally
            If m_ConfigSettings Is Nothing Then
                m_ConfigSettings = New ForecastServerConfig
                ReadConfigfile = False
            Else
                ReadConfigfile = True
            End If
            Cleanup()

        End Try


    End Function

    ''' <summary>
    ''' FileMode.Create truncates an existing file, so the file on disk becomes exactly the current
    ''' ConfigSettings. Lock failures and serialization errors return False instead of throwing.
    ''' </summary>
    Public Function WriteConfigFile() As Boolean
        WriteConfigFile = False
        Try
            Cleanup()
            If GetLockedFileHandle(System.IO.FileMode.Create, System.IO.FileAccess.Write) Then
                ' Construct a serializer for the ConfigSettings
                Dim writer As New System.Xml.Serialization.XmlSerializer(GetType(ForecastServerConfig))
                ' Call the serializer and pass the config
                writer.Serialize(infile_stream, m_ConfigSettings)
                WriteConfigFile = True
            Else
                WriteConfigFile = False
            End If
        Catch e As Exception
            WriteConfigFile = False
        Finally
            Cleanup()
        End Try


    End Function

    ''' <summary>
    ''' Opens the file with FileShare.None and retries after a one-second sleep whenever the open
    ''' fails, until the counter exceeds m_Filetimeout. With a value of 3, that is up to 4 attempts
    ''' and about 4 seconds. On success infile_stream stays open, and the caller must call Cleanup.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As System.IO.FileMode, ByVal fa As System.IO.FileAccess) As Boolean
        Dim tryagain As Boolean = True
        Dim opensuccess As Boolean = False
        Dim timeoutctr As Integer = 0

        While tryagain
            Try
                ' Open the specified file exclusively.
                infile_stream = New IO.FileStream(m_Filename, fm, fa, IO.FileShare.None)
                opensuccess = True
                tryagain = False
            Catch e As Exception
                infile_stream = Nothing
                tryagain = True
            Finally
                If opensuccess = False Then
                    timeoutctr = timeoutctr + 1
                    System.Threading.Thread.Sleep(1000)
                    If timeoutctr > m_Filetimeout Then
                        tryagain = False
                    End If
                Else
                    tryagain = False
                End If
            End Try
        End While

        If infile_stream Is Nothing Then
            opensuccess = False
        End If

        Return opensuccess


    End Function
End Class

''' <summary>
''' XmlSerializer builds this through the parameterless constructor and its public fields. It
''' ignores the ISerializable members, which are empty.
''' </summary>
<Serializable()> _
Public Class ForecastServerConfig
    Implements System.Runtime.Serialization.ISerializable

    Public ForecastDriver As String = ""
    Public ForecastServer As String = ""
    Public ForecastUser As String = ""
    ''' <summary>
    ''' Holds the encrypted form. Set it through SetEncryptedPassword and read it through
    ''' GetDecryptedPassword.
    ''' </summary>
    Public ForecastPwd As String = ""
    Public ForecastCatalog As String = ""
    ''' <summary>
    ''' Matched without regard to case in GetForecastDatabaseConnectionObject. The accepted values
    ''' are MsSql, Oracle, MySql, SQLite, ODBC, OLEDB and Access.
    ''' </summary>
    Public ForecastDbType As String = "MsSql"
    Public ForecastOtherParams As String = ""
    ''' <summary>
    ''' Copied to the connection's DefaultDateFormat.
    ''' </summary>
    Public ForecastDbDefaultDateFormat As String = "MM/dd/yyyy"
    Public ForecastRowsPerTransaction As Integer = 1000
    Public ForecastBatchCount As Integer = 100
    Public ServerTimeout As Integer = 30

    Public Sub New()
    End Sub

    'This constructor is used for deserialization
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

    End Sub

    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

    End Sub


    ''' <summary>
    ''' Uses the same key as GetDecryptedPassword. Both must stay aligned, or stored passwords
    ''' cannot be read back.
    ''' </summary>
    Public Sub SetEncryptedPassword(ByVal Pwd As String)
        Dim Crypto As New BrasaZa.CryptographyServices.Crypto("CRYPTO_KEY_PLACEHOLDER")

        ForecastPwd = Crypto.EncryptString(Pwd)
        Crypto = Nothing

    End Sub

    Public Function GetDecryptedPassword() As String
        Dim RetVal As String = ""
        Dim Crypto As New BrasaZa.CryptographyServices.Crypto("CRYPTO_KEY_PLACEHOLDER")

        RetVal = Crypto.DecryptString(ForecastPwd)
        Crypto = Nothing

        Return RetVal
    End Function

    ''' <summary>
    ''' An unrecognized type name leaves ConnectionType and Driver at the ConnectionObject defaults.
    ''' Only ODBC and OLEDB take ForecastDriver, and Access uses a fixed Jet provider name.
    ''' </summary>
    Public Function GetForecastDatabaseConnectionObject() As ConnectionObject
        Dim DbConn As New ConnectionObject

        Select Case ForecastDbType.ToUpper
            Case "MSSQL"
                DbConn.ConnectionType = ConnectionTypes.MSSql
                DbConn.Driver = "" 'ISSUE: 3618
            Case "ORACLE"
                DbConn.ConnectionType = ConnectionTypes.Oracle
                DbConn.Driver = "" 'ISSUE: 3618
            Case "MYSQL"
                DbConn.ConnectionType = ConnectionTypes.MySql
                DbConn.Driver = "" 'ISSUE: 3618
            Case "SQLITE"
                DbConn.ConnectionType = ConnectionTypes.SqlLite
                DbConn.Driver = "" 'ISSUE: 3618
            Case "ODBC"
                DbConn.ConnectionType = ConnectionTypes.ODBC
                DbConn.Driver = ForecastDriver 'ISSUE: 3618
            Case "OLEDB"
                DbConn.ConnectionType = ConnectionTypes.OleDb
                DbConn.Driver = ForecastDriver 'ISSUE: 3618
            Case "ACCESS"
                DbConn.ConnectionType = ConnectionTypes.Access
                DbConn.Driver = "Microsoft Jet 4.0 OLE DB Provider" 'ISSUE: 3618
        End Select

        DbConn.Server = ForecastServer
        DbConn.UserName = ForecastUser
        ' The password is decrypted here, so only the returned object carries it in plain form.
        DbConn.Password = GetDecryptedPassword()
        DbConn.Catalog = ForecastCatalog
        DbConn.OtherParams = ForecastOtherParams
        DbConn.DefaultDateFormat = ForecastDbDefaultDateFormat
        DbConn.DefaultRowsPerTransaction = ForecastRowsPerTransaction

        Return DbConn

    End Function

End Class
