' Defines a serializable tree of display nodes. WorldTreeObject holds the root WorldTreeNodes
' collection and a separate ArrayList of tables. Each WorldTreeNode carries its text, tag, hidden
' flag, action, image index and its own child WorldTreeNodes, so the tree nests to any depth.
' Saving goes through GetObjectData, which writes each field under its own field name. The
' deserialization constructors read each field back inside its own Try, so a missing or unreadable
' entry falls back to a default instead of failing the whole load.
Imports System
Imports System.Collections.ArrayList
Imports System.Collections
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Imports NorteVo

Namespace Documents

    ''' <summary>
    ''' Root of a saved tree. The XmlInclude attribute registers SecurityObject with XmlSerializer
    ''' as a type that may appear where this type is expected.
    ''' </summary>
    <Serializable(), XmlInclude(GetType(SecurityObject))> Public Class WorldTreeObject
        Implements ISerializable

        ''' <summary>
        ''' After deserialization this can be Nothing, because a failed read of "m_Tables" sets
        ''' Nothing, while m_Nodes always falls back to an empty collection. Callers reading Tables
        ''' must check for Nothing.
        ''' </summary>
        Private m_Tables As ArrayList
        Private m_Nodes As QueryDesigner.Documents.WorldTreeNodes

        Public Sub New()
            m_Nodes = New QueryDesigner.Documents.WorldTreeNodes
            m_Tables = New Collections.ArrayList
        End Sub

        ''' <summary>
        ''' Each field is read in its own Try, so a bad "m_Nodes" entry does not stop "m_Tables"
        ''' from loading. The empty collection created before GetValue is simply replaced when the
        ''' read succeeds.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            Try
                m_Nodes = New QueryDesigner.Documents.WorldTreeNodes
                m_Nodes = DirectCast(info.GetValue("m_Nodes", GetType(QueryDesigner.Documents.WorldTreeNodes)), QueryDesigner.Documents.WorldTreeNodes)
            Catch ex As Exception
                m_Nodes = New QueryDesigner.Documents.WorldTreeNodes
            End Try

            Try
                m_Tables = New Collections.ArrayList
                m_Tables = DirectCast(info.GetValue("m_Tables", GetType(Collections.ArrayList)), Collections.ArrayList)
            Catch ex As Exception
                m_Tables = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' These key strings must match the ones read in the constructor above. If one side is
        ''' renamed, loading does not fail; the field quietly takes its fallback value.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("m_Nodes", m_Nodes)
            info.AddValue("m_Tables", m_Tables)
        End Sub


        Public Property Nodes() As QueryDesigner.Documents.WorldTreeNodes
            Get
                Return Me.m_Nodes
            End Get
            Set(ByVal Value As QueryDesigner.Documents.WorldTreeNodes)
                m_Nodes = Value
            End Set
        End Property

        Public Property Tables() As Collections.ArrayList
            Get
                Return Me.m_Tables
            End Get
            Set(ByVal Value As Collections.ArrayList)
                m_Tables = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One node of the tree. Serializing a node also serializes m_Nodes, so saving any node writes
    ''' its whole subtree.
    ''' </summary>
    <Serializable()> _
    Public Class WorldTreeNode
        Implements ISerializable

        ' Nodes are either...
        '   1) Filtered Rows (FPTable, FPField)
        '   2) Columns (FPTable, FPField)
        '   3) Measures (FPID)
        '   4) Aggregate types (AGT)
        '   5) Read-Only Columns (FPTable, RO-FPField, RO-Adjustment)
        '       RO-Adjustment contains user specific adjustments

        Private m_NodeText As String
        Private m_NodeHidden As Boolean
        Private m_NodeTag As Object
        Private m_NodeImageIndex As Integer
        Private m_NodeAction As String
        Private m_Nodes As QueryDesigner.Documents.WorldTreeNodes

        Public Sub New()
            m_NodeText = Nothing
            m_NodeTag = Nothing
            m_NodeHidden = False
            m_NodeAction = "AsDefined" ' defaults to the leaf being checked, if the parent is checked.
            ' A new node starts with image index -1. A node loaded without a readable
            ' "m_NodeImageIndex" gets 0 instead (see the constructor below).
            m_NodeImageIndex = -1
            m_Nodes = New QueryDesigner.Documents.WorldTreeNodes
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            Try
                m_NodeText = CStr(info.GetValue("m_NodeText", GetType(String)))
            Catch ex As Exception
                m_NodeText = Nothing
            End Try

            Try
                ' NodeTag is stored as a plain Object. GetObjectData can only save it if the tag
                ' object is itself serializable.
                m_NodeTag = DirectCast(info.GetValue("m_NodeTag", GetType(Object)), Object)
            Catch ex As Exception
                m_NodeTag = Nothing
            End Try

            Try
                m_NodeHidden = CBool(info.GetValue("m_NodeHidden", GetType(Boolean)))
            Catch ex As Exception
                m_NodeHidden = False
            End Try

            Try
                m_NodeAction = CStr(info.GetValue("m_NodeAction", GetType(String)))
            Catch ex As Exception
                m_NodeAction = "AsDefined" ' defaults to the leaf being checked, if the parent is checked.
            End Try

            Try
                m_NodeImageIndex = CInt(info.GetValue("m_NodeImageIndex", GetType(Integer)))
            Catch ex As Exception
                ' The fallback here is 0, not the -1 that the parameterless constructor uses.
                m_NodeImageIndex = 0
            End Try

            Try
                m_Nodes = New QueryDesigner.Documents.WorldTreeNodes
                m_Nodes = DirectCast(info.GetValue("m_Nodes", GetType(QueryDesigner.Documents.WorldTreeNodes)), QueryDesigner.Documents.WorldTreeNodes)
            Catch ex As Exception
                m_Nodes = New QueryDesigner.Documents.WorldTreeNodes
            End Try
        End Sub

        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("m_NodeText", m_NodeText)
            info.AddValue("m_NodeTag", m_NodeTag)
            info.AddValue("m_NodeHidden", m_NodeHidden)
            info.AddValue("m_NodeAction", m_NodeAction)
            info.AddValue("m_NodeImageIndex", m_NodeImageIndex)
            info.AddValue("m_Nodes", m_Nodes)
        End Sub


        Public Property NodeText() As String
            Get
                Return m_NodeText
            End Get
            Set(ByVal Value As String)
                m_NodeText = Value
            End Set
        End Property

        Public Property NodeTag() As Object
            Get
                Return Me.m_NodeTag
            End Get
            Set(ByVal Value As Object)
                m_NodeTag = Value
            End Set
        End Property

        Public Property NodeHidden() As Boolean
            Get
                Return Me.m_NodeHidden
            End Get
            Set(ByVal Value As Boolean)
                m_NodeHidden = Value
            End Set
        End Property

        Public Property NodeAction() As String
            Get
                Return Me.m_NodeAction
            End Get
            Set(ByVal Value As String)
                m_NodeAction = Value
            End Set
        End Property

        Public Property NodeImageIndex() As Integer
            Get
                Return Me.m_NodeImageIndex
            End Get
            Set(ByVal Value As Integer)
                m_NodeImageIndex = Value
            End Set
        End Property

        Public Property Nodes() As QueryDesigner.Documents.WorldTreeNodes
            Get
                Return Me.m_Nodes
            End Get
            Set(ByVal Value As QueryDesigner.Documents.WorldTreeNodes)
                m_Nodes = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Typed list of WorldTreeNode. Every member works on InnerList directly, so the
    ''' OnInsert/OnRemove hooks of CollectionBase are not called.
    ''' </summary>
    <Serializable(), XmlInclude(GetType(QueryDesigner.Documents.WorldTreeNode))> Public Class WorldTreeNodes
        Inherits CollectionBase

        ''' <summary>
        ''' CType throws InvalidCastException for any value that is not a WorldTreeNode. Nothing
        ''' passes the cast and is stored as a Nothing entry.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            InnerList.Add(CType(Value, WorldTreeNode))
        End Sub

        ''' <summary>
        ''' Returns the node it was given, so callers can add a node and keep using it in one
        ''' expression.
        ''' </summary>
        Public Function Add(ByVal Value As WorldTreeNode) As WorldTreeNode
            InnerList.Add(Value)
            Return Value
        End Function

        Public Function NodeCount() As Integer
            Return InnerList.Count
        End Function

        Default Public Property Item(ByVal idx As Integer) As WorldTreeNode
            Get
                Return DirectCast(InnerList.Item(idx), WorldTreeNode)
            End Get
            Set(ByVal Value As WorldTreeNode)
                InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Compares each NodeTag with Index using a late-bound = and does not stop at the first
        ''' hit, so the last match wins. For example, with tags "A","B","A", a lookup of "A" returns
        ''' the node at index 2. Returns Nothing when no tag matches.
        ''' </summary>
        Public Function ItemData(ByVal Index As String) As QueryDesigner.Documents.WorldTreeNode
            Dim Node As WorldTreeNode = Nothing
            Dim j As Integer = -1
            For Each Node In InnerList
                If Node.NodeTag = Index Then j = InnerList.IndexOf(Node)
            Next
            If j < 0 Then Return Nothing
            Node = (DirectCast(InnerList.Item(j), WorldTreeNode))
            Return Node
        End Function

        ''' <summary>
        ''' The node must be in the list. If it is not, IndexOf gives -1 and Item(-1) throws
        ''' ArgumentOutOfRangeException. WorldTreeNode does not override Equals, so the node
        ''' returned is the same instance that was passed in.
        ''' </summary>
        Public Function ItemData(ByVal node As QueryDesigner.Documents.WorldTreeNode) As QueryDesigner.Documents.WorldTreeNode
            Dim i As Integer = InnerList.IndexOf(node)
            Return DirectCast(InnerList.Item(i), WorldTreeNode)
        End Function

        Public Function IndexOf(ByVal node As WorldTreeNode) As Integer
            Return InnerList.IndexOf(node)
        End Function

        Public Sub Remove(ByVal node As QueryDesigner.Documents.WorldTreeNode)
            InnerList.Remove(node)
        End Sub

        ''' <summary>
        ''' Finds a node the same way as ItemData(String), so the last node whose tag matches is
        ''' removed. If no tag matches, the list is left unchanged.
        ''' </summary>
        Public Sub Remove(ByVal Index As String)
            Dim i As Integer = -1
            Dim node As WorldTreeNode
            For Each node In InnerList
                If node.NodeTag = Index Then i = InnerList.IndexOf(node)
            Next
            If i < 0 Then Exit Sub
            node = DirectCast(InnerList.Item(i), WorldTreeNode)
            If Not node Is Nothing Then
                InnerList.Remove(node)
            End If
        End Sub

        ''' <summary>
        ''' An index outside the list throws. InnerList.Remove removes the first occurrence of that
        ''' instance. So if one node sits at indexes 0 and 3, Remove(3) takes out the entry at index
        ''' 0.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Dim node As WorldTreeNode = DirectCast(InnerList.Item(Index), WorldTreeNode)
            If Not node Is Nothing Then
                InnerList.Remove(node)
            End If
        End Sub

    End Class


End Namespace
