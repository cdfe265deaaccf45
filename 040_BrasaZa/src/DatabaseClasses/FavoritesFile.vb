' Keeps a collection of favorite nodes saved as XML in a file in the application's base directory.
' On construction it loads that file, or creates it holding an empty collection when it does not
' exist. Reading and writing share one FileStream field: GetLockedFileHandle opens it with retries
' and Cleanup closes it, and each operation calls Cleanup both before and after its work.
' Connection passwords are encrypted in place just before serializing and decrypted right after.
' The collection in memory therefore holds plain passwords while the file holds encrypted ones.
Option Explicit On
Option Strict On

Imports System.Xml.Serialization
Imports System.Threading
Imports System.IO
Imports BrasaZa.CryptographyServices
Imports DevExpress.XtraEditors

Namespace DatabaseClasses
Public Class FavoritesFile
    Private m_Favorites As NodeInfoCollection
    ''' <summary>
    ''' One stream serves both reading and writing, so only one operation may hold it at a time.
    ''' </summary>
    Private infile_stream As FileStream
    Private m_Filename As String
    ''' <summary>
    ''' Number of one-second retries that GetLockedFileHandle allows before it gives up.
    ''' </summary>
    Private m_Filetimeout As Integer
    ''' <summary>
    ''' The same key is passed to Crypto for encryption and decryption, so a file can only be read
    ''' back with the key it was written with.
    ''' </summary>
    Private m_Key As String = "YOUR_ENCRYPTION_KEY"

    Public Sub New(ByVal FileName As String)
        Dim bd As String = AppDomain.CurrentDomain.BaseDirectory
        ' Adds a trailing backslash so the file name joins cleanly onto the directory, e.g.
        ' "C:\App" becomes "C:\App\".
        If bd.Chars(bd.Length - 1) <> "\" Then bd += "\"
        m_Filename = bd + FileName
        m_Filetimeout = 30
        If File.Exists(m_Filename) = False Then
            m_Favorites = New NodeInfoCollection
            ' A missing file is written at once with an empty collection, so later reads find a
            ' valid document.
            Me.WriteFavoritesFile()
        Else
            ReadFavoritesFile()
        End If
    End Sub

    ''' <summary>
    ''' Errors while closing are swallowed, and the field is cleared in every case so the next open
    ''' starts fresh.
    ''' </summary>
    Public Sub Cleanup()
        If infile_stream IsNot Nothing Then
            Try
                infile_stream.Close()
                infile_stream.Dispose()
            Catch
            Finally
                infile_stream = Nothing
            End Try
        End If

    End Sub

    Public Property Favorites() As NodeInfoCollection
        Set(ByVal value As NodeInfoCollection)
            m_Favorites = value
        End Set
        Get
            Return m_Favorites
        End Get
    End Property

    Public Function ReadFavoritesFile() As Boolean
        Dim retVal As Boolean = True
        Dim ser As XmlSerializer
        ' Cleared first so the Finally block can tell whether deserialization produced a
        ' collection.
        m_Favorites = Nothing
        Cleanup()
        Try
            ' If no handle is obtained after the retries, nothing is deserialized and the Finally
            ' block supplies the fallback.
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
                If infile_stream IsNot Nothing Then
                    ser = New XmlSerializer(GetType(NodeInfoCollection))
                    m_Favorites = CType(ser.Deserialize(infile_stream), NodeInfoCollection)
                    UnProtectInfo()
                    Cleanup()
                    retVal = True
                Else
                    retVal = False
                End If

            End If
        Catch ex As Exception
            retVal = False
            m_Favorites = Nothing
            Cleanup()
        Finally
            ' This block decides the result: a null collection is replaced by an empty one and the
            ' method returns False; otherwise it returns True.
            If m_Favorites Is Nothing Then
                m_Favorites = New NodeInfoCollection
                retVal = False
                Cleanup()
            Else
                retVal = True
            End If
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' FileMode.Create truncates the old file. UnProtectInfo runs in Finally so callers get plain
    ''' passwords back whether serialization succeeds or not.
    ''' </summary>
    Public Function WriteFavoritesFile() As Boolean
        Dim ser As XmlSerializer
        Dim retVal As Boolean = False
        Try
            ProtectInfo()
            Cleanup()
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) = True Then
                ser = New XmlSerializer(GetType(NodeInfoCollection))
                ser.Serialize(infile_stream, m_Favorites)
                retVal = True
            Else
                retVal = False
            End If
        Catch ex As Exception
            retVal = False
        Finally
            UnProtectInfo()
            Cleanup()
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Nodes lacking a table object, a connection or a password are skipped. Because this method
    ''' changes the shared objects, it must always be paired with UnProtectInfo.
    ''' </summary>
    Private Sub ProtectInfo()
        If m_Favorites IsNot Nothing Then
            Dim fav As NodeInfo
            For Each fav In m_Favorites
                If fav.TableObj IsNot Nothing Then
                    If fav.TableObj.OriginalConnection IsNot Nothing Then
                        If fav.TableObj.OriginalConnection.Password IsNot Nothing Then
                            fav.TableObj.OriginalConnection.Password = Protect(fav.TableObj.OriginalConnection.Password, m_Key)

                        End If
                    End If
                End If
            Next
        End If

    End Sub

    Private Sub UnProtectInfo()
        If m_Favorites IsNot Nothing Then
            Dim fav As NodeInfo
            For Each fav In m_Favorites
                If fav.TableObj IsNot Nothing Then
                    If fav.TableObj.OriginalConnection IsNot Nothing Then
                        If fav.TableObj.OriginalConnection.Password IsNot Nothing Then
                            fav.TableObj.OriginalConnection.Password = UnProtect(fav.TableObj.OriginalConnection.Password, m_Key)
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    Private Function Protect(ByVal InString As String, ByVal EncryptionKey As String) As String

        Dim crypt As New Crypto(EncryptionKey)
        Dim retVal As String = crypt.EncryptString(InString)
        crypt = Nothing
        Return retVal
    End Function

    Private Function UnProtect(ByVal InString As String, ByVal EncryptionKey As String) As String
        Dim retVal As String
        If EncryptionKey = "" Then Return "Invalid Encryption Key"

        Dim crypt As New Crypto(EncryptionKey)
        retVal = crypt.DecryptString(InString)
        ' Removes NUL and space padding left by decryption, so any trailing spaces in a password
        ' are lost on a round trip.
        retVal = retVal.Trim(New Char() {Chr(0), " "c})
        crypt = Nothing
        Return retVal
    End Function

    ''' <summary>
    ''' Each failed open sleeps one second and increments icount; with a timeout of 30, the loop
    ''' stops after the 31st failure, about 31 seconds. FileShare.ReadWrite lets other handles stay
    ''' open on the file.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim retVal As Boolean = True
        Dim bfilehandle As Boolean = False
        Dim icount As Integer = 0
        Do While retVal
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.ReadWrite)
                bfilehandle = True
                retVal = False
            Catch ex As Exception
                infile_stream = Nothing
                retVal = True
            Finally
                If bfilehandle = False Then
                    icount += 1
                    Thread.Sleep(1000)
                    If icount > m_Filetimeout Then
                        retVal = False
                    End If
                Else
                    retVal = False
                End If

            End Try

        Loop
        ' Returns True only when a stream is actually open.
        If infile_stream Is Nothing Then bfilehandle = False
        Return bfilehandle
    End Function
End Class
End Namespace
