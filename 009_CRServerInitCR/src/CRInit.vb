' Keeps one settings object for a report server in an XML file under the application's base
' directory. The file is loaded when the object is built, or created with defaults if it is
' absent. CRServerInitFile reads and writes the file through XmlSerializer, but first opens it
' exclusively via GetLockedFileHandle, which retries once per second. The open stream lives in a
' shared field that Cleanup closes after every read or write. CRInit holds the settings as public
' fields with built-in defaults, and also supports name-keyed ISerializable serialization in which
' each value falls back to its default when absent.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Runtime.Serialization

Public Class CRServerInitFile

    ''' <summary>
    ''' Settings currently held; after ReadConfigfile returns this is never Nothing, even when the
    ''' read failed.
    ''' </summary>
    Private m_ConfigSettings As CRInit
    ''' <summary>
    ''' Stream shared by three parties: GetLockedFileHandle opens it, the read and write methods use
    ''' it, and Cleanup closes it and sets it back to Nothing.
    ''' </summary>
    Private infile_stream As FileStream
    Private m_Filename As String
    ''' <summary>
    ''' Retry budget for GetLockedFileHandle in seconds; at one attempt per second, 31 allows 32
    ''' attempts before giving up.
    ''' </summary>
    Private m_Filetimeout As Integer


    Public Sub New()

        ' create a default file path/name
        Dim slash_pos As String
        slash_pos = AppDomain.CurrentDomain.BaseDirectory
        ' Add a backslash only if BaseDirectory lacks one, so D:\svc and D:\svc\ both yield
        ' D:\svc\ before the file name is appended.
        If slash_pos(slash_pos.Length - 1) <> "\" Then slash_pos = slash_pos & "\"

        m_Filename = slash_pos & "BlueSkyConfig.xml"
        m_Filetimeout = 31 ' seconds

        ' if no file loads empty content object
        If Not File.Exists(m_Filename) Then
            m_ConfigSettings = New CRInit
            ' Writing at once leaves a file of defaults on disk, so later runs take the read path;
            ' whether the write succeeded is not checked here.
            WriteConfigFile()
        Else
            ReadConfigfile()
        End If

    End Sub
    Public Property ConfigFilePath() As String
        Get
            Return m_Filename
        End Get
        Set(ByVal Value As String)
            ' Changing the path immediately loads from, or seeds defaults into, the new file and
            ' replaces the settings in memory; the previous file is not written back.
            m_Filename = Value
            m_Filetimeout = 31 ' seconds
            If Not File.Exists(m_Filename) Then
                m_ConfigSettings = New CRInit
                WriteConfigFile()
            Else
                ReadConfigfile()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Closes the shared stream and releases its exclusive lock; close errors are swallowed and the
    ''' field is cleared regardless, so calling this twice or with no open stream does nothing
    ''' harmful.
    ''' </summary>
    Public Sub Cleanup()
        ' Clean up
        If Not (infile_stream Is Nothing) Then
            Try
                infile_stream.Close()
            Catch
            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub
    Public Property ConfigSettings() As CRInit
        Get
            Return (m_ConfigSettings)
        End Get
        Set(ByVal Value As CRInit)
            ' Only replaces the in-memory object; WriteConfigFile must be called to persist it.
            m_ConfigSettings = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the file was opened and deserialized into a non-Nothing object; a
    ''' lock timeout or bad XML leaves a fresh default CRInit in ConfigSettings and returns False.
    ''' XmlSerializer builds the object with the parameterless constructor and fills public fields
    ''' from the elements present, so fields missing from the file keep their defaults.
    ''' </summary>
    Public Function ReadConfigfile() As Boolean

        ' start fresh

        ReadConfigfile = True
        ' Clearing first lets the Finally block tell success from failure just by checking for
        ' Nothing.
        m_ConfigSettings = Nothing

        ' Close any stream left open so the file can be reopened under an exclusive lock.
        Call Cleanup()

        Try

            ' open file

            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then

                ' get and deserialize content from the configuration file
                If Not (infile_stream Is Nothing) Then
                    Dim XmlConfig As New XmlSerializer(GetType(CRInit))
                    m_ConfigSettings = CType(XmlConfig.Deserialize(infile_stream), CRInit)
                    ReadConfigfile = True
                Else
                    ReadConfigfile = False
                End If
            End If

        Catch ex As Exception
            ReadConfigfile = False
            ' an error happened reading the file
            m_ConfigSettings = Nothing
            Cleanup()
        Finally
            ' make sure we have something to give to the user ( valid or not ) so create a new obj
            If m_ConfigSettings Is Nothing Then
                ' Whichever path was taken, callers never see Nothing; only the return value tells
                ' whether the data came from the file.
                m_ConfigSettings = New CRInit
                ReadConfigfile = False
            Else
                ReadConfigfile = True
            End If
            ' Release the lock so other openers, which request no sharing, can get the file.
            Cleanup()
        End Try

    End Function

    ''' <summary>
    ''' Creates or empties the file and serializes the current settings into it; returns False if
    ''' the lock could not be had within the timeout or if serialization threw, and the stream is
    ''' closed in every case.
    ''' </summary>
    Public Function WriteConfigFile() As Boolean

        WriteConfigFile = False

        Try

            Call Cleanup()

            ' FileMode.Create empties an existing file before the new XML is written into it.
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then

                Dim xmlConfig As New XmlSerializer(GetType(CRInit))
                xmlConfig.Serialize(infile_stream, m_ConfigSettings)
                WriteConfigFile = True

            Else
                WriteConfigFile = False
            End If

        Catch ex As Exception
            WriteConfigFile = False
        Finally
            Call Cleanup()
        End Try

    End Function
    ''' <summary>
    ''' Tries to open m_Filename with FileShare.None so no other handle can share it, sleeping one
    ''' second after any exception before retrying. Each failure increments secondspassed and then
    ''' sleeps; after the 32nd failure secondspassed is 32, which exceeds 31, so the loop ends
    ''' having waited about 32 seconds. On success the stream stays open in infile_stream, and the
    ''' caller must call Cleanup.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean

        Dim keep_trying As Boolean = True
        Dim secondspassed As Integer
        Dim opensuccess As Boolean = False

        secondspassed = 0

        ' try open the file for a specific timeout

        While keep_trying

            Try
                ' try to open and lock the file until timeout
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                opensuccess = True
                keep_trying = False


            Catch ex As Exception
                infile_stream = Nothing
                keep_trying = True
            Finally

                If Not opensuccess Then

                    ' siesta 1 second

                    secondspassed = secondspassed + 1
                    Threading.Thread.Sleep(1000)


                    ' if too many seconds have passed give up
                    If secondspassed > m_Filetimeout Then
                        keep_trying = False
                    End If


                Else
                    keep_trying = False
                End If


            End Try

        End While

        ' Ties the result to the stream itself, so True always comes with a non-Nothing
        ' infile_stream.
        If infile_stream Is Nothing Then opensuccess = False


        Return opensuccess

    End Function


