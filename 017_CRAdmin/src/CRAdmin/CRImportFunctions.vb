' Keeps a pair of import strings (CRImports) in an XML file and loads, writes or creates that file
' under an exclusive file lock. LoadImports first waits for the file to appear; if it never does,
' it creates a default empty one through CreateNew and WriteImportsFile. It then opens the file
' with GetLockedFileHandle and deserializes it. That method retries once a second until the
' timeout and leaves the open stream in infile_stream. Public operations report failure by
' returning False with a message in LastError.
Option Explicit On

Imports System.Xml.Serialization
Imports System.IO
Imports CRUsersRoles
Imports System.Threading
Imports System.Runtime.Serialization

Namespace CRAdmin

    ''' <summary>
    ''' Binary serialization stores the two strings under fixed names, and a missing name
    ''' deserializes as an empty string.
    ''' </summary>
    <Serializable()> Public Class CRImports : Implements ISerializable
        Public VBImports As String
        Public CSImports As String

        Sub New()
            VBImports = ""
            CSImports = ""
        End Sub

        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            Try
                VBImports = CType(info.GetValue("VBImports", GetType(String)), String)
            Catch ex As Exception
                VBImports = ""
            End Try
            Try
                CSImports = CType(info.GetValue("CSImports", GetType(String)), String)
            Catch ex As Exception
                CSImports = ""
            End Try

        End Sub

        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("VBImports", VBImports)
            info.AddValue("CSImports", CSImports)
        End Sub

    End Class

    Public Class CRImportFunctions

        Private m_Filename As String
        Private m_Imports As CRImports
        ''' <summary>
        ''' Number of one-second retries for opening the file; the constructor raises it to at least
        ''' 30.
        ''' </summary>
        Private m_FileTimeout As Integer
        Private m_LastError As String
        ''' <summary>
        ''' Shared stream opened by GetLockedFileHandle and then read or written by the caller.
        ''' Cleanup closes it and frees the lock.
        ''' </summary>
        Private infile_stream As FileStream

        Sub New(ByVal filename As String, ByVal FileTimeout As Integer)
            m_Filename = filename
            m_Imports = Nothing
            If FileTimeout < 30 Then
                m_FileTimeout = 30
            Else
                m_FileTimeout = FileTimeout
            End If
        End Sub

        ' return last error
        Public ReadOnly Property LastError() As String
            Get
                Return m_LastError
            End Get
        End Property

        Public Sub Cleanup()
            If Not infile_stream Is Nothing Then
                infile_stream.Close()
                infile_stream = Nothing
            End If
        End Sub

        Public Function CreateNew() As Boolean

            Dim retbool As Boolean = True

            m_LastError = ""
            Try
                ' The default object has both import strings empty.
                m_Imports = New CRImports

                If WriteImportsFile() = False Then
                    retbool = False
                    ' GetLockedFileHandle here keeps no exception message and WriteImportsFile
                    ' clears LastError first. A lock timeout therefore leaves LastError empty, and
                    ' this generic text is used.
                    If m_LastError = "" Then
                        m_LastError = "Error Creating file"
                    End If
                End If
                Cleanup()

                ' Success needs WriteImportsFile to succeed and the file to exist afterwards.
                If retbool AndAlso Not File.Exists(m_Filename) Then
                    retbool = False
                    m_LastError = "Error Creating file"
                End If

            Catch ex As Exception
                m_LastError = ex.Message
                retbool = False
            Finally
                Cleanup()
            End Try

            Return retbool

        End Function

        ' return the filename
        Public ReadOnly Property Filename() As String
            Get
                Return m_Filename
            End Get
        End Property

        ' return the lock file timeout value
        Public ReadOnly Property FileTimeout() As Integer
            Get
                Return m_FileTimeout
            End Get
        End Property

        ' pass and return Imports object
        Public Property ImportsObject() As CRImports
            Get
                Return m_Imports
            End Get
            Set(ByVal Value As CRImports)
                m_Imports = Value
            End Set
        End Property


        ' read file and return in imports object
        Public Function LoadImports() As Boolean
            Dim retbool As Boolean = True

            m_Imports = Nothing
            Cleanup()
            m_LastError = ""
            ' DoesFileExist waits about 31 seconds for a missing file before CreateNew writes an
            ' empty one, so the first load of a new path is slow.
            If DoesFileExist() = False Then
                ' CreateNew replaces m_Imports and sets LastError on failure, and that message is
                ' returned unchanged.
                If CreateNew() = False Then
                    Return False
                End If
            End If


            Try
                ' If the lock times out, m_Imports stays Nothing and the Finally turns the result
                ' into False. The lock wait itself sets no message.
                If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
                    If Not infile_stream Is Nothing Then
                        Dim myserializer As New XmlSerializer(GetType(CRImports))

                        m_Imports = CType(myserializer.Deserialize(infile_stream), CRImports)
                        retbool = True
                    Else
                        retbool = False
                    End If
                End If

            Catch ex As Exception
                m_LastError = ex.Message
                retbool = False
                m_Imports = Nothing
                Cleanup()
            Finally
                ' Success means only that an object was deserialized. On success the stream stays
                ' open, keeping the file exclusively locked until Cleanup or the next read or
                ' write.
                If m_Imports Is Nothing Then
                    retbool = False
                    Cleanup()
                Else
                    retbool = True
                End If
            End Try

            Return retbool
        End Function

        Public Function WriteImportsFile() As Boolean
            Dim retbool As Boolean = False
            m_LastError = ""

            Try
                Cleanup()

                ' FileMode.Create truncates or makes the file, so afterwards it holds only the
                ' current m_Imports.
                If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then

                    Dim myser As New XmlSerializer(GetType(CRImports))
                    myser.Serialize(infile_stream, m_Imports)
                    retbool = True
                Else
                    retbool = False
                End If

            Catch ex As Exception
                m_LastError = ex.Message
                retbool = False
            Finally
                Cleanup()
            End Try

            Return retbool
        End Function


        ' locks and opens the file 
        Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
            ' Makes one open attempt per pass with FileShare.None, and each failure sleeps a
            ' second and counts a retry. At a timeout of 30, attempts run at counts 0 through 30,
            ' giving 31 tries and about 31 seconds of sleeping before the method returns False.
            Dim cont As Boolean = True
            Dim retbool, filelocked As Boolean
            Dim sec_elapsed, starttime As Integer
            filelocked = False
            starttime = 0

            While cont

                Try
                    infile_stream = New FileStream(Me.m_Filename, fm, fa, FileShare.None)
                    filelocked = True
                    cont = False
                Catch ex As Exception
                    ' no op
                    infile_stream = Nothing
                    cont = True
                Finally
                    If filelocked = False Then
                        starttime = starttime + 1
                        System.Threading.Thread.Sleep(1000)
                        If starttime > m_FileTimeout Then
                            cont = False
                        End If
                    Else
                        cont = False
                    End If
                End Try

            End While

            If infile_stream Is Nothing Then
                filelocked = False
            End If

            retbool = filelocked
            Return retbool
        End Function

        ' returns true if the config file exists or if we could connect to it, false if there is an error
        ' states will set themself back to the last known good state if there is an error
        Private Function DoesFileExist() As Boolean
            ' Uses a fixed limit of 30 retries whatever m_FileTimeout is, and an exception from
            ' File.Exists counts as a missing file.
            Dim retbool, cont As Boolean
            Dim i, c As Integer
            Dim fexists As Boolean
            i = 30
            cont = True
            fexists = False
            c = 0
            While cont
                Try
                    If System.IO.File.Exists(m_Filename) Then
                        fexists = True
                        cont = False
                    Else
                        fexists = False
                        cont = True
                    End If
                Catch ex As Exception
                    ' no op
                    cont = True
                Finally
                    If fexists = False Then
                        c = c + 1
                        System.Threading.Thread.Sleep(1000)
                        If c > i Then
                            cont = False
                        End If
                    Else
                        cont = False
                    End If
                End Try
            End While
            retbool = fexists
            Return retbool
        End Function

    End Class

End Namespace
