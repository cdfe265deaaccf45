' Keeps per-database date format masks in DefaultDateFormats.xml beside the application, and
' creates that file with built-in defaults when it is missing. DefaultDateFormatsFile owns the
' path and a FileStream that exists only during a read or write. GetLockedFileHandle opens the
' stream, XmlSerializer converts between the file and a DefaultDateFormats object, and Cleanup
' closes the stream afterwards. ConfigSettings holds an object after construction. Callers pick a
' mask from it with GetDefaultDateFormat or apply the Oracle session format with
' SetOracleNLSDateFormat.
Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.Data.Common
''' <summary>
''' use the classes  DefaultDateFormatsFile and DefaultDateFormats
''' </summary>
''' <remarks></remarks>
Public Class DefaultDateFormatsFile

    Private m_ConfigSettings As DefaultDateFormats

    ''' <summary>
    ''' Open only between GetLockedFileHandle and the next Cleanup, and Nothing at all other times.
    ''' </summary>
    Private infile_stream As FileStream
    Private m_Filename As String
    ''' <summary>
    ''' Never assigned in this class, so it stays 0: a failed open is tried once and followed by a
    ''' one-second sleep before GetLockedFileHandle gives up.
    ''' </summary>
    Private m_Filetimeout As Integer

    Sub New()
        Dim Directory As String = System.AppDomain.CurrentDomain.BaseDirectory
        ' Appends a backslash when BaseDirectory lacks one, so the file name joins as
        ' Directory\DefaultDateFormats.xml rather than being glued onto the last folder name.
        If Not Directory.Substring(Directory.Length - 1, 1) = "\" Then
            Directory = Directory & "\"
        End If
        m_Filename = Directory & "DefaultDateFormats.xml"

        ' File name was built above.  Check whether the file exists
        If File.Exists(m_Filename) = False Then
            ' The file does not exist. Initialize the defaults and write the file
            m_ConfigSettings = New DefaultDateFormats
            ' A missing file is written with the defaults set by the DefaultDateFormats
            ' constructor; the Boolean result is not checked, so the defaults stay in memory even
            ' if the write fails.
            WriteConfigFile()
        Else
            ' File exists. Read the file and parse it
            ReadConfigfile()
        End If
        Cleanup()
    End Sub

    ''' <summary>
    ''' Can be called repeatedly: it does nothing when no stream is open, swallows errors from Close
    ''' and Dispose, and always clears the field.
    ''' </summary>
    Public Sub Cleanup()
        If (Not infile_stream Is Nothing) Then
            Try
                ' Release the file lock
                infile_stream.Close()
                Try
                    infile_stream.Dispose()
                Catch exDispose As Exception
                End Try
            Catch Connex As Exception
            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub

    Public Property ConfigSettings() As DefaultDateFormats
        Get
            Return m_ConfigSettings
        End Get
        Set(ByVal value As DefaultDateFormats)
            m_ConfigSettings = value
        End Set
    End Property

    Public Function ReadConfigfile() As Boolean
        ' Cleanup the member variable and close any open file before starting
        Dim status As Boolean = True

        ' Clearing first lets the Finally block tell whether deserialization produced an object.
        m_ConfigSettings = Nothing
        Cleanup()

        Try
            ' Call a function to get a file handle for the file stream.
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
                If (Not infile_stream Is Nothing) Then
                    Dim s As XmlSerializer = New XmlSerializer(GetType(DefaultDateFormats))
                    ' XmlSerializer builds the object with the parameterless constructor and then
                    ' fills only the public fields present in the XML, so missing elements keep
                    ' their constructor defaults.
                    m_ConfigSettings = CType(s.Deserialize(infile_stream), DefaultDateFormats)
                    status = True
                Else
                    status = False
                End If
            End If
        Catch ex As Exception
            status = False
            m_ConfigSettings = New DefaultDateFormats
            Cleanup()
        Finally
            ' The result is decided here: an object set by the Catch counts as present, so True is
            ' returned whenever defaults were substituted after an exception, and False only when
            ' no handle was obtained and nothing was read.
            If m_ConfigSettings Is Nothing Then
                m_ConfigSettings = New DefaultDateFormats
                status = False
            Else
                status = True
            End If
            Cleanup()
        End Try
        Return status
    End Function

    Public Function WriteConfigFile() As Boolean
        Dim Status As Boolean = False
        Try
            Cleanup()
            ' FileMode.Create truncates an existing file, so the old contents are fully replaced
            ' by the serialized m_ConfigSettings.
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) = True Then
                Dim s As XmlSerializer = New XmlSerializer(GetType(DefaultDateFormats))
                s.Serialize(infile_stream, m_ConfigSettings)
                Status = True
            Else
                Status = False
            End If
        Catch ex As Exception
            Status = False
        Finally
            Cleanup()
        End Try
        Return Status
    End Function

    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim Retry As Boolean = True
        Dim RetryCtr As Integer
        Dim filestreamdefined As Boolean = False
        RetryCtr = 0
        ' Based on FileTimeOut (seconds), try to obtain a file handle for the file stream.
        Do While Retry = True
            Try
                ' FileShare.None gives this instance exclusive access; another open of the same
                ' file at that moment fails and falls into the retry path.
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                filestreamdefined = True
                Retry = False
            Catch ex As Exception
                infile_stream = Nothing
                Retry = True
            Finally
                If filestreamdefined = False Then
                    RetryCtr += 1
                    Thread.Sleep(1000)
                    ' The loop stops once failures exceed m_Filetimeout; with a value of 30 that
                    ' would be 31 attempts over about 31 seconds.
                    If RetryCtr > m_Filetimeout Then
                        Retry = False
                    End If
                Else
                    Retry = False
                End If
            End Try
        Loop
        If infile_stream Is Nothing Then filestreamdefined = False
        Return filestreamdefined
    End Function
End Class
#Region "Main Definition Classes"

<System.Serializable()> _
Public Class DefaultDateFormats
    Implements ISerializable

    ''' <summary>
    ''' XmlSerializer maps each public field to an XML element of the same name, so renaming a field
    ''' makes existing files fall back to the constructor default for it.
    ''' </summary>
    Public MSSql As String
    Public Oracle As String
    Public OracleNLS As String
    Public Teradata As String
    Public MySQL As String
    Public SQLite As String
    Public ODBC As String
    Public OLEDB As String
    Public MSAccess As String
    Public MSExcel As String

    Public Sub New()
        MSSql = "MM/dd/yyyy"
        Oracle = "dd-MMM-yyyy hh:mm:ss tt"
        OracleNLS = "DD-MON-RRRR HH:MI:SS AM"
        Teradata = "yyyy-MM-dd"
        MySQL = "yyyy-MM-dd"
        SQLite = "yyyy-MM-dd HH:mm:ss"
        ODBC = "MM/dd/yyyy"
        OLEDB = "MM/dd/yyyy"
        MSAccess = "MM/dd/yyyy"
        MSExcel = "MM/dd/yyyy"
    End Sub
    ''' <summary>
    ''' Both ISerializable members have empty bodies; XmlSerializer does not call them, so they play
    ''' no part in the XML file.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    End Sub
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
    End Sub

    ''' <summary>
    ''' Returns the mask for the given connection type and falls back to "MM/dd/yyyy" for types
    ''' without a Case; for example, ConnectionTypes.Oracle yields "dd-MMM-yyyy hh:mm:ss tt". The
    ''' Teradata and OracleNLS fields are not consulted here.
    ''' </summary>
    Public Function GetDefaultDateFormat(ByVal ConnType As ConnectionTypes) As String
        Dim DefaultDateFormat As String
        DefaultDateFormat = "MM/dd/yyyy"
        Select Case ConnType
            Case ConnectionTypes.Access
                DefaultDateFormat = MSAccess
            Case ConnectionTypes.Excel
                DefaultDateFormat = MSExcel
            Case ConnectionTypes.MsSql
                DefaultDateFormat = MSSql
            Case ConnectionTypes.MySQL
                DefaultDateFormat = MySQL
            Case ConnectionTypes.Odbc
                DefaultDateFormat = ODBC
            Case ConnectionTypes.Oledb
                DefaultDateFormat = OLEDB
            Case ConnectionTypes.Oracle
                DefaultDateFormat = Oracle
            Case ConnectionTypes.SqlLite
                DefaultDateFormat = SQLite
        End Select

        Return DefaultDateFormat
    End Function

    Public Sub SetOracleNLSDateFormat(ByRef dbi As DatabaseClasses.DBInstance, ByVal db As DbConnection)
        Dim Qry As String
        Dim ErrMsg As String
        ErrMsg = ""
        Try
            If Not dbi Is Nothing AndAlso Not db Is Nothing Then
                ' OracleNLS holds Oracle format elements such as DD, MON and RRRR rather than .NET
                ' ones, because it is sent to the server; it is placed between single quotes
                ' as-is.
                Qry = "ALTER SESSION SET NLS_DATE_FORMAT = '" & OracleNLS & "'"
                ' ErrMsg is filled by RunNonQuery but not read, and the Catch swallows exceptions,
                ' so callers get no signal of whether the session format changed.
                dbi.RunNonQuery(db, Qry, 30, ErrMsg)
            End If
        Catch ex As Exception

        End Try


    End Sub
End Class
#End Region
