Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' The favourite reports of one user on one server, kept as XML in
''' MyDocuments\ELDENIA\Favorites_&lt;server&gt;_&lt;user&gt;.xml. Each change is written back at once.
''' </summary>
Public Class MyFavoriteReportsFile
    Private m_Favorites As MyFavoriteReports
    Private infile_stream As FileStream
    Private m_Filename As String
    Private m_Filetimeout As Integer = 5

    Public Sub New(ByVal ServerName As String, ByVal UserName As String)
        Dim pathname As String = GetMyDocumentsPath() & "ELDENIA\"
        Dim name As String = "Favorites_" & ServerName & "_" & UserName
        For Each c As Char In Path.GetInvalidFileNameChars()
            name = name.Replace(c, "_"c)
        Next
        If Not Directory.Exists(pathname) Then Directory.CreateDirectory(pathname)
        m_Filename = pathname & name & ".xml"

        If Not File.Exists(m_Filename) Then
            m_Favorites = New MyFavoriteReports
            WriteFavoritesFile()
        Else
            ReadFavoritesFile()
        End If
    End Sub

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

    Public ReadOnly Property Favorites() As MyFavoriteReports
        Get
            Return m_Favorites
        End Get
    End Property

    ''' <summary>
    ''' Updates the favourite with this path (any case), or adds it; an ordinal of 0 or less takes the next free one.
    ''' </summary>
    Public Sub AddUpdateFavorite(ByVal GroupName As String, ByVal ReportType As String, ByVal ReportName As String, ByVal ReportPath As String, ByVal Comment As String, ByVal Ordinal As Integer)
        Dim found As FavoriteReportObject = Nothing
        For Each f As FavoriteReportObject In m_Favorites
            If f.ReportPath.ToUpper = ReportPath.ToUpper Then found = f
        Next
        If found Is Nothing Then
            If Ordinal > 0 Then
                m_Favorites.Add(GroupName, ReportType, ReportName, ReportPath, Comment, Ordinal)
            Else
                m_Favorites.Add(GroupName, ReportType, ReportName, ReportPath, Comment)
            End If
        Else
            found.GroupName = GroupName
            found.OwnershipType = ReportType
            found.ReportName = ReportName
            found.Comment = Comment
        End If
        WriteFavoritesFile()
    End Sub

    Public Sub RemoveFavorite(ByVal ReportPath As String)
        m_Favorites.RemoveReportByPath(ReportPath)
        WriteFavoritesFile()
    End Sub

    Public Sub RenameFolder(ByVal OldName As String, ByVal NewName As String)
        m_Favorites.RenameFolder(OldName, NewName)
        WriteFavoritesFile()
    End Sub

    Public Sub MoveReport(ByVal ReportPath As String, ByVal NewFolder As String)
        m_Favorites.MoveReport(ReportPath, NewFolder)
        WriteFavoritesFile()
    End Sub

    Public Function ReadFavoritesFile() As Boolean
        Dim deserializer As XmlSerializer
        m_Favorites = Nothing
        Cleanup()
        Try
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                deserializer = New XmlSerializer(GetType(MyFavoriteReports))
                m_Favorites = CType(deserializer.Deserialize(infile_stream), MyFavoriteReports)
            End If
        Catch ex As Exception
            m_Favorites = Nothing
        Finally
            Cleanup()
        End Try
        If m_Favorites Is Nothing Then
            m_Favorites = New MyFavoriteReports
            Return False
        End If
        Return True
    End Function

    Public Function WriteFavoritesFile() As Boolean
        Dim RetVal As Boolean = False
        Try
            Cleanup()
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then
                Dim serializer As New XmlSerializer(GetType(MyFavoriteReports))
                serializer.Serialize(infile_stream, m_Favorites)
                RetVal = True
            End If
        Finally
            Cleanup()
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Opens the file exclusively, retrying once a second while another program holds it.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim count As Integer = 0
        Do
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                Return True
            Catch ex As IOException
                infile_stream = Nothing
                count = count + 1
                If count > m_Filetimeout Then Return False
                System.Threading.Thread.Sleep(1000)
            End Try
        Loop
    End Function
End Class
