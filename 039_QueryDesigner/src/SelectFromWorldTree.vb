' Shows a folder tree copied from a WorldTreeObject and lets the user pick a field node from it.
' Assigning WorldTreeObject rebuilds the tree control at once, through a recursive copy of each
' model node. OK, or a double-click, accepts the first selected node only if
' BrasaZa.Globals.IsNodeAFieldNode accepts it. The caller reads Status and SelectedNode after the
' form closes.
Imports DevExpress.XtraTreeList.Nodes
Imports NorteVo
Imports NorteVo.bsMsgBox
Imports QueryDesigner.Documents
Imports BrasaZa

Public Class SelectFromWorldTree
    
    Private m_WorldTree As WorldTreeObject
    ''' <summary>
    ''' Result flag for the caller. Load and Cancel set it False, and only an OK with an accepted
    ''' field node sets it True.
    ''' </summary>
    Private m_Status As Boolean

    Private Sub SelectFromWorldTree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        m_Status = False
    End Sub

   Public Property WorldTreeObject() As WorldTreeObject
      Get
         Return m_WorldTree
      End Get
      Set(ByVal Value As WorldTreeObject)
         m_WorldTree = Value
         LoadTreeFromWTO()
      End Set
   End Property


   Public Property Status() As Boolean
      Get
         Return m_Status
      End Get
      Set(ByVal Value As Boolean)
         m_Status = Value
      End Set
   End Property

   ''' <summary>
   ''' Filled by OK. It may hold Nothing after a failed OK, or a stale node after Cancel, so callers
   ''' should check Status first.
   ''' </summary>
   Private m_SelectedNode As TreeListNode
   Public Property SelectedNode() As TreeListNode
      Get
         Return m_SelectedNode
      End Get
      Set(ByVal Value As TreeListNode)
         m_SelectedNode = Value
      End Set
   End Property

