' Loads and saves a small permission record as XML in cfg.dat inside a given folder. The record is
' a checksum plus four flags for export, print, clipboard and slides. The constructor builds the
' path, then either writes the permissive defaults when the file is absent or reads the existing
' file. Reads and writes both open the shared infile_stream through GetLockedFileHandle, which
' retries the open. A successful read leaves that stream open until Cleanup is called.
Imports System.IO
Imports System.Runtime.Serialization
Public Class DSSConfigurationFunctions
    Private m_ConfigSettings As DSSConfiguration
    Private infile_stream As FileStream
    Private m_Filename As String
    Private m_Filetimeout As Integer
    Public Sub New(ByVal ThePath As String)
        ' ThePath must be non-empty; a missing trailing backslash is added, so C:\data and
        ' C:\data\ both resolve to C:\data\cfg.dat.
        If ThePath.Chars(ThePath.Length - 1) <> "\" Then
            ThePath = ThePath & "\"
        End If
        m_Filename = ThePath & "cfg.dat"
        ' A missing file is created from the DSSConfiguration defaults: no password and all four
        ' flags True.
        If Not File.Exists(m_Filename) Then
            m_ConfigSettings = New DSSConfiguration()
            WriteConfigFile()
        Else
            ReadConfigfile()
        End If
    End Sub
    Public Sub Cleanup()
        ' Close errors are swallowed and the field is cleared either way, so Cleanup can safely be
        ' called again.
        If Not (infile_stream Is Nothing) Then
            Try
                infile_stream.Close()
            Catch
            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub
    Public Property ConfigSettings() As DSSConfiguration
        Get
            Return m_ConfigSettings
        End Get
        Set(ByVal Value As DSSConfiguration)
            m_ConfigSettings = Value
        End Set
    End Property
    Public Function ReadConfigfile() As Boolean
        Dim Results As Boolean = True
        ' Clearing first lets the Finally block judge success purely by whether deserialization
        ' produced an object.
        m_ConfigSettings = Nothing
        Cleanup()
        Try

            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then 'This is to prevent reading from a file that is writing from.
                If Not infile_stream Is Nothing Then
                    Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(DSSConfiguration))
                    m_ConfigSettings = DirectCast(serializer.Deserialize(infile_stream), DSSConfiguration)
                    Results = True
                Else
                    Results = False
                End If
            End If
        Catch ex As Exception
            Results = False
            m_ConfigSettings = Nothing
            Cleanup()
        Finally
            ' Runs on every outcome and overrides the Try's result; a failed open, where Results
            ' was left True, still ends as False here.
            If m_ConfigSettings Is Nothing Then
                m_ConfigSettings = New DSSConfiguration
                ' A file that is there but cannot be read grants nothing, and no password opens it.
                If File.Exists(m_Filename) Then m_ConfigSettings = New DSSConfiguration With {.CheckSum = "?", .CanExport = False, .CanPrint = False, .CanClipboard = False, .CanPPT = False}
                Results = False
                Cleanup()
            Else
                Results = True
            End If
        End Try
        Return Results
    End Function
    Public Function WriteConfigFile() As Boolean
        Dim Results As Boolean = False
        Try
            Cleanup()
            ' FileMode.Create truncates an existing file before the new XML is written; the
            ' Cleanup in Finally closes the stream, which flushes it to disk.
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then 'This is to prevent read from a file that is writing from.
                Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(DSSConfiguration))
                serializer.Serialize(infile_stream, m_ConfigSettings)
                Results = True
            Else
                Results = False
            End If
        Catch ex As Exception
            Results = False
        Finally
            Cleanup()
        End Try
        Return Results
    End Function
    ''' <summary>
    ''' Opens m_Filename into infile_stream, retrying once per second while the open throws; on
    ''' success the caller owns the open stream and must call Cleanup.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim okay As Boolean = True
        Dim counter As Integer
        Dim Results As Boolean = False

        counter = 0
        Do While okay
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.ReadWrite)
                Results = True
                okay = False
            Catch ex As Exception
                infile_stream = Nothing
                okay = True
            Finally
                If Not Results Then
                    counter = counter + 1
                    System.Threading.Thread.Sleep(1000)
                    ' Gives up once counter exceeds m_Filetimeout, allowing up to m_Filetimeout +
                    ' 1 attempts; this class never assigns it, so with zero a failed open is tried
                    ' once, then waits one second and returns False.
                    If counter > m_Filetimeout Then okay = False
                Else
                    okay = False
                End If
            End Try
        Loop
        If infile_stream Is Nothing Then
            Results = False
        End If
        Return Results
    End Function
End Class


<Serializable()> Public Class DSSConfiguration
    Inherits System.Object
    Implements System.Runtime.Serialization.ISerializable

    Public CheckSum As String
    Public CanExport As Boolean
    Public CanPrint As Boolean
    Public CanClipboard As Boolean
    Public CanPPT As Boolean

    Public Sub New()
        MyBase.New()
        CheckSum = ""
        CanExport = True
        CanPrint = True
        CanClipboard = True
        CanPPT = True
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New()
    End Sub 'New
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
    End Sub
    ''' <summary>
    ''' A blank or Nothing password clears CheckSum so VerifyCheckSum accepts a blank entry;
    ''' otherwise only the encrypted text is kept.
    ''' </summary>
    Public Sub SetCheckSum(ByVal p As String)
        If p Is Nothing Then p = ""
        If p.Trim = "" Then
            CheckSum = ""
        Else
            Dim c As New BrasaZa.CryptographyServices.Crypto("ENCRYPTION_KEY_PLACEHOLDER")
            CheckSum = c.EncryptString(p, True)
        End If
    End Sub
    Public Function VerifyCheckSum(ByVal p As String) As Boolean
        Dim StoredPassword As String = ""
        Dim Results As Boolean = False
        If CheckSum Is Nothing Then CheckSum = ""
        If p Is Nothing Then p = ""
        ' An empty stored value and a blank entry pass without decrypting.
        If CheckSum.Trim = "" And p.Trim = "" Then Return True
        Dim c As New BrasaZa.CryptographyServices.Crypto("ENCRYPTION_KEY_PLACEHOLDER")
        StoredPassword = c.DecryptString(CheckSum, True)
        ' Strips NUL and space padding from the decrypted text before the exact comparison; an
        ' empty decrypted value never matches.
        StoredPassword = StoredPassword.Trim(Chr(0), " "c)
        If StoredPassword <> "" AndAlso StoredPassword = p Then Results = True
        Return Results
    End Function
End Class
