Option Strict On

Imports System.IO
Imports System.Xml.Serialization
Imports System.Threading

Namespace DBFavoritesObjects
    ''' <summary>
    ''' Favorites holds plain-text passwords in memory; they are encrypted only while being written
    ''' to disk.
    ''' </summary>
    Public Class FavoritesFile
        Private m_Favorites As ConnectionObjectCollection
        Private infile_stream As FileStream         'Holds Win FileStream Handle to Read and Write the File
        Private m_Filename As String
        Private m_Filetimeout As Integer            'Timeout Value in Seconds
        Private m_Key As String = "YOUR_FILE_ENCRYPTION_KEY"   'A file encryption Key for Storing Passwords
        Public Sub New(ByVal FileName As String)
            Dim pathname As String = AppDomain.CurrentDomain.BaseDirectory
            ' The base directory may lack a trailing backslash, so one is added before the file
            ' name is appended.
            If pathname(pathname.Length - 1) <> "\" Then
                pathname &= "\"
            End If
            m_Filename = pathname & FileName
            m_Filetimeout = 30

            If Not File.Exists(m_Filename) Then 'If One Does Not Exists Simple Create One 
                m_Favorites = New ConnectionObjectCollection
                WriteFavoritesFile()            'Write an Empty File Out so it Exists for next time
            Else
                ReadFavoritesFile()             'Read the CO File From Disk
            End If
        End Sub
#Region "Properities"
        Public Sub Cleanup()
            If Not infile_stream Is Nothing Then
                Try
                    ' The handle is set to Nothing even if Close fails, so the next open always
                    ' starts from a fresh stream.
                    infile_stream.Close()   'This may NOT return as expected if the File has not been Closed
                Catch
                    'Best Attempt to Close
                Finally
                    infile_stream = Nothing
                End Try
            End If
        End Sub
        Public Property Favorites() As ConnectionObjectCollection
            Get
                Return m_Favorites
            End Get
            Set(ByVal Value As ConnectionObjectCollection)
                m_Favorites = Value
            End Set
        End Property
#End Region
#Region "Methods"
        Public Function ReadFavoritesFile() As Boolean
            Dim RetVal As Boolean = True
            Dim tmpException As System.Exception
            Dim deserializer As XmlSerializer
            ' Cleared so the Finally block can tell whether deserializing produced a collection.
            m_Favorites = Nothing

            ' Releases any handle still held before the file is opened again.
            Cleanup()
            Try
                If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                    If Not infile_stream Is Nothing Then
                        deserializer = New XmlSerializer(GetType(ConnectionObjectCollection))    'To Read the Appropriate Type
                        m_Favorites = CType(deserializer.Deserialize(infile_stream), ConnectionObjectCollection)
                        ' Passwords are decrypted right after loading so callers only ever see
                        ' plain text.
                        UnProtectInfo()
                        RetVal = True
                    Else
                        RetVal = False
                    End If
                End If
            Catch tmpException
                RetVal = False
                m_Favorites = Nothing
                Cleanup()
            Finally
                ' Whatever failed above, Favorites is never left as Nothing after this call.
                If m_Favorites Is Nothing Then
                    m_Favorites = New ConnectionObjectCollection
                    RetVal = False
                Else
                    RetVal = True
                End If
                Cleanup()
            End Try
            Return RetVal
        End Function
        Public Function WriteFavoritesFile() As Boolean
            Dim RetVal As Boolean = False

            Try
                ' Encrypts the passwords in place on the shared objects, which is why
                ' UnProtectInfo must run in Finally.
                ProtectInfo()
                Cleanup()
                ' FileMode.Create truncates an existing file before the new contents are written.
                If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then
                    Dim serializer As XmlSerializer
                    serializer = New XmlSerializer(GetType(ConnectionObjectCollection))  'To write out the appropriate Type
                    serializer.Serialize(infile_stream, m_Favorites)
                    RetVal = True
                Else
                    RetVal = False
                End If
            Catch ex As Exception
                RetVal = False
            Finally
                ' Restores plain-text passwords even when serializing or opening failed.
                UnProtectInfo()
                ' Closing here flushes the XML and releases the file for other users.
                Cleanup()
            End Try
            Return RetVal
        End Function
        Private Sub ProtectInfo()
            Dim tmp As ConnectionObject
            If Not m_Favorites Is Nothing Then
                For Each tmp In m_Favorites
                    If Not tmp.Password Is Nothing Then
                        tmp.Password = Protect(tmp.Password, m_Key)
                    End If
                Next
            End If
        End Sub
        Private Sub UnProtectInfo()
            Dim tmp As ConnectionObject
            If Not m_Favorites Is Nothing Then
                For Each tmp In m_Favorites
                    If Not tmp.Password Is Nothing Then
                        tmp.Password = UnProtect(tmp.Password, m_Key)
                    End If
                Next
            End If
        End Sub
        Private Function Protect(ByVal InString As String, ByVal EncryptionKey As String) As String
            Dim r As Crypto
            Dim s As String
            r = New Crypto(EncryptionKey)
            s = r.EncryptString(InString)
            r = Nothing
            Return s
        End Function
        Private Function UnProtect(ByVal InString As String, ByVal EncryptionKey As String) As String
            If EncryptionKey = "" Then
                Return "Invalid Encryption Key"
            Else
                Dim r As Crypto
                Dim s As String
                r = New Crypto(EncryptionKey)
                s = r.DecryptString(InString)
                ' Trim also strips any leading or trailing spaces that were part of the password
                ' itself.
                s = s.Trim(CType("" & Chr(0) & " ", Char()))        'Remove null and space padding that may occur
                r = Nothing
                Return s
            End If
        End Function
        '---------------------------------------------------------------------------------------
        'This A File Sharing Safe File Handle SubRutine
        'This routine opens and returns a shared file handle
        'to the caller. The routine trys for m_Filetimeout seconds 
        'to open the file before it gives up
        'The function can fail, the caller should test the 
        'value of infile_stream to check that a valid filehandle was 
        'returned before trying to read from the file
        '---------------------------------------------------------------------------------------
        Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
            Dim RetVal As Boolean
            Dim trying As Boolean
            Dim Seconds As Integer
            Dim tempex As System.Exception

            ' Each failed open sleeps one second. With a timeout of 30, the loop stops once
            ' Seconds reaches 31, after 31 attempts and about 31 seconds.
            trying = True       'Start of with the assumption that we want to try
            RetVal = False
            Seconds = 0
            While trying                                                'Loop until we open the file or Timeout
                Try
                    'Open the file with a share mode of Read/Write
                    infile_stream = New FileStream(m_Filename, fm, fa, FileShare.ReadWrite)
                    RetVal = True                               'We have got the filehandle, exit With it
                    trying = False
                Catch tempex                                                'The open failed
                    ' Left as Nothing so a failed open is seen by the callers.
                    infile_stream = Nothing
                    trying = True                                       'Supress Exception, set looping flag true
                Finally
                    If Not RetVal Then
                        Seconds = Seconds + 1                           'Increase Timeout
                        Call Thread.Sleep(1000)                         'Sleep for 1 Seconds 
                        If Seconds > m_Filetimeout Then
                            'We have tried for a Long time to lock the file
                            trying = False
                        End If
                    Else
                        trying = False
                    End If
                End Try
            End While
            If infile_stream Is Nothing Then
                RetVal = False
            End If
            Return RetVal
        End Function
#End Region
    End Class
End Namespace