End Class


''' <summary>
''' Settings record. XmlSerializer maps its public fields to elements, while the ISerializable
''' members serve formatters that use the name-keyed SerializationInfo path.
''' </summary>
<Serializable()> _
Public Class CRInit
    Implements ISerializable

    Public DefaultPort As String
    Public ServerTimeout As Integer
    Public CacheDirectory As String
    Public ReportCacheDirectory As String
    Public ScheduledOlapReportsPath As String
    Public AutoStart As Boolean
    Public DBBuilderLocation As String
    Public DBWatermarkLocation As String
    Public UseVersioning As Boolean
    Public KeepXNumberOfVersions As Integer
    Public NumberOfConcurrentRunningReports As Integer
    Public BlueSkyEnterpriseWebServiceURL As String


    ''' <summary>
    ''' Defaults used for a newly created file and for any field XmlSerializer does not find;
    ''' AutoStart is not assigned, so it stays at the Boolean default False.
    ''' </summary>
    Public Sub New()
        ' default serialization values
        DefaultPort = "7570"
        ServerTimeout = 600
        CacheDirectory = GetDefaultCacheDirectory()
        ReportCacheDirectory = GetDefaultReportCacheDirectory()
        ScheduledOlapReportsPath = GetDefaultScheduledOlapReportsDirectory()
        DBBuilderLocation = "C:\Program Files\Databeacon\Databeacon-Smart_1_1\bin\dbaccess5.exe"
        DBWatermarkLocation = "C:\Program Files\Databeacon\Databeacon-Smart_1_1\bin\watermark.txt"
        UseVersioning = True
        KeepXNumberOfVersions = 10
        NumberOfConcurrentRunningReports = 10
        BlueSkyEnterpriseWebServiceURL = "http://localhost/LanreVex/LanreVexWebServices.asmx"
    End Sub

    ''' <summary>
    ''' Each value is read in its own Try, so one missing or wrongly typed entry falls back to its
    ''' default without affecting the others; the fallbacks match the parameterless constructor.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        '  hand rolled serialization 

        ' defaultport
        Try
            DefaultPort = CType(info.GetValue("DefaultPort", GetType(String)), String)
        Catch ex As Exception
            DefaultPort = "7570"
        End Try
        ' servertimeout
        Try
            ServerTimeout = CType(info.GetValue("ServerTimeout", GetType(Integer)), Integer)
        Catch ex As Exception
            ServerTimeout = 600
        End Try
        ' cachedirectory
        Try
            CacheDirectory = CType(info.GetValue("CacheDirectory", GetType(String)), String)
        Catch ex As Exception
            CacheDirectory = GetDefaultCacheDirectory()
        End Try
        ' reportcachedirectory
        Try
            ReportCacheDirectory = CType(info.GetValue("ReportCacheDirectory", GetType(String)), String)
        Catch ex As Exception
            ReportCacheDirectory = GetDefaultReportCacheDirectory()
        End Try
        ' scheduledolapreportspath
        Try
            ScheduledOlapReportsPath = CType(info.GetValue("ScheduledOlapReportsPath", GetType(String)), String)
        Catch ex As Exception
            ScheduledOlapReportsPath = GetDefaultScheduledOlapReportsDirectory()
        End Try
        ' autostart
        Try
            AutoStart = CType(info.GetValue("AutoStart", GetType(Boolean)), Boolean)
        Catch ex As Exception
            AutoStart = False
        End Try
        ' dbbuilderlocation
        Try
            DBBuilderLocation = CType(info.GetValue("DBBuilderLocation", GetType(String)), String)
        Catch ex As Exception
            DBBuilderLocation = "C:\Program Files\Databeacon\Databeacon-Smart_1_1\bin\dbaccess5.exe"
        End Try
        ' dbwatermarklocation
        Try
            DBWatermarkLocation = CType(info.GetValue("DBWatermarkLocation", GetType(String)), String)
        Catch ex As Exception
            DBWatermarkLocation = "C:\Program Files\Databeacon\Databeacon-Smart_1_1\bin\watermark.txt"
        End Try
        ' useversioning
        Try
            UseVersioning = CType(info.GetValue("UseVersioning", GetType(Boolean)), Boolean)
        Catch ex As Exception
            UseVersioning = True
        End Try
        ' keepxnumberofversions
        Try
            KeepXNumberOfVersions = CType(info.GetValue("KeepXNumberOfVersions", GetType(Integer)), Integer)
        Catch ex As Exception
            KeepXNumberOfVersions = 10
        End Try
        ' numberofconcurrentrunningreports
        Try
            NumberOfConcurrentRunningReports = CType(info.GetValue("NumberOfConcurrentRunningReports", GetType(Integer)), Integer)
        Catch ex As Exception
            NumberOfConcurrentRunningReports = 10
        End Try
        ' blueskyenterprisewebserviceurl
        Try
            BlueSkyEnterpriseWebServiceURL = CType(info.GetValue("BlueSkyEnterpriseWebServiceURL", GetType(String)), String)
        Catch ex As Exception
            BlueSkyEnterpriseWebServiceURL = "http://localhost/LanreVex/LanreVexWebServices.asmx"
        End Try

    End Sub

    ''' <summary>
    ''' Key names here must match those read by the deserialization constructor, or the values
    ''' revert to defaults on load without any error.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

        info.AddValue("DefaultPort", DefaultPort)
        info.AddValue("ServerTimeout", ServerTimeout)
        info.AddValue("CacheDirectory", CacheDirectory)
        info.AddValue("ReportCacheDirectory", ReportCacheDirectory)
        info.AddValue("ScheduledOlapReportsPath", ScheduledOlapReportsPath)
        info.AddValue("AutoStart", AutoStart)
        info.AddValue("DBBuilderLocation", DBBuilderLocation)
        info.AddValue("DBWatermarkLocation", DBWatermarkLocation)
        info.AddValue("UseVersioning", UseVersioning)
        info.AddValue("KeepXNumberOfVersions", KeepXNumberOfVersions)
        info.AddValue("NumberOfConcurrentRunningReports", NumberOfConcurrentRunningReports)
        info.AddValue("BlueSkyEnterpriseWebServiceURL", BlueSkyEnterpriseWebServiceURL)

    End Sub

    ''' <summary>
    ''' Appends a Cache subfolder with a trailing backslash to the base directory, normalised the
    ''' same way as the config path, so D:\svc becomes D:\svc\Cache\.
    ''' </summary>
    Public Function GetDefaultCacheDirectory() As String


        Dim cachedirectory As String
        Dim slash_pos As String
        slash_pos = AppDomain.CurrentDomain.BaseDirectory
        If slash_pos(slash_pos.Length - 1) <> "\" Then slash_pos = slash_pos & "\"
        cachedirectory = slash_pos & "Cache\"
        Return cachedirectory

    End Function
    ''' <summary>
    ''' Same pattern as GetDefaultCacheDirectory with a ReportCache subfolder, e.g.
    ''' D:\svc\ReportCache\.
    ''' </summary>
    Public Function GetDefaultReportCacheDirectory() As String


        Dim reportcachedirectory As String
        Dim slash_pos As String
        slash_pos = AppDomain.CurrentDomain.BaseDirectory
        If slash_pos(slash_pos.Length - 1) <> "\" Then slash_pos = slash_pos & "\"
        reportcachedirectory = slash_pos & "ReportCache\"
        Return reportcachedirectory

    End Function
    ''' <summary>
    ''' Same pattern again with a ScheduledOlapReports subfolder; each of these three helpers reads
    ''' BaseDirectory afresh on every call.
    ''' </summary>
    Public Function GetDefaultScheduledOlapReportsDirectory() As String


        Dim scheduledolapreportsdirectory As String
        Dim slash_pos As String
        slash_pos = AppDomain.CurrentDomain.BaseDirectory
        If slash_pos(slash_pos.Length - 1) <> "\" Then slash_pos = slash_pos & "\"
        scheduledolapreportsdirectory = slash_pos & "ScheduledOlapReports\"
        Return scheduledolapreportsdirectory

    End Function

End Class
