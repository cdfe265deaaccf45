' Keeps the application's settings in AppConfigDP.xml beside the executable, loading the file on
' construction or creating it with defaults when it is absent. ForecastAppConfig opens the file
' through GetLockedFileHandle, which stores an exclusive stream in a shared field, then reads or
' writes an AppConfig with XmlSerializer. Each read or write ends with Cleanup, so no handle stays
' open between calls. Callers change ConfigSettings and call WriteConfigFile to save it.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Runtime.Serialization


Public Class ForecastAppConfig
    Private m_ConfigSettings As AppConfig
    Private infile_stream As FileStream = Nothing
    Private m_Filename As String
    Private m_Filetimeout As Integer
    Public Sub New()
        Dim lastChar As String
        Dim path As String = AppDomain.CurrentDomain.BaseDirectory
        ' The separator is appended only when it is missing, so the file name joins onto the base
        ' directory cleanly.
        lastChar = path(path.Length - 1)
        If lastChar <> "\" Then
            path = path + "\"
        End If
        m_Filename = path + "AppConfigDP.xml"

        If Not System.IO.File.Exists(m_Filename) Then
            m_ConfigSettings = New AppConfig()
            WriteConfigFile()
        Else
            ReadConfigfile()
        End If
        Cleanup()
    End Sub
    ''' <summary>
    ''' Closing and disposing are guarded separately, and the field is cleared in Finally, so the
    ''' next open starts from Nothing even if closing throws.
    ''' </summary>
    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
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
    Public Property ConfigSettings() As AppConfig
        Get
            Return m_ConfigSettings
        End Get
        Set(ByVal Value As AppConfig)
            m_ConfigSettings = Value
        End Set
    End Property
    Public Function ReadConfigfile() As Boolean
        Dim rv As Boolean = True
        Dim s As XmlSerializer
        m_ConfigSettings = Nothing
        Cleanup()
        Try
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                If Not infile_stream Is Nothing Then
                    s = New XmlSerializer(GetType(AppConfig))
                    m_ConfigSettings = CType(s.Deserialize(infile_stream), AppConfig)
                    rv = True
                Else
                    rv = False
                End If
            End If
        Catch ex As Exception
            rv = False
            m_ConfigSettings = Nothing
            Cleanup()
        Finally
            ' Whatever happened above, ConfigSettings is never left Nothing: a file that could not
            ' be opened or parsed yields a fresh default AppConfig and a False result.
            If m_ConfigSettings Is Nothing Then
                m_ConfigSettings = New AppConfig
                rv = False
            Else
                rv = True
            End If
            Cleanup()
        End Try

        Return rv
    End Function
    Public Function WriteConfigFile() As Boolean
        Dim rv As Boolean = False
        Dim s As XmlSerializer
        Try
            Cleanup()
            ' FileMode.Create replaces any existing content before the settings are written.
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then
                s = New XmlSerializer(GetType(AppConfig))
                s.Serialize(infile_stream, m_ConfigSettings)
                rv = True
            Else
                rv = False
            End If
        Catch ex As Exception
            rv = False
        Finally
            Cleanup()
        End Try

        Return rv
    End Function
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim repeat As Boolean = True
        Dim count As Integer
        Dim retVal As Boolean = False
        count = 0
        While repeat
            Try
                ' FileShare.None makes the open fail while any other handle holds the file, and
                ' that failure starts the retry.
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                retVal = True
                repeat = False
            Catch ex As Exception
                infile_stream = Nothing
                repeat = True
            Finally
                ' Each failure sleeps one second, and the loop stops once the count exceeds
                ' m_Filetimeout. That field is never assigned here and stays 0, so there is one
                ' attempt and a one-second wait before giving up.
                If Not retVal Then
                    count = count + 1
                    System.Threading.Thread.Sleep(1000)
                    If count > m_Filetimeout Then
                        repeat = False
                    End If
                Else
                    repeat = False
                End If
            End Try
        End While
        If infile_stream Is Nothing Then
            retVal = False
        End If
        Return retVal
    End Function
End Class

''' <summary>
''' XmlSerializer writes these public fields and creates the object through the parameterless
''' constructor, so a field absent from the file keeps the default set below; the ISerializable
''' members play no part in the XML.
''' </summary>
<Serializable()> _
Public Class AppConfig
    Implements ISerializable

    Public DefaultLookAndFeel As String
    Public LastWindowState As String
    Public LastUser As String
    Public LastServer As String
    Public ServerTimeout As Integer
    Public ShowStartup As Boolean
    Public WebServerDescriptorTemplate As String
    Public suDefinitionName As String
    Public suDefinitionID As String
    Public suDefinitionPath As String
    Public suMeasure As String
    Public suYear As String
    Public suMonth As String
    Public suTimeRange As String
    Public suAutoRefresh As Boolean
    Public Sub New()
        DefaultLookAndFeel = "Money Twins"
        LastWindowState = "Maximized"
        LastUser = "administrator"
        LastServer = "localhost"
        ServerTimeout = 30
        ShowStartup = True
        WebServerDescriptorTemplate = "http://%ServerName%/LanreVex/LanreVexWebServices.asmx"
        suDefinitionName = ""
        suDefinitionID = ""
        suDefinitionPath = ""
        suMeasure = "Units"
        suYear = "2010"
        suMonth = "January"
        suTimeRange = "YTD"
        suAutoRefresh = False
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)


    End Sub
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

    End Sub
End Class
