' Keeps a five-entry most-recently-used list of job designs per server in an XML file in the
' application's base directory. LoadFile picks the file from the server name and either reads it
' or writes a fresh default list; Push rereads the file, adds an entry through VISMRU.Push and
' writes it back, so each update starts from what is on disk. Reads and writes share one stream
' field, opened by GetLockedFileHandle with retries and released by Cleanup in each Finally block.
Imports System.Runtime
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml.Serialization
Imports System.Threading

Public Class VISMRUList

    Private m_MRUObject As VISMRU
    Private infile_stream As System.IO.FileStream
    Private m_Filename As String
    ''' <summary>
    ''' Extra open attempts allowed by GetLockedFileHandle; it is only set in LoadFile, and at zero
    ''' the loop would give up after the first failed open.
    ''' </summary>
    Private m_Filetimeout As Integer

    Sub New(ByVal ServerName As String)
        LoadFile(ServerName)
    End Sub

    Public Sub LoadFile(ByVal ServerName As String)
        ' Server "db.local" maps to MRU_db_local.xml in the base directory; the name is trimmed
        ' after the dots are replaced.
        Dim FileServerName As String = ServerName.Replace("."c, "_"c)
        Dim curr_path As String = System.AppDomain.CurrentDomain.BaseDirectory
        If (curr_path.Chars(curr_path.Length - 1) <> "\"c) Then
            curr_path += "\"
        End If
        m_Filename = curr_path & "MRU_" & FileServerName.Trim & ".xml"
        m_Filetimeout = 2

        ' A missing file is written at once with the default list so later reads find it; the list
        ' stays in memory even if that write fails.
        If Not System.IO.File.Exists(m_Filename) Then
            m_MRUObject = New VISMRU
            Me.WriteConfigFile()
            Exit Sub
        End If

        Me.ReadConfigfile()
    End Sub

    ''' <summary>
    ''' Close errors are ignored and the field is cleared, so a second call does nothing.
    ''' </summary>
    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
            Try
                infile_stream.Close()
            Catch
            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub

    Public Property MRUObject() As VISMRU
        Get
            Return m_MRUObject
        End Get
        Set(ByVal Value As VISMRU)
            m_MRUObject = Value
        End Set
    End Property

    Public Sub Push(ByVal ServerName As String, ByVal JobDesignName As String, ByVal JobDesignPath As String)
        ' Reloading first points this instance at the given server's file and picks up changes
        ' written since the last load.
        LoadFile(ServerName)
        If Not m_MRUObject Is Nothing Then
            m_MRUObject.Push(JobDesignName, JobDesignPath)
        End If
        WriteConfigFile()
    End Sub

    Public Function ReadConfigfile() As Boolean
        ReadConfigfile = True
        ' Starting from Nothing lets the Finally block decide the result: any failure, including
        ' an unopened file, ends with an empty list and False, and True only when a list was read.
        m_MRUObject = Nothing
        Cleanup()

        Try

            ' OpenOrCreate creates a missing file empty instead of failing; an empty or malformed
            ' file makes Deserialize throw and ends in the Catch.
            If Me.GetLockedFileHandle(FileMode.OpenOrCreate, FileAccess.Read) Then

                If Not infile_stream Is Nothing Then
                    ' XmlSerializer builds the XML from VISMRU's public fields and parameterless
                    ' constructor, not from its ISerializable members.
                    Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(VISMRU))

                    m_MRUObject = CType(mySerializer.Deserialize(infile_stream), VISMRU)
                    ReadConfigfile = True
                Else
                    ReadConfigfile = False
                End If
            End If
        Catch ex As Exception
            ReadConfigfile = False
            m_MRUObject = New VISMRU
        Finally
            If m_MRUObject Is Nothing Then
                m_MRUObject = New VISMRU
                ReadConfigfile = False
            Else
                ReadConfigfile = True
            End If
            Me.Cleanup()
        End Try


    End Function

    Public Function WriteConfigFile() As Boolean
        Dim mySerializer As XmlSerializer

        WriteConfigFile = False

        Try
            Me.Cleanup()

            ' Create truncates any existing file, so the whole list is rewritten each time; True
            ' needs both the open and the serialize to succeed.
            If Me.GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then
                mySerializer = New XmlSerializer(GetType(VISMRU))
                mySerializer.Serialize(infile_stream, m_MRUObject)

                WriteConfigFile = True
            Else
                WriteConfigFile = False
            End If
        Catch ex As Exception
            WriteConfigFile = False
        Finally
            Me.Cleanup()
        End Try

    End Function

    ''' <summary>
    ''' Sleeps one second after each failed open; with m_Filetimeout = 2 the counter runs 1, 2, 3
    ''' and stops, so three failures cost about three seconds. FileShare.ReadWrite lets other
    ''' handles use the file meanwhile.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim keep_trying As Boolean = True
        Dim timeout As Integer
        Dim success As Boolean = False

        timeout = 0

        Do While (keep_trying)
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.ReadWrite)
                success = True
                keep_trying = False
            Catch ex As Exception
                infile_stream = Nothing
                keep_trying = True
            Finally
                If Not success Then
                    timeout = timeout + 1
                    System.Threading.Thread.Sleep(1000)

                    If timeout > m_Filetimeout Then
                        keep_trying = False
                    End If
                Else
                    keep_trying = False
                End If

            End Try
        Loop

        If infile_stream Is Nothing Then success = False
        Return success
    End Function


End Class

''' <summary>
''' Five name/path slots, slot 1 the newest.
''' </summary>
<Serializable()> _
Public Class VISMRU
    Implements ISerializable
    Public PrevJob1Name As String = "<empty>"
    Public PrevJob2Name As String = "<empty>"
    Public PrevJob3Name As String = "<empty>"
    Public PrevJob4Name As String = "<empty>"
    Public PrevJob5Name As String = "<empty>"
    Public PrevJob1ServerPath As String = ""
    Public PrevJob2ServerPath As String = ""
    Public PrevJob3ServerPath As String = ""
    Public PrevJob4ServerPath As String = ""
    Public PrevJob5ServerPath As String = ""

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each field is read on its own, so a missing entry falls back to a default without losing the
    ''' others.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Try
            PrevJob1Name = info.GetValue("PrevJob1Name", GetType(String))
        Catch ex As Exception
            PrevJob1Name = "<Empty>"
        End Try

        Try
            PrevJob2Name = info.GetValue("PrevJob2Name", GetType(String))
        Catch ex As Exception
            PrevJob2Name = "<Empty>"
        End Try

        Try
            PrevJob3Name = info.GetValue("PrevJob3Name", GetType(String))
        Catch ex As Exception
            PrevJob3Name = "<Empty>"
        End Try

        Try
            PrevJob4Name = info.GetValue("PrevJob4Name", GetType(String))
        Catch ex As Exception
            PrevJob4Name = "<Empty>"
        End Try

        Try
            PrevJob5Name = info.GetValue("PrevJob5Name", GetType(String))
        Catch ex As Exception
            PrevJob5Name = "<Empty>"
        End Try

        Try
            PrevJob1ServerPath = info.GetValue("PrevJob1ServerPath", GetType(String))
        Catch ex As Exception
            PrevJob1ServerPath = ""
        End Try

        Try
            PrevJob2ServerPath = info.GetValue("PrevJob2ServerPath", GetType(String))
        Catch ex As Exception
            PrevJob2ServerPath = ""
        End Try

        Try
            PrevJob3ServerPath = info.GetValue("PrevJob3ServerPath", GetType(String))
        Catch ex As Exception
            PrevJob3ServerPath = ""
        End Try

        Try
            PrevJob4ServerPath = info.GetValue("PrevJob4ServerPath", GetType(String))
        Catch ex As Exception
            PrevJob4ServerPath = ""
        End Try

        Try
            PrevJob5ServerPath = info.GetValue("PrevJob5ServerPath", GetType(String))
        Catch ex As Exception
            PrevJob5ServerPath = ""
        End Try

    End Sub

    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

        info.AddValue("PrevJob1Name", PrevJob1Name)
        info.AddValue("PrevJob2Name", PrevJob2Name)
        info.AddValue("PrevJob3Name", PrevJob3Name)
        info.AddValue("PrevJob4Name", PrevJob4Name)
        info.AddValue("PrevJob5Name", PrevJob5Name)

        info.AddValue("PrevJob1ServerPath", PrevJob1ServerPath)
        info.AddValue("PrevJob2ServerPath", PrevJob2ServerPath)
        info.AddValue("PrevJob3ServerPath", PrevJob3ServerPath)
        info.AddValue("PrevJob4ServerPath", PrevJob4ServerPath)
        info.AddValue("PrevJob5ServerPath", PrevJob5ServerPath)

    End Sub

    Public Sub Push(ByVal JobDesignName As String, ByVal JobDesignPath As String)


        ' A match is by name alone, so an existing name leaves both order and stored path
        ' unchanged. Example: slots A,B,C,D,E plus F give F,A,B,C,D with E dropped; pushing B
        ' changes nothing.
        If JobDesignName <> PrevJob1Name And JobDesignName <> PrevJob2Name And JobDesignName <> PrevJob3Name And JobDesignName <> PrevJob4Name And JobDesignName <> PrevJob5Name Then

            PrevJob5Name = PrevJob4Name
            PrevJob4Name = PrevJob3Name
            PrevJob3Name = PrevJob2Name
            PrevJob2Name = PrevJob1Name
            PrevJob1Name = JobDesignName

            PrevJob5ServerPath = PrevJob4ServerPath
            PrevJob4ServerPath = PrevJob3ServerPath
            PrevJob3ServerPath = PrevJob2ServerPath
            PrevJob2ServerPath = PrevJob1ServerPath
            PrevJob1ServerPath = JobDesignPath

        End If


    End Sub

End Class
