' Keeps an XML file listing assembly entries (CRAssemblyCollection) and reads, writes or seeds it
' under an exclusive file lock. Each read and write goes through GetLockedFileHandle, which opens
' the file with no sharing and retries once a second until the timeout, leaving the open stream in
' infile_stream for the caller to use. CreateNew fills the collection with default framework
' entries and saves it through WriteAssemblyFile, while LoadAssemblies replaces the collection
' with the file's contents. CreateNew, LoadAssemblies and WriteAssemblyFile report failure by
' returning False with a message in LastError, and they throw nothing.
Option Explicit On

Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports CRUsersRoles
Imports System.Threading

Namespace CRAdmin

    Public Class CRAssemblyFunctions

        Private m_Filename As String
        ''' <summary>
        ''' In-memory collection. It is Nothing until CreateNew, LoadAssemblies or the
        ''' AssemblyCollection setter fills it, and a failed load resets it to Nothing.
        ''' </summary>
        Private m_Assemblies As CRAssemblyCollection
        ''' <summary>
        ''' Number of one-second retries GetLockedFileHandle makes before giving up; never below 30.
        ''' </summary>
        Private m_FileTimeout As Integer
        ''' <summary>
        ''' Message of the latest failure. CreateNew, LoadAssemblies and WriteAssemblyFile each
        ''' clear it when they start, so it only describes the most recent call.
        ''' </summary>
        Private m_LastError As String
        ''' <summary>
        ''' Stream shared between GetLockedFileHandle, which opens it, and the reader or writer that
        ''' uses it. Cleanup closes it, which releases the lock.
        ''' </summary>
        Private infile_stream As FileStream

        Sub New(ByVal filename As String, ByVal FileTimeout As Integer)
            m_Filename = filename
            m_Assemblies = Nothing
            ' Timeouts under 30 are raised to 30, so a value of 5 still gives 31 open attempts
            ' over about 31 seconds.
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

        ''' <summary>
        ''' Closes and forgets the shared stream. With nothing open it does nothing, so every method
        ''' can call it before and after its work.
        ''' </summary>
        Public Sub Cleanup()
            If Not infile_stream Is Nothing Then
                infile_stream.Close()
                infile_stream = Nothing
            End If
        End Sub

        Public Function CreateNew(ByVal ServerPath As String) As Boolean

            Dim retbool As Boolean = True
            Dim c As CRAssembly

            m_LastError = ""
            Try
                ' A fresh collection discards anything loaded earlier, and the file is rebuilt
                ' from just these default entries.
                m_Assemblies = New CRAssemblyCollection

                ' populate initial values here, any future values will be added via the client
                c = New CRAssembly("System", "1.0.5000.0", "System, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b77a5c561934e089", True)
                m_Assemblies.Add(c)

                c = New CRAssembly("System.Windows.Forms", "1.0.5000.0", "System.Windows.Forms, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b77a5c561934e089", True)
                m_Assemblies.Add(c)

                c = New CRAssembly("System.Drawing", "1.0.5000.0", "System.Drawing, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", True)
                m_Assemblies.Add(c)

                c = New CRAssembly("System.Data", "1.0.5000.0", "System.Data, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b77a5c561934e089", True)
                m_Assemblies.Add(c)

                c = New CRAssembly("System.Xml", "1.0.5000.0", "System.Xml, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b77a5c561934e089", True)
                m_Assemblies.Add(c)

                c = New CRAssembly("System.Web", "1.0.5000.0", "System.Web, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", True)
                m_Assemblies.Add(c)

                c = New CRAssembly("Microsoft.VisualBasic", "7.0.5000.0", "Microsoft.VisualBasic, Version=7.0.5000.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", True)
                m_Assemblies.Add(c)

                ' Success needs both the return value of WriteAssemblyFile and the file existing
                ' afterwards.
                retbool = WriteAssemblyFile()
                ' WriteAssemblyFile already closes the stream in its Finally, so this call and the
                ' Finally below only make sure no handle stays open.
                Cleanup()

                If Not retbool OrElse Not File.Exists(m_Filename) Then
                    retbool = False
                    ' A failure with no recorded message, such as a write that reported success
                    ' but left no file, gets this generic text.
                    If m_LastError = "" Then m_LastError = "Error Creating file"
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
        Public Property AssemblyCollection() As CRAssemblyCollection
            Get
                Return m_Assemblies
            End Get
            Set(ByVal Value As CRAssemblyCollection)
                m_Assemblies = Value
            End Set
        End Property


        ' read file and return in imports object
        Public Function LoadAssemblies() As Boolean
            Dim retbool As Boolean = True

            ' Clearing the collection first lets the Finally block judge success by whether
            ' deserialization produced an object.
            m_Assemblies = Nothing
            Cleanup()
            m_LastError = ""

            Try
                ' Open needs the file to exist. A missing or locked file is retried until the
                ' timeout, and a timeout leaves the collection Nothing, so the result is False.
                If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
                    If Not infile_stream Is Nothing Then
                        Dim myserializer As New XmlSerializer(GetType(CRAssemblyCollection))

                        m_Assemblies = CType(myserializer.Deserialize(infile_stream), CRAssemblyCollection)
                        retbool = True
                    Else
                        retbool = False
                    End If
                End If

            Catch ex As Exception
                m_LastError = ex.Message
                retbool = False
                m_Assemblies = Nothing
                Cleanup()
            Finally
                ' The result is decided here only by whether a collection was loaded, overriding
                ' any earlier value. On success the stream is left open, so the file stays
                ' exclusively locked until Cleanup, WriteAssemblyFile or another load closes it.
                If m_Assemblies Is Nothing Then
                    retbool = False
                    Cleanup()
                Else
                    retbool = True
                End If
            End Try

            Return retbool
        End Function

        Public Function WriteAssemblyFile() As Boolean
            Dim retbool As Boolean = False
            m_LastError = ""

            Try
                Cleanup()

                ' FileMode.Create truncates an existing file or makes a new one, so the whole file
                ' is replaced by the serialized collection.
                If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then

                    Dim myser As New XmlSerializer(GetType(CRAssemblyCollection))
                    myser.Serialize(infile_stream, m_Assemblies)
                    retbool = True
                Else
                    retbool = False
                End If

            Catch ex As Exception
                m_LastError = ex.Message
                retbool = False
            Finally
                ' The stream is closed on every path, so a write never keeps the lock afterwards.
                Cleanup()
            End Try

            Return retbool
        End Function


        ' locks and opens the file 
        Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
            ' Each pass tries once to open the file. A failure sleeps one second and counts one
            ' retry. With m_FileTimeout at 30, attempts run at counts 0 through 30 and the loop
            ' stops when the count reaches 31. A file held elsewhere is therefore tried 31 times
            ' over about 31 seconds, including a last sleep before the method gives up.
            Dim cont As Boolean = True
            Dim retbool, filelocked As Boolean
            Dim sec_elapsed, starttime As Integer
            filelocked = False
            starttime = 0

            While cont

                Try
                    ' FileShare.None refuses any other handle, even a second one in this process,
                    ' until this stream is closed.
                    infile_stream = New FileStream(Me.m_Filename, fm, fa, FileShare.None)
                    filelocked = True
                    m_LastError = ""
                    cont = False
                Catch ex As Exception
                    ' keep the cause for LastError
                    m_LastError = ex.Message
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
            ' Polls File.Exists once a second with a fixed limit of 30 retries, whatever
            ' m_FileTimeout is. An existing file returns True at once, and a missing one returns
            ' False after about 31 seconds. An exception from the check counts as a missing file.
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
