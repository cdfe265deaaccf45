Imports NorteVo
Imports System.IO

Public Class OpenLocalCacheReport

#Region " Class variables "

    'Class variables
    Private m_LocalCachePath As String
    Private m_CurrentUserName As String

    ''' <summary>
    ''' This becomes True only after a file node is chosen by Open or double-click. Every other way
    ''' of closing leaves it False.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' This stays Nothing until a file node is chosen.
    ''' </summary>
    Private m_SelectedValue As String
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' CurrentUserName decides whose cache folder is listed.
    ''' </summary>
    Public Sub New(ByVal CurrentUserName As String)

        'Call InitializeComponent() which is required by the Windows Form Designer
        InitializeComponent()

        'Set class variables.
        m_CurrentUserName = CurrentUserName
        m_Status = False

    End Sub

#End Region

#Region " Form Properties "

    ''' <summary>
    ''' Open never sets DialogResult, and Close on a modal form returns Cancel, so callers must read
    ''' Status rather than the ShowDialog result.
    ''' </summary>
    ReadOnly Property Status() As Boolean
        Get

            'Description:  Return the status of OK/Cancel

            Return m_Status

        End Get
    End Property

    ReadOnly Property SelectedFile() As String
        Get

            'Description:  Return the selected file path
            Return m_SelectedValue

        End Get
    End Property
#End Region

#Region " Form Event Methods "

    Private Sub OpenLocalCacheReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Description: Get local cache workbooks and display them in tree.

        Dim rptReport As New QueryDesigner.Documents.BlueSkyOlapReport()
        Dim sdDirectory As New BlueSkyDirectory
        m_LocalCachePath = rptReport.BuildCurrentUserCachePath(m_CurrentUserName)
        ' Only names matching the cache file extension are searched for.
        sdDirectory.SearchPattern = "*" & rptReport.GetCacheFileExtension
        rptReport = Nothing

        Dim ParentNode As BlueSkyDirectoryNode
        ParentNode = sdDirectory.GetDirectoryTreeNodesAndFiles(m_LocalCachePath)

        'Load the files
        LoadTreeFromBSN(FilesTree, ParentNode, False, "Local Workbooks")

    End Sub

    Private Sub FilesTree_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles FilesTree.DoubleClick

        Dim wTreeNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim sdFilePath As BlueSkyDirectoryNode

        wTreeNode = GetSelectedDirectoryNode()
        ' This relies on every tree node's Tag holding a BlueSkyDirectoryNode, as set by
        ' AddTreeNodeFromBSN and LoadTreeFromBSN.
        sdFilePath = CType(wTreeNode.Tag, BlueSkyDirectoryNode)
        ' Only file nodes close the dialog. Double-clicking a folder leaves it open.
        If sdFilePath.Type = BlueSkyDirectoryNode.NodeTypes.File Then
            m_SelectedValue = sdFilePath.FullPath
            m_Status = True

            Me.Close()
        End If

    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        Dim wTreeNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim sdFilePath As BlueSkyDirectoryNode

        wTreeNode = GetSelectedDirectoryNode()
        sdFilePath = CType(wTreeNode.Tag, BlueSkyDirectoryNode)
        If sdFilePath.Type = BlueSkyDirectoryNode.NodeTypes.File Then
            m_SelectedValue = sdFilePath.FullPath
        Else
            ' Status and the selected file stay unchanged, and the dialog stays open.
            NorteVo.Globals.bsMessageBox("Please select a workbook file", bsMsgBox.Buttons.bsmbOKOnly, bsMsgBox.MsgBoxStyle.bsmbExclamation, "Validation")
            Exit Sub
        End If

        m_Status = True

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        'Description: When cancel button is clicked, then don't do anything and close this form.

        'Remember to set status of cancel
        m_Status = False

        ' btnCancel is also the form's CancelButton, so Esc runs this too.
        Me.Close()

    End Sub

#End Region

#Region "Helper methods"

    ''' <summary>
    ''' Rebuilds the tree from scratch under one header node. FoldersOnly drops files at every
    ''' level.
    ''' </summary>
    Public Sub LoadTreeFromBSN(ByRef wTree As DevExpress.XtraTreeList.TreeList, ByVal DirTree As BlueSkyDirectoryNode, ByVal FoldersOnly As Boolean, ByVal HeaderNodeName As String)

        'Description:  This will take a BlueSkyDirectoryNode and load it into a TreeListBox.

        Dim TreeParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim TreeNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim DirNode As BlueSkyDirectoryNode


        'Clear the tree
        wTree.Nodes.Clear()

        'Add the ROOT NODE - this is with a named folder such as Customers, or Queries, etc.
        TreeParentNode = wTree.AppendNode(New Object() {HeaderNodeName}, Nothing)
        ' The root keeps the whole directory tree in Tag, so code that casts Tag also works on the
        ' root.
        TreeParentNode.Tag = DirTree
        ' Image indexes follow ImageList16: 0 is the closed folder and 2 is the report icon.
        TreeParentNode.StateImageIndex = 0
        TreeParentNode.Expanded = True

        For Each DirNode In DirTree.Nodes

            If FoldersOnly Then
                If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    'Add this parent node
                    TreeNode = AddTreeNodeFromBSN(wTree, DirNode, TreeParentNode, HeaderNodeName)
                    TreeNode.Expanded = False

                    'Add the child nodes
                    LoadTreeFromBSNRecursively(wTree, TreeNode, DirNode, FoldersOnly, HeaderNodeName)
                End If
            Else
                ' At the top level, a folder is added only if it has child nodes, so empty folders
                ' here are not shown. Files are always added.
                If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.File OrElse DirNode.Nodes.Count > 0 Then
                    'Add this parent node
                    TreeNode = AddTreeNodeFromBSN(wTree, DirNode, TreeParentNode, HeaderNodeName)
                    ' Top-level folders start collapsed. Deeper nodes keep the tree's default.
                    TreeNode.Expanded = False

                    'Add the child nodes
                    LoadTreeFromBSNRecursively(wTree, TreeNode, DirNode, FoldersOnly, HeaderNodeName)
                End If
            End If

        Next

        'Expand the root node
        TreeParentNode.Expanded = True

    End Sub

    ''' <summary>
    ''' Recursion goes one call deeper for each folder level in WorldNode.
    ''' </summary>
    Private Sub LoadTreeFromBSNRecursively(ByRef wTree As DevExpress.XtraTreeList.TreeList, ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal WorldNode As BlueSkyDirectoryNode, ByVal FoldersOnly As Boolean, ByVal HeaderNodeName As String)

        Dim TreeNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim DirNode As BlueSkyDirectoryNode

        For Each DirNode In WorldNode.Nodes

            If FoldersOnly Then
                If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then

                    'Add this parent node
                    TreeNode = AddTreeNodeFromBSN(wTree, DirNode, StartingNode, HeaderNodeName)

                    'Add the child nodes
                    If DirNode.Nodes.Count > 0 Then
                        LoadTreeFromBSNRecursively(wTree, TreeNode, DirNode, FoldersOnly, HeaderNodeName)
                    End If
                End If
            Else
                'Add this parent node
                TreeNode = AddTreeNodeFromBSN(wTree, DirNode, StartingNode, HeaderNodeName)

                'Add the child nodes
                If DirNode.Nodes.Count > 0 Then
                    LoadTreeFromBSNRecursively(wTree, TreeNode, DirNode, FoldersOnly, HeaderNodeName)
                End If
            End If

        Next

    End Sub

    Private Function AddTreeNodeFromBSN(ByRef wTree As DevExpress.XtraTreeList.TreeList, ByVal DirNode As BlueSkyDirectoryNode, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal HeaderNodeName As String) As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim TreeNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
            ' Folders show Name and files show FileName. Both keep the source node in Tag.
            TreeNode = wTree.AppendNode(New Object() {DirNode.Name}, ParentNode)
            TreeNode.Tag = DirNode
            TreeNode.StateImageIndex = 0

        Else
            TreeNode = wTree.AppendNode(New Object() {DirNode.FileName}, ParentNode)
            TreeNode.Tag = DirNode
            TreeNode.StateImageIndex = 2

        End If

        Return TreeNode

    End Function

    ''' <summary>
    ''' Returns Nothing when no node is selected. Otherwise it returns only the first selected node.
    ''' </summary>
    Private Function GetSelectedDirectoryNode() As DevExpress.XtraTreeList.Nodes.TreeListNode

        'Description:  Return the selected directory node.

        Dim TreeNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If Not FilesTree.Selection Is Nothing AndAlso FilesTree.Selection.Count > 0 Then
            If Not FilesTree.Selection.Item(0) Is Nothing Then
                TreeNode = FilesTree.Selection.Item(0)
            End If
        End If

        Return TreeNode

    End Function

#End Region

End Class
