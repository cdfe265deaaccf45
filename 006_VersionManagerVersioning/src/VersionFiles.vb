Imports System.IO

''' <summary>
''' One snapshot of one file: where the file lives, and where its copy for one version group
''' is kept (a folder per group stamp under the version folder). Kept in VersionInfo.xml.
''' </summary>
<Serializable()> Public Class VersionFile

    Private m_GroupName As String
    Private m_GroupStamp As String
    Private m_Stamp As String
    Private m_StampFormatted As String
    Private m_OriginalFullPath As String
    Private m_VersionedFilePath As String
    Private m_VersionedFullPath As String
    Private m_LastError As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal VersionFolder As String, ByVal GroupName As String, ByVal GroupStamp As String, ByVal FilePath As String, ByVal Stamp As String, ByVal StampFormatted As String)
        m_VersionedFilePath = VersionFolder & GroupStamp & "\"
        m_GroupName = GroupName
        m_GroupStamp = GroupStamp
        m_OriginalFullPath = FilePath
        m_Stamp = Stamp
        m_StampFormatted = StampFormatted
    End Sub

    Public Property VersionGroupName() As String
        Get
            Return m_GroupName
        End Get
        Set(ByVal Value As String)
            m_GroupName = Value
        End Set
    End Property
    Public Property VersionGroupStamp() As String
        Get
            Return m_GroupStamp
        End Get
        Set(ByVal Value As String)
            m_GroupStamp = Value
        End Set
    End Property
    Public Property VersionedStamp() As String
        Get
            Return m_Stamp
        End Get
        Set(ByVal Value As String)
            m_Stamp = Value
        End Set
    End Property
    Public Property VersionedStampFormatted() As String
        Get
            Return m_StampFormatted
        End Get
        Set(ByVal Value As String)
            m_StampFormatted = Value
        End Set
    End Property
    Public Property OriginalFullPath() As String
        Get
            Return m_OriginalFullPath
        End Get
        Set(ByVal Value As String)
            m_OriginalFullPath = Value
        End Set
    End Property
    Public Property VersionedFilePath() As String
        Get
            Return m_VersionedFilePath
        End Get
        Set(ByVal Value As String)
            m_VersionedFilePath = Value
        End Set
    End Property
    Public Property VersionedFullPath() As String
        Get
            Return m_VersionedFullPath
        End Get
        Set(ByVal Value As String)
            m_VersionedFullPath = Value
        End Set
    End Property
    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property

    ''' <summary>
    ''' Names the copy after the file inside the group's folder. False when the file has no name.
    ''' </summary>
    Public Function InitVersionInfo() As Boolean
        Try
            Dim sName As String = Path.GetFileName(m_OriginalFullPath)
            If sName Is Nothing OrElse sName.Trim = "" Then
                m_LastError = "No file name in " & m_OriginalFullPath
                Return False
            End If
            m_VersionedFullPath = m_VersionedFilePath & sName
            Return True
        Catch ex As Exception
            m_LastError = ex.Message
            Return False
        End Try
    End Function

    Public Function CopyVersion() As Boolean
        Try
            If Directory.Exists(m_VersionedFilePath) = False Then Directory.CreateDirectory(m_VersionedFilePath)
            File.Copy(m_OriginalFullPath, m_VersionedFullPath, True)
            Return True
        Catch ex As Exception
            m_LastError = ex.Message
            Return False
        End Try
    End Function

    Public Function RollbackOriginal() As Boolean
        Try
            File.Copy(m_VersionedFullPath, m_OriginalFullPath, True)
            Return True
        Catch ex As Exception
            m_LastError = ex.Message
            Return False
        End Try
    End Function

    Public Function Clone() As VersionFile
        Return CType(Me.MemberwiseClone(), VersionFile)
    End Function

End Class

''' <summary>
''' The VersionFile list kept in VersionInfo.xml and sent to the client.
''' </summary>
<Serializable()> Public Class VersionFiles
    Inherits CollectionBase

    Public Function Add(ByVal Value As VersionFile) As Integer
        Return InnerList.Add(Value)
    End Function

    Default Public ReadOnly Property Item(ByVal Index As Integer) As VersionFile
        Get
            Return CType(InnerList.Item(Index), VersionFile)
        End Get
    End Property

    ''' <summary>
    ''' Drops every entry whose copy is FullPath.
    ''' </summary>
    Public Sub Remove(ByVal FullPath As String)
        For i As Integer = InnerList.Count - 1 To 0 Step -1
            If String.Compare(Me.Item(i).VersionedFullPath, FullPath, True) = 0 Then InnerList.RemoveAt(i)
        Next
    End Sub

    Public Function GetGroup(ByVal GroupName As String) As VersionFiles
        Return Matching(False, GroupName)
    End Function

    Public Function GetGroupStamps(ByVal GroupStamp As String) As VersionFiles
        Return Matching(True, GroupStamp)
    End Function

    Private Function Matching(ByVal ByStamp As Boolean, ByVal Value As String) As VersionFiles
        Dim v As New VersionFiles
        For Each f As VersionFile In InnerList
            If String.Compare(If(ByStamp, f.VersionGroupStamp, f.VersionGroupName), Value, True) = 0 Then v.Add(f)
        Next
        Return v
    End Function

End Class

''' <summary>
''' Orders SortedList keys (version group stamps) newest first.
''' </summary>
Public Class DescendingComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return Comparer.Default.Compare(y, x)
    End Function

End Class
