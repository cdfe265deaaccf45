''' <summary>
''' Holds a serializable tree of directory and file entries: each BlueSkyDirectoryNode carries path,
''' name, file name, extension, type, date and a free Tag, and owns its own BlueSkyDirectoryNodes
''' collection of children, so putting nodes inside Nodes builds the tree. BlueSkyDirectoryNodes is
''' a CollectionBase list that adds, inserts, indexes and removes nodes by position, by object or by
''' matching FullPath. Path lookups scan the whole list and compare FullPath with the = operator, so
''' the last match wins when paths repeat. The XmlInclude attribute lets XML serialization handle
''' the node type inside the untyped inner list.
''' </summary>
<Serializable()> _
Public Class BlueSkyDirectoryNode
    Public Enum NodeTypes
        Directory
        File
    End Enum

    Private m_FullPath As String = ""
    Private m_Name As String = ""
    Private m_FileName As String = ""
    Private m_Extension As String = ""
    Private m_Type As NodeTypes = NodeTypes.Directory
    ''' <summary>
    ''' Each node gets its own empty child collection, so reading Nodes.Count on a fresh node needs
    ''' no Nothing check unless a caller has set Nodes to Nothing.
    ''' </summary>
    Private m_Nodes As New BlueSkyDirectoryNodes
    Private m_Date As DateTime
    Private m_Tag As Object = Nothing
    Private m_RelativePath As String = ""

    Public Sub New()
        ' DateStamp defaults to the moment the node is constructed; callers can overwrite it
        ' through the property.
        m_Date = Now
    End Sub
    Public Property FullPath() As String
        Get
            Return m_FullPath
        End Get
        Set(ByVal Value As String)
            m_FullPath = Value
        End Set
    End Property
    Public Property RelativePath() As String
        Get
            Return m_RelativePath
        End Get
        Set(ByVal Value As String)
            m_RelativePath = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal Value As String)
            m_FileName = Value
        End Set
    End Property
    Public Property Extension() As String
        Get
            Return m_Extension
        End Get
        Set(ByVal Value As String)
            m_Extension = Value
        End Set
    End Property
    Public Property Type() As NodeTypes
        Get
            Return m_Type
        End Get
        Set(ByVal Value As NodeTypes)
            m_Type = Value
        End Set
    End Property
    Public Property Nodes() As BlueSkyDirectoryNodes
        Get
            Return m_Nodes
        End Get
        Set(ByVal Value As BlueSkyDirectoryNodes)
            m_Nodes = Value
        End Set
    End Property

    Public Property Tag() As Object
        Get
            Return m_Tag
        End Get
        Set(ByVal Value As Object)
            m_Tag = Value
        End Set
    End Property

    Public Property DateStamp() As DateTime
        Get
            Return m_Date
        End Get
        Set(ByVal Value As DateTime)
            m_Date = Value
        End Set
    End Property

End Class

<Serializable(), Xml.Serialization.XmlInclude(GetType(BlueSkyDirectoryNode))> _
Public Class BlueSkyDirectoryNodes
    Inherits CollectionBase

    ' ** this Adds an item to the generic collection GenCollection **
    Public Sub Add(ByVal Value As Object)
        ' ** this Adds an item to the generic collection GenCollection **
        Me.InnerList.Add(CType(Value, BlueSkyDirectoryNode))
    End Sub
    ''' <summary>
    ''' Returns the same node it was given, so a caller can add a child and keep working on it in
    ''' one expression.
    ''' </summary>
    Public Function Add(ByVal Value As BlueSkyDirectoryNode) As BlueSkyDirectoryNode
        Me.InnerList.Add(Value)
        Return Value
    End Function
    Public Sub Insert(ByVal InsertAtIndex As Integer, ByVal Value As BlueSkyDirectoryNode)
        Me.InnerList.Insert(InsertAtIndex, Value)
    End Sub
    Public Function NodeCount() As Integer
        Return Me.InnerList.Count
    End Function
    Default Public Property Item(ByVal [idx] As Integer) As BlueSkyDirectoryNode
        Get
            Return InnerList.Item(idx)
        End Get
        Set(ByVal value As BlueSkyDirectoryNode)
            InnerList.Item(idx) = value
        End Set
    End Property
    Public Function ItemData(ByVal FullPath As String) As BlueSkyDirectoryNode
        Dim dn As BlueSkyDirectoryNode = Nothing
        Dim idx As Integer = -1
        For Each dn In Me.InnerList
            ' The loop does not stop at a match, so with duplicate paths idx ends on the last
            ' matching node; with no match idx stays at -1 and Nothing is returned.
            If dn.FullPath = FullPath Then
                idx = Me.InnerList.IndexOf(dn)
            End If
        Next
        If idx < 0 Then Return Nothing
        dn = Me.InnerList.Item(idx)
        Return dn
    End Function
    Public Function ItemData(ByVal dn As BlueSkyDirectoryNode) As BlueSkyDirectoryNode
        ' this is dumb, but silly me, if you pass a treenode DirectoryNode object you automatically get
        ' it back! darn..and to top it off, we don't need to do ANYTHING!
        Dim idx As Integer
        ' dn must already be in the list: otherwise IndexOf gives -1 and reading item -1 throws
        ' ArgumentOutOfRangeException.
        idx = Me.InnerList.IndexOf(dn)
        Return Me.InnerList.Item(idx)
    End Function

    Public Function IndexOf(ByVal dn As BlueSkyDirectoryNode) As Integer
        Return Me.InnerList.IndexOf(dn)
    End Function

    Public Sub Remove(ByVal dn As BlueSkyDirectoryNode)
        Me.InnerList.Remove(dn)
    End Sub

    Public Sub Remove(ByVal FullPath As String)
        Dim dn As BlueSkyDirectoryNode = Nothing
        Dim idx As Integer = -1
        ' As in ItemData, the scan keeps the last node whose FullPath matches and removes only
        ' that one; a path that is not present leaves the list unchanged.
        For Each dn In Me.InnerList
            If dn.FullPath = FullPath Then
                idx = Me.InnerList.IndexOf(dn)
            End If
        Next
        If idx >= 0 Then
            dn = Me.InnerList.Item(idx)
            If Not dn Is Nothing Then
                Me.InnerList.Remove(dn)
            End If
        End If
    End Sub

    Public Sub Remove(ByVal Index As Integer)
        ' Index must be between 0 and Count - 1 or the lookup throws; a Nothing entry at that
        ' position is left in place.
        Dim dn As BlueSkyDirectoryNode = Me.InnerList.Item(Index)
        If Not dn Is Nothing Then
            Me.InnerList.Remove(dn)
        End If
    End Sub

End Class
