Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' The user's settings of one BlueSky application, kept as XML in AppConfig&lt;Application&gt;.xml in the program
''' folder. A missing or unreadable file gives the defaults; WriteConfigFile saves the current settings.
''' </summary>
Public Class MyAppConfig
    Public Enum BlueSkyApplications
        DefaultSettings
        QueryDesigner
        WorldDesigner
    End Enum

    Private m_ConfigSettings As AppSettings
    Private infile_stream As FileStream = Nothing
    Private m_Filename As String
    Private m_Filetimeout As Integer = 5

    Public Sub New(ByVal Application As BlueSkyApplications)
        Dim path As String = AppDomain.CurrentDomain.BaseDirectory
        If path(path.Length - 1) <> "\" Then
            path = path + "\"
        End If
        m_Filename = path + "AppConfig" + Application.ToString() + ".xml"

        If Not System.IO.File.Exists(m_Filename) Then
            m_ConfigSettings = New AppSettings()
            WriteConfigFile()
        Else
            ReadConfigfile()
        End If
        Cleanup()
    End Sub

    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
            Try
                infile_stream.Close()
            Catch ex As Exception
            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub

    Public Property ConfigSettings() As AppSettings
        Get
            Return m_ConfigSettings
        End Get
        Set(ByVal Value As AppSettings)
            m_ConfigSettings = Value
        End Set
    End Property

    Public Function ReadConfigfile() As Boolean
        Dim s As XmlSerializer
        m_ConfigSettings = Nothing
        Cleanup()
        Try
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                s = New XmlSerializer(GetType(AppSettings))
                m_ConfigSettings = CType(s.Deserialize(infile_stream), AppSettings)
            End If
        Catch ex As Exception
            m_ConfigSettings = Nothing
        Finally
            Cleanup()
        End Try
        If m_ConfigSettings Is Nothing Then
            m_ConfigSettings = New AppSettings
            Return False
        End If
        Return True
    End Function

    Public Function WriteConfigFile() As Boolean
        Dim rv As Boolean = False
        Dim s As XmlSerializer
        Try
            Cleanup()
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then
                s = New XmlSerializer(GetType(AppSettings))
                s.Serialize(infile_stream, m_ConfigSettings)
                rv = True
            End If
        Catch ex As Exception
            rv = False
        Finally
            Cleanup()
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Opens the file exclusively, retrying once a second while another user holds it.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim count As Integer = 0
        Do
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                Return True
            Catch ex As Exception
                infile_stream = Nothing
                count = count + 1
                If count > m_Filetimeout Then Return False
                System.Threading.Thread.Sleep(1000)
            End Try
        Loop
    End Function

    ''' <summary>
    ''' The stored settings. The web-service timeouts start at the minimums that Globals enforces. ExplorerStartIn stays
    ''' unset until the user picks an area in the explorer, so until then an open dialog shows the area its caller chose.
    ''' </summary>
    <Serializable()> _
    Public Class AppSettings
        Public WSTimeoutSeconds As Integer = 60
        Public WSRunQueryTimeoutSeconds As Integer = 180
        Public ExplorerStartIn As String
        Public FavoriteUserView As String = "Icons"
        Public ShowJoinHelpBubble As Boolean = True
    End Class
End Class
