' A modal picker that lets the user choose one node from a directory tree. The constructor stores
' the root node and a mode string. Load builds DirTree from them, expands it and focuses any node
' preset through SelectedNode. A double-click or F4 stores the chosen node's Tag in SelectedNode
' and sets Status True. Escape closes with Status False, and the caller reads Status and then
' SelectedNode after the form closes.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Public Class SelectFromDirectoryTree
    Private m_DirNodes As ValtaTecDirectoryNode
    Private m_WorldOrQueries As String
    Private m_Status As Boolean
    Private m_SelectedValue As ValtaTecDirectoryNode


    Public Sub New(ByVal bsn As ValtaTecDirectoryNode, ByVal WorldOrQueries As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Status = False
        m_DirNodes = bsn
        m_WorldOrQueries = WorldOrQueries
        ' A preselection has to be assigned through SelectedNode after construction and before
        ' Load, or it is not focused.
        m_SelectedValue = Nothing

    End Sub

    ''' <summary>
    ''' F4 does the same as a double-click. If nothing is selected, F4 leaves the dialog open and
    ''' Status unchanged.
    ''' </summary>
    Private Sub SelectFromDirectoryTree_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If (e.KeyCode = Keys.Escape) Then
            m_Status = False
            Me.Close()
        End If
        If (e.KeyCode = Keys.F4) Then
            Dim selectednode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedDirectoryNode()
            If Not selectednode Is Nothing Then
                ' Every node's Tag must be a ValtaTecDirectoryNode; the path search casts each
                ' one.
                m_SelectedValue = selectednode.Tag
                m_Status = True
                Me.Close()
            End If
        End If
    End Sub

    Private Sub SelectFromDirectoryTree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim selectednode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim bsd As ValtaTecDirectory = New ValtaTecDirectory()
        ' The True flag and m_WorldOrQueries are passed through unchanged. DirTree is filled
        ' before any node lookup, because the search walks DirTree.Nodes.
        bsd.LoadTreeFromBSN(DirTree, m_DirNodes, True, m_WorldOrQueries)
        If Not DirTree Is Nothing Then
            If Not DirTree.Nodes Is Nothing Then
                If DirTree.Nodes.Count > 0 Then
                    ' Every level is expanded first, so the whole tree is open before the preset
                    ' node is focused.
                    DirTree.ExpandAll()
                    If Not m_SelectedValue Is Nothing Then
                        ' Matching is by FullPath, not by reference. If no node matches, the tree
                        ' keeps its default focus.
                        selectednode = FindTreeListNode(m_SelectedValue)
                        If Not selectednode Is Nothing Then
                            DirTree.FocusedNode = selectednode
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public Property SelectedNode() As ValtaTecDirectoryNode
        Get
            Return m_SelectedValue
        End Get
        Set(ByVal value As ValtaTecDirectoryNode)
            m_SelectedValue = value
        End Set
    End Property

    Private Sub DirTree_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DirTree.DoubleClick
        Dim selectednode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedDirectoryNode()
        If Not selectednode Is Nothing Then
            m_SelectedValue = selectednode.Tag
            m_Status = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns the first entry of Selection, or Nothing if the selection is empty. Only that first
    ''' entry counts when several nodes are selected.
    ''' </summary>
    Private Function GetSelectedDirectoryNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim selectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        If Not DirTree.Selection Is Nothing Then
            If DirTree.Selection.Count > 0 Then
                If Not DirTree.Selection(0) Is Nothing Then
                    selectedNode = DirTree.Selection(0)
                End If
            End If
        End If
        Return selectedNode
    End Function

    ''' <summary>
    ''' bsn must not be Nothing, because its FullPath is read straight away.
    ''' </summary>
    Public Function FindTreeListNode(ByVal bsn As ValtaTecDirectoryNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Return FindTreeListNode(bsn.FullPath)
    End Function

    ''' <summary>
    ''' Depth-first search in pre-order: each top-level node is tested, then its whole subtree,
    ''' before the next sibling is tried. The first match wins. Both sides are uppercased, so "a\b"
    ''' matches a node whose path is "A\B". Returns Nothing when no node matches.
    ''' </summary>
    Public Function FindTreeListNode(ByVal FullPath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim foundnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tnode In DirTree.Nodes
            If CType(tnode.Tag, ValtaTecDirectoryNode).FullPath.ToUpper() = FullPath.ToUpper() Then
                foundnode = tnode
                Exit For
            End If
            foundnode = FindTreeListNode(FullPath, tnode)
            If Not foundnode Is Nothing Then
                Exit For
            End If
        Next
        Return foundnode
    End Function

    ''' <summary>
    ''' Applies the same test to the children of ParentNode and recurses into each child, so
    ''' recursion goes as deep as the tree.
    ''' </summary>
    Public Function FindTreeListNode(ByVal FullPath As String, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim foundnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tnode In ParentNode.Nodes
            If CType(tnode.Tag, ValtaTecDirectoryNode).FullPath.ToUpper() = FullPath.ToUpper() Then
                foundnode = tnode
                Exit For
            End If
            ' A Nothing result from the subtree lets the loop go on to the next sibling. The
            ' method therefore returns Nothing only after every descendant has failed to match.
            foundnode = FindTreeListNode(FullPath, tnode)
            If Not foundnode Is Nothing Then
                Exit For
            End If
        Next
        Return foundnode
    End Function
End Class
