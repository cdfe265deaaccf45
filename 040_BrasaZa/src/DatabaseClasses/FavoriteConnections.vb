' Keeps a list of favorite database connections in an XML file under the user's documents path,
' with each password encrypted on disk and plain in memory. The constructor moves an older copy
' from the application folder, then loads the file or creates an empty one. Every read and write
' first opens the shared FileStream field through a retrying open helper, and afterwards closes it
' with Cleanup. WriteFavoritesFile encrypts the passwords in place, serializes them, and then
' decrypts them again, so the Favorites objects stay plain between calls.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Threading
Imports System.Security
Imports System.Xml
Imports System.Xml.Serialization

Namespace DatabaseClasses
    Public Class FavoriteConnections

        Private m_Favorites As ConnectionObjectCollection

        Sub New()

            Dim AppPath As String = ""
            Dim sAppPath As String = AppDomain.CurrentDomain.BaseDirectory

            ' Ensures a trailing backslash so the file name can be appended directly.
            If Not (sAppPath.Chars(sAppPath.Length - 1) = "\") Then
                sAppPath += "\"
            End If

            AppPath = Globals.GetMyDocumentsPathRSI

            ' Migration runs only when the old location has the file and the new one does not, so
            ' an existing documents copy is never overwritten. Move is tried first; if it throws,
            ' a copy is attempted, and any further error is ignored.
            If (File.Exists(sAppPath + "FavoriteConnections.xml") And (Not File.Exists(AppPath + "FavoriteConnections.xml"))) Then
                Try
                    File.Move(sAppPath + "FavoriteConnections.xml", AppPath + "FavoriteConnections.xml")
                Catch ex As Exception
                    Try
                        File.Copy(sAppPath + "FavoriteConnections.xml", AppPath + "FavoriteConnections.xml", True)
                    Catch ex2 As Exception

                    End Try
                End Try
            End If
            m_Filename = AppPath + "FavoriteConnections.xml"
            m_Filetimeout = 30

            ' A missing file is created at once as an empty collection, so later reads find a
            ' valid document.
            If Not File.Exists(m_Filename) Then
                m_Favorites = New ConnectionObjectCollection()
                WriteFavoritesFile()
            Else
                ReadFavoritesFile()
            End If


        End Sub

        ''' <summary>
        ''' Closes and clears the shared stream; close errors are swallowed so callers can always
        ''' call this before reopening.
        ''' </summary>
        Sub Cleanup()

            If Not (infile_stream Is Nothing) Then

                Try
                    infile_stream.Close()
                Catch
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


        Public Function ReadFavoritesFile() As Boolean

            Dim bReturn As Boolean = True

            ' Cleared first so the Finally block can tell whether deserialization produced
            ' anything.
            m_Favorites = Nothing

            Cleanup()

            Try

                If (GetLockedFileHandle(FileMode.Open, FileAccess.Read)) Then

                    If Not (infile_stream Is Nothing) Then

                        Dim XSer As XmlSerializer
                        XSer = New XmlSerializer(GetType(ConnectionObjectCollection))

                        m_Favorites = XSer.Deserialize(infile_stream)
                        ' Passwords arrive encrypted from the file and are decrypted in place
                        ' before callers see them.
                        UnProtectInfo()

                        bReturn = True
                        Cleanup()

                    Else
                        bReturn = False
                    End If

                End If

            Catch ex As Exception
                bReturn = False
                m_Favorites = Nothing
                Cleanup()

            Finally

                ' Any failure, including a file that could not be opened, ends with an empty
                ' collection and False rather than Nothing.
                If (m_Favorites Is Nothing) Then
                    m_Favorites = New ConnectionObjectCollection
                    bReturn = False
                    Cleanup()
                Else
                    bReturn = True
                End If

            End Try

            Return bReturn

        End Function

        Public Function WriteFavoritesFile() As Boolean

            Dim bReturn As Boolean = False

            Try


                ' Encryption changes the live objects, which is why UnProtectInfo in Finally must
                ' run even when serialization fails.
                ProtectInfo()

                Cleanup()


                ' FileMode.Create truncates an existing file, so the whole collection is rewritten
                ' each time.
                If (GetLockedFileHandle(FileMode.Create, FileAccess.Write)) Then
                    Dim XSer As XmlSerializer
                    XSer = New XmlSerializer(GetType(ConnectionObjectCollection))

                    XSer.Serialize(infile_stream, m_Favorites)
                    bReturn = True
                Else
                    bReturn = False
                End If

            Catch ex As Exception
                bReturn = False
            Finally
                UnProtectInfo()
                Cleanup()
            End Try

            Return bReturn


        End Function


        ' ********************** Encryption Ojbects *************************************

        Private infile_stream As FileStream
        Private m_Filename As String
        Private m_Filetimeout As Integer
        Private m_Key As String = "YOUR_ENCRYPTION_KEY"


        Private Sub ProtectInfo()

            If Not (m_Favorites Is Nothing) Then
                ' Null passwords are skipped, so they stay null through a save and load.
                For Each MyConnection As ConnectionObject In m_Favorites
                    If Not (MyConnection.Password Is Nothing) Then
                        MyConnection.Password = Protect(MyConnection.Password, m_Key)
                    End If
                Next
            End If

        End Sub

        Private Sub UnProtectInfo()

            If Not (m_Favorites Is Nothing) Then
                For Each MyConnection As ConnectionObject In m_Favorites
                    If Not (MyConnection.Password Is Nothing) Then
                        MyConnection.Password = UnProtect(MyConnection.Password, m_Key)
                    End If
                Next
            End If

        End Sub

        Private Function Protect(ByVal InString As String, ByVal EncryptionKey As String) As String

            Dim cSecurity As New CryptographyServices.Crypto(EncryptionKey)

            Dim strProtected As String = cSecurity.EncryptString(InString)

            cSecurity = Nothing

            Return strProtected

        End Function

        Private Function UnProtect(ByVal InString As String, ByVal EncryptionKey As String) As String

            ' An empty key returns a fixed message instead of attempting decryption.
            If EncryptionKey = "" Then
                Return "Invalid Encryption Key"
            End If

            Dim strUnprotect As String
            Dim cSecurity As New CryptographyServices.Crypto(EncryptionKey)


            strUnprotect = cSecurity.DecryptString(InString)

            ' Removes NUL and space characters from both ends of the decrypted text, so a password
            ' that began or ended with spaces loses them.
            strUnprotect = strUnprotect.Trim(New Char() {ChrW(0), ChrW(32)})

            cSecurity = Nothing

            Return strUnprotect

        End Function

        ''' <summary>
        ''' Retries the open once per second while it throws. With m_Filetimeout at 30, the loop
        ''' stops after the 31st failure (retries 31 &gt; 30), after about 31 seconds, and returns
        ''' False with a null stream.
        ''' </summary>
        Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean

            Dim blBusy As Boolean = True
            Dim retries As Integer
            Dim bSuccess As Boolean = False
            retries = 0

            Do While blBusy

                Try

                    ' FileShare.ReadWrite lets other handles keep the file open while this one
                    ' holds it.
                    infile_stream = New FileStream(m_Filename, fm, fa, FileShare.ReadWrite)
                    bSuccess = True
                    blBusy = False

                Catch ex1 As Exception

                    infile_stream = Nothing
                    blBusy = True

                Finally

                    If Not (bSuccess) Then

                        retries += 1
                        Thread.Sleep(1000)

                        If retries > m_Filetimeout Then
                            blBusy = False
                        End If

                    Else
                        blBusy = False
                    End If

                End Try

            Loop

            If (infile_stream Is Nothing) Then
                bSuccess = False
            End If

            Return bSuccess

        End Function

    End Class


End Namespace