#Region " WorldTree Stuff "

        ''' <summary>
        ''' Only top-level model nodes whose text is exactly "Folders" are copied, each with its
        ''' whole subtree, as root nodes; every other top-level node is skipped. Setting Expanded on
        ''' the new root opens one level, and ExpandAll then opens every level.
        ''' </summary>
        Public Sub LoadTreeFromWTO()
            Dim newNode As TreeListNode
            Dim TopLevelNode As WorldTreeNode

            WorldTree.Nodes.Clear()
            ' Lets pending window messages run so the emptied control can repaint before the
            ' rebuild.
            System.Windows.Forms.Application.DoEvents()

            For Each TopLevelNode In m_WorldTree.Nodes
                If TopLevelNode.NodeText = "Folders" Then
                    newNode = AddTreeNodeFromWTO(WorldTree, TopLevelNode, Nothing)
                    newNode.Expanded = True
                    LoadTreeFromWTORecursively(WorldTree, newNode, TopLevelNode)
                End If
            Next

            If WorldTree.Nodes.Count > 0 Then
                WorldTree.ExpandAll()
            End If
        End Sub

    ''' <summary>
    ''' Depth-first copy: each child is appended under StartingNode before its own children, so the
    ''' model's sibling order is kept. The method only recurses into nodes that have children.
    ''' </summary>
    Private Sub LoadTreeFromWTORecursively(ByRef wTree As DevExpress.XtraTreeList.TreeList, ByVal StartingNode As TreeListNode, ByVal WorldNode As WorldTreeNode)
      Dim newNode As TreeListNode
      Dim ChildWorldNode As WorldTreeNode

      For Each ChildWorldNode In WorldNode.Nodes
         newNode = AddTreeNodeFromWTO(wTree, ChildWorldNode, StartingNode)
         If ChildWorldNode.Nodes.Count > 0 Then
            LoadTreeFromWTORecursively(wTree, newNode, ChildWorldNode)
         End If
      Next

    End Sub


   ''' <summary>
   ''' Puts the model text in the first column and copies its tag and image index. A Nothing
   ''' ParentNode makes a root node.
   ''' </summary>
   Private Function AddTreeNodeFromWTO(ByRef wTree As DevExpress.XtraTreeList.TreeList, ByVal WorldNode As WorldTreeNode, ByVal ParentNode As TreeListNode) As TreeListNode
      Dim newNode As TreeListNode

      newNode = wTree.AppendNode(New Object() {WorldNode.NodeText}, ParentNode)
      newNode.Tag = WorldNode.NodeTag
      newNode.StateImageIndex = WorldNode.NodeImageIndex

      Return newNode
   End Function

   ''' <summary>
   ''' Walks the roots in order, depth-first, looking for a node whose first column equals FieldName
   ''' and whose Tag is a String equal to NodeTag. It focuses the first match and stops there. With
   ''' no match, focus is left unchanged.
   ''' </summary>
   Private Sub SelectNodeBasedOnFieldAndTag(ByVal TheTree As DevExpress.XtraTreeList.TreeList, ByVal FieldName As String, ByVal NodeTag As String)
      Dim fieldIsFound As Boolean = False
      Dim Node As TreeListNode

      For Each Node In TheTree.Nodes
         If Node(0) = FieldName Then
            If Not Node.Tag Is Nothing Then
               If TypeOf Node.Tag Is String Then
                  If CType(Node.Tag, String) = NodeTag Then
                     TheTree.FocusedNode = Node
                     fieldIsFound = True
                  End If
               End If
            End If
         End If

         If Not fieldIsFound Then
            If Node.Nodes.Count > 0 Then
               fieldIsFound = SelectNodeBasedOnFieldAndTag(TheTree, FieldName, NodeTag, Node)
            End If
         End If

         If fieldIsFound Then
            Exit Sub
         End If
      Next
   End Sub

   ''' <summary>
   ''' Applies the same test to ParentNode's descendants. It returns True as soon as a node is
   ''' focused, so every caller up the chain stops too.
   ''' </summary>
   Private Function SelectNodeBasedOnFieldAndTag(ByVal TheTree As DevExpress.XtraTreeList.TreeList, ByVal FieldName As String, ByVal NodeTag As String, ByVal ParentNode As TreeListNode) As Boolean
      Dim fieldIsFound As Boolean = False
      Dim Node As TreeListNode

      For Each Node In ParentNode.Nodes
         If Node(0) = FieldName Then
            If Not Node.Tag Is Nothing Then
               If TypeOf Node.Tag Is String Then
                  If CType(Node.Tag, String) = NodeTag Then
                     TheTree.FocusedNode = Node
                     fieldIsFound = True
                  End If
               End If
            End If
         End If

         If Not fieldIsFound Then
            If Node.Nodes.Count > 0 Then
               fieldIsFound = SelectNodeBasedOnFieldAndTag(TheTree, FieldName, NodeTag, Node)
            End If
         End If

         If fieldIsFound Then
            Exit For
         End If
      Next

      Return fieldIsFound
   End Function

   ''' <summary>
   ''' Checks only the first selected node. No selection, or a node that IsNodeAFieldNode rejects,
   ''' gives Nothing.
   ''' </summary>
   Private Function GetSelectedNode() As TreeListNode
      Dim SelNode As TreeListNode = Nothing

      If Not WorldTree.Selection Is Nothing AndAlso WorldTree.Selection.Count > 0 Then
         If Not WorldTree.Selection.Item(0) Is Nothing Then
            SelNode = WorldTree.Selection.Item(0)
            If Not BrasaZa.Globals.IsNodeAFieldNode(SelNode) Then
               SelNode = Nothing
            End If
         End If
      End If

      Return SelNode
   End Function

#End Region


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' When nothing valid is chosen, the form stays open with Status unchanged so the user can
        ' retry.
        m_SelectedNode = GetSelectedNode()

        If m_SelectedNode Is Nothing Then
            bsMessageBox("Please select a field to sort by...", Buttons.OK, MsgBoxStyle.Information, "Information")
        Else
            m_Status = True
            Me.Close()
        End If

    End Sub

        Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
            m_Status = False
            Me.Close()
        End Sub

        ''' <summary>
        ''' A double-click runs the same check as OK, so the form closes only on an accepted field
        ''' node.
        ''' </summary>
        Private Sub WorldTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorldTree.DoubleClick
            btnOK_Click(sender, e)
        End Sub

End Class
