' Extends TreeView with multi-selection by keeping a list of chosen nodes in m_coll, in addition
' to the control's single SelectedNode, and marking each listed node with the system highlight
' colors. OnBeforeSelect records the Shift anchor, or on Ctrl+click of a listed node cancels the
' change and drops that node. OnAfterSelect then adds the node (Ctrl), adds a range from the
' anchor (Shift) or replaces the list (plain click), and can also add all descendants. Each batch
' of changes runs between FreezePainting True and False, which suspends redraw with a nested
' count.
Option Strict On
Option Explicit On 

Public Class CRMultiSelectTreeView : Inherits TreeView

#Region "Private member variables"
  Protected m_coll As ArrayList
  ' The most recently selected node
  Protected m_lastNode As TreeNode
  ' The first selected node to show in multi-selection to show shift+click selection
  Protected m_firstNode As TreeNode
  Dim m_SelectAllChildNodesOnSelection As Boolean
  Const WM_SETREDRAW As Integer = 11
  ''' <summary>
  ''' Maps a control's hash code to its PaintFrozenCount; the entry is removed once the count drops
  ''' back to zero.
  ''' </summary>
  Private mPaintFrozenHT As New Hashtable

  Private Declare Function SendMessageAPI Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
#End Region

#Region "Constructors"
  Public Sub New(ByVal Container As System.ComponentModel.IContainer)
    ' MyClass.New runs the parameterless constructor first, so InitializeComponent has run before
    ' the control joins the container; the list is then created anew.
    MyClass.New()
    Container.Add(Me)
    ' Initialise the list of selected nodes
    m_coll = New ArrayList()
    m_SelectAllChildNodesOnSelection = False
  End Sub
  Public Sub New()
    MyBase.New()
    ' It is required for the Windows.Forms Form Designer
    InitializeComponent()
    ' Initialise the list of selected nodes
    m_coll = New ArrayList()
    m_SelectAllChildNodesOnSelection = False
  End Sub

  ' List of selected nodes
  Public Property SelectedNodes() As ArrayList
    Get
      Return m_coll
    End Get
    Set(ByVal Value As ArrayList)
      ' Replacing the list does not repaint anything: nodes of the old list keep their highlight
      ' colors until RefreshSelectedNodes or a later paint runs.
      m_coll = Value
    End Set
  End Property
  ''' <summary>
  ''' When True, OnAfterSelect adds every descendant of each listed node after handling the click.
  ''' </summary>
  Public Property SelectAllChildNodesOnSelection() As Boolean
    Get
      Return m_SelectAllChildNodesOnSelection
    End Get
    Set(ByVal Value As Boolean)
      m_SelectAllChildNodesOnSelection = Value
    End Set
  End Property
  ' Repaints the nodes in the list of selected nodes
  Public Sub RefreshSelectedNodes()
    ' Unpainting and then repainting the same list leaves exactly the listed nodes highlighted.
    ' Errors are swallowed, and Finally always releases the freeze so the redraw count stays
    ' balanced.
    Try
      FreezePainting(Me) = True
      Me.removePaintFromNodes()
      Me.paintSelectedNodes()
    Catch
    Finally
      FreezePainting(Me) = False
    End Try
  End Sub
#End Region

#Region "Overridden methods"
  Protected Overloads Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
    MyBase.OnMouseDown(e)
    ' ModifierKeys is compared for equality, so Ctrl and Shift held together count as neither and
    ' the click acts as a plain one.
    Dim ctrl As Boolean = (Control.ModifierKeys = Keys.Control)
    Dim shft As Boolean = (Control.ModifierKeys = Keys.Shift)
    Dim nd As TreeNode
    Dim loc As New Point(e.X, e.Y)
    nd = Me.GetNodeAt(loc)
    If Not (nd Is Nothing) AndAlso Not (ctrl) And Not (shft) Then
      ' Only when exactly one node is listed, or a left click lands on the node already selected,
      ' does a plain click replace it here; otherwise the list is reset in OnAfterSelect.
      If Not Me.m_coll Is Nothing AndAlso (Me.m_coll.Count = 1 OrElse (nd Is Me.SelectedNode AndAlso e.Button = MouseButtons.Left)) Then
        ' Example: three nodes are listed and the user left-clicks the one that is already
        ' SelectedNode; the list shrinks to that node alone and it is repainted.
        Me.SelectedNode = nd
        Me.removePaintFromNodes()
        Me.m_coll.Clear()
        Me.m_coll.Add(nd)
        Me.RefreshSelectedNodes()
      End If
    End If
  End Sub
  ''' <summary>
  ''' Setting e.Cancel keeps the current SelectedNode and stops OnAfterSelect from running, so a
  ''' Ctrl+click on a listed node only removes that node.
  ''' </summary>
  Protected Overloads Overrides Sub OnBeforeSelect(ByVal e _
   As System.Windows.Forms.TreeViewCancelEventArgs)
    MyBase.OnBeforeSelect(e)
    Dim ctrl As Boolean = (Control.ModifierKeys = Keys.Control)
    Dim shft As Boolean = (Control.ModifierKeys = Keys.Shift)
    ' If the node is already selected, remove it from the list
    ' Otherwise continue as expected
    Try
      FreezePainting(Me) = True
      If (ctrl) AndAlso Me.m_coll.Contains(e.Node) Then
        e.Cancel = True
        Me.m_coll.Remove(e.Node)
        removePaintFromNode(e.Node)      ' Remove node highlight
        paintSelectedNodes()             ' Repaint other nodes inc nodes in m_coll
      Else
        ' Record this as the most recently selected node
        Me.m_lastNode = e.Node
        ' Record the first selected node of this series
        ' if not multiselecting with shift
        If Not shft Then Me.m_firstNode = e.Node
      End If
    Catch ex As Exception
      Throw ex
    Finally
      FreezePainting(Me) = False
    End Try
  End Sub
  Protected Overrides Sub OnAfterSelect(ByVal e As System.Windows.Forms.TreeViewEventArgs)
    MyBase.OnAfterSelect(e)
    Dim ctrl As Boolean = (Control.ModifierKeys = Keys.Control)
    Dim shft As Boolean = (Control.ModifierKeys = Keys.Shift)
    Dim childAL As ArrayList
    Try
      FreezePainting(Me) = True
      ' Ctrl: a new node is added. A listed node that is the anchor stays listed, and any other
      ' listed node is toggled off.
      If ctrl Then
        ' Select this node too
        If Not Me.m_coll.Contains(e.Node) Then
          Me.m_coll.Add(e.Node)
          paintSelectedNodes()
        ElseIf e.Node Is m_firstNode Then
          ' don't do anything here since the node we
          ' are trying to select is the one that will be used
          ' as a starting point last
        Else
          ' toggle unselection of the node
          Me.m_coll.Remove(e.Node)
          removePaintFromNode(e.Node)
          paintSelectedNodes()
        End If
      ElseIf shft Then
        ' Shift: nodes are queued first, and only those not already listed, so this step adds no
        ' repeats.
        Dim toColl As New Queue()
        Dim fromNode As TreeNode = Me.m_firstNode
        Dim toNode As TreeNode = e.Node
        If fromNode Is Nothing Then fromNode = toNode
        ' isParent is also True for the same node. When one end is an ancestor of the other, the
        ' ends are swapped if needed so that fromNode is the ancestor.
        Dim zentaVioParent As Boolean = isParent(fromNode, toNode)
        If Not zentaVioParent Then
          zentaVioParent = isParent(toNode, fromNode)
          If zentaVioParent Then
            Dim tmp As TreeNode = fromNode
            fromNode = toNode
            toNode = tmp
          End If
        End If
        If zentaVioParent Then
          Dim n As TreeNode = toNode
          ' Walks up from the lower node through fromNode. Example: with anchor A, a click on its
          ' grandchild C under B queues C, B, A. For a root fromNode the Parent is Nothing, so the
          ' loop stops after the root.
          Do Until n Is fromNode.Parent
            If Not Me.m_coll.Contains(n) Then
              toColl.Enqueue(n)
            End If
            n = n.Parent
          Loop
        Else
          ' multiselect the other nodes at this level
          If fromNode.Parent Is Nothing AndAlso _
            toNode.Parent Is Nothing Then
            ' do whatever is after Else here
          ElseIf Not fromNode.Parent Is Nothing AndAlso _
           fromNode.Parent.Nodes.Contains(toNode) Then
          Else
            ' Nodes under different parents get no range: only the two ends are queued and the
            ' sibling walk is skipped.
            If Not Me.m_coll.Contains(fromNode) Then
              toColl.Enqueue(fromNode)
            End If
            If Not Me.m_coll.Contains(toNode) Then
              toColl.Enqueue(toNode)
            End If
            GoTo multiSelectDone
          End If
          ' Both ends here are siblings or both roots, so Index gives their positions. Example:
          ' indexes 5 and 2 are swapped, and nodes 2, 3, 4 and 5 are walked by NextNode.
          Dim startIndex As Integer = fromNode.Index
          Dim endIndex As Integer = toNode.Index
          If endIndex < startIndex Then
            Dim tmp As TreeNode = fromNode
            fromNode = toNode
            toNode = tmp
            startIndex = fromNode.Index
            endIndex = toNode.Index
          End If
          Dim n As TreeNode = fromNode
          Do Until startIndex > endIndex
            If Not Me.m_coll.Contains(n) Then
              toColl.Enqueue(n)
            End If
            n = n.NextNode
            startIndex += 1
          Loop
        End If
multiSelectDone:
        Me.m_coll.AddRange(toColl)
        paintSelectedNodes()
        ' The clicked node becomes the new anchor, because OnBeforeSelect leaves the anchor alone
        ' while Shift is held.
        Me.m_firstNode = e.Node
      Else
        ' didn't press control key, so do the usual single select thing
        If Not m_coll Is Nothing AndAlso m_coll.Count > 0 Then
          Me.removePaintFromNodes()
          Me.m_coll.Clear()
        End If
        Me.m_coll.Add(e.Node)
      End If
      ' Descendants are gathered into a separate list and added after the loop, because adding to
      ' m_coll while For Each enumerates it would throw.
      If (Me.m_SelectAllChildNodesOnSelection) Then
        Dim chld As TreeNode
        Dim unselectedChildNodes As New ArrayList
        childAL = New ArrayList
        For Each tn As TreeNode In Me.m_coll
          ' childAL is reused for each node and GetAllChildNodesRecursively only appends, so it
          ' must be cleared first.
          childAL.Clear()
          If Not tn.Nodes Is Nothing Then
            GetAllChildNodesRecursively(tn, childAL)
            For Each chld In childAL
              If Not Me.m_coll.Contains(chld) Then
                unselectedChildNodes.Add(chld)
              End If
            Next
          End If
        Next

        Me.m_coll.AddRange(unselectedChildNodes)
        Me.paintSelectedNodes()
      End If
    Catch ex As Exception
      Throw ex
    Finally
      FreezePainting(Me) = False
    End Try
  End Sub
#End Region

  ''' <summary>
  ''' Appends every descendant in depth-first order, each node before its children. It does not
  ''' clear al, and ByRef lets it create a list when given Nothing.
  ''' </summary>
  Public Sub GetAllChildNodesRecursively(ByVal ParentNode As TreeNode, ByRef al As ArrayList)
    If al Is Nothing Then al = New ArrayList
    Dim tn As TreeNode
    For Each tn In ParentNode.Nodes
      al.Add(tn)
      GetAllChildNodesRecursively(tn, al)
    Next
  End Sub
  ''' <summary>
  ''' Lists every descendant of ParentNode not yet listed, but not ParentNode itself, then paints
  ''' the whole list under one freeze.
  ''' </summary>
  Public Sub SelectAllChildNodes(ByVal ParentNode As TreeNode)
    Try
      FreezePainting(Me) = True
      Me.SelectAllChildNodesRecursively(ParentNode)
      Me.paintSelectedNodes()
    Catch ex As Exception
      Throw ex
    Finally
      FreezePainting(Me) = False
    End Try
  End Sub
  Private Sub SelectAllChildNodesRecursively(ByVal ParentNode As TreeNode)
    Dim tn As TreeNode
    For Each tn In ParentNode.Nodes
      If Not m_coll.Contains(tn) Then m_coll.Add(tn)
      SelectAllChildNodesRecursively(tn)
    Next
  End Sub
  ''' <summary>
  ''' Same walk as GetAllChildNodesRecursively, but appends only descendants that are in the
  ''' selection list.
  ''' </summary>
  Public Sub GetSelectedChildNodesRecursively(ByVal ParentNode As TreeNode, ByRef al As ArrayList)
    If al Is Nothing Then al = New ArrayList
    Dim tn As TreeNode
    For Each tn In ParentNode.Nodes
      If Me.m_coll.Contains(tn) Then
        al.Add(tn)
      End If
      GetSelectedChildNodesRecursively(tn, al)
    Next
  End Sub

  ''' <summary>
  ''' Appends descendants that have no child nodes; ParentNode itself is never added, even when it
  ''' is a leaf.
  ''' </summary>
  Public Sub GetNodesWithNoChildren(ByVal ParentNode As TreeNode, ByRef al As ArrayList)
    If al Is Nothing Then al = New ArrayList
    Dim tn As TreeNode
    For Each tn In ParentNode.Nodes
      If Not tn.Nodes Is Nothing Then
        If tn.Nodes.Count = 0 Then
          al.Add(tn)
        End If
      Else
        al.Add(tn)
      End If
      GetNodesWithNoChildren(tn, al)
    Next
  End Sub
  ''' <summary>
  ''' Adds to count rather than resetting it, so callers start it at zero. Example: children X
  ''' (holding Y) and Z add 2, one for Y and one for Z.
  ''' </summary>
  Public Sub CountNodesWithNoChildren(ByVal ParentNode As TreeNode, ByRef count As Integer)
    Dim tn As TreeNode
    For Each tn In ParentNode.Nodes
      If Not tn.Nodes Is Nothing Then
        If tn.Nodes.Count = 0 Then
          count += 1
        End If
      Else
        count += 1
      End If
      CountNodesWithNoChildren(tn, count)
    Next
  End Sub
  ''' <summary>
  ''' Like CountNodesWithNoChildren, but a leaf counts only if it is listed.
  ''' </summary>
  Public Sub CountSelectedNodesWithNoChildren(ByVal ParentNode As TreeNode, ByRef count As Integer)
    Dim tn As TreeNode
    For Each tn In ParentNode.Nodes
      If Not tn.Nodes Is Nothing Then
        If tn.Nodes.Count = 0 AndAlso Me.m_coll.Contains(tn) Then
          count += 1
        End If
      ElseIf Me.m_coll.Contains(tn) Then
        count += 1
      End If
      CountSelectedNodesWithNoChildren(tn, count)
    Next
  End Sub
  ''' <summary>
  ''' Counts listed descendants at any depth, adding to the caller's count.
  ''' </summary>
  Public Sub CountSelectedChildNodes(ByVal ParentNode As TreeNode, ByRef count As Integer)
    Dim tn As TreeNode
    For Each tn In ParentNode.Nodes
      If Me.m_coll.Contains(tn) Then
        count += 1
      End If
      CountSelectedChildNodes(tn, count)
    Next
  End Sub
  ''' <summary>
  ''' Joins the texts of the unbroken chain of listed ancestors, top first, each followed by a
  ''' backslash; the node's own text is left out. Example: for C under B under A with A and B
  ''' listed, the result is "A\B\". If only A is listed, the result is "" because the unlisted B
  ''' stops the walk.
  ''' </summary>
  Public Function BuildSelectedParentPath(ByVal node As TreeNode) As String
    Dim path As String = ""
    Dim pNode As TreeNode = node
    Do While Not pNode.Parent Is Nothing
      If Me.m_coll.Contains(pNode.Parent) Then
        path = pNode.Parent.Text & "\" & path
      Else
        Exit Do
      End If
      pNode = pNode.Parent
    Loop
    Return path
  End Function
  ''' <summary>
  ''' Counts all descendants at any depth, adding to count.
  ''' </summary>
  Public Sub CountChildNodes(ByVal ParentNode As TreeNode, ByRef count As Integer)
    Dim tn As TreeNode
    For Each tn In ParentNode.Nodes
      count += 1
      CountChildNodes(tn, count)
    Next
  End Sub

#Region "Private member support functions"
  ''' <summary>
  ''' True when both are the same node or when parentNode is found on childNode's Parent chain up to
  ''' the root.
  ''' </summary>
  Protected Function isParent(ByVal parentNode As TreeNode, ByVal childNode _
 As TreeNode) As Boolean
    If parentNode Is childNode Then Return True
    Dim p As TreeNode = childNode
    Dim _isParent = False
    While Not _isParent AndAlso Not p Is Nothing
      p = p.Parent
      _isParent = (p Is parentNode)
    End While
    Return _isParent
  End Function
  ' Paint method to update the Back Color and Fore Color of the nodes in the list of selected nodes
  Protected Sub paintSelectedNodes()
    Try
      Dim n As TreeNode
      For Each n In m_coll
        n.BackColor = SystemColors.Highlight
        n.ForeColor = SystemColors.HighlightText
      Next n
    Catch ex As Exception
      Throw ex
    Finally
    End Try
  End Sub
  ' Removes the paint from all the selected nodes
  Protected Sub removePaintFromNodes()
    ' Restores the control's own colors on every listed node but leaves the list unchanged;
    ' callers clear it afterwards.
    Dim n1 As Color = Me.BackColor
    Dim n2 As Color = Me.ForeColor
    If m_coll.Count = 0 Then Exit Sub
    Dim n As TreeNode = DirectCast(m_coll(0), TreeNode)
    Try
      Dim nnn As TreeNode
      For Each nnn In m_coll
        nnn.BackColor = n1
        nnn.ForeColor = n2
      Next nnn
    Catch ex As Exception
      Throw ex
    Finally
    End Try
  End Sub
  ' Removes the paint from the node 
  Protected Sub removePaintFromNode(ByVal node As TreeNode)
    Dim n1 As Color = Me.BackColor
    Dim n2 As Color = Me.ForeColor
    Try
      node.BackColor = n1
      node.ForeColor = n2
    Catch ex As Exception
      Throw ex
    Finally
    End Try
  End Sub
#End Region

#Region "Paint freezing"
  ' Suspends redrawing of a control while it is set, counting nested requests
  Public Property FreezePainting(ByVal vControl As Control) As Boolean
    Get
      ' True while at least one counted freeze request is outstanding for the control.
      If Not mPaintFrozenHT.ContainsKey(vControl.GetHashCode()) Then
        Return False
      Else
        Return DirectCast(mPaintFrozenHT(vControl.GetHashCode()), PaintFrozenCount).Count > 0
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not mPaintFrozenHT.ContainsKey(vControl.GetHashCode()) Then
        mPaintFrozenHT(vControl.GetHashCode()) = New PaintFrozenCount
      End If
      Dim pfc As PaintFrozenCount = DirectCast(mPaintFrozenHT(vControl.GetHashCode()), PaintFrozenCount)
      ' A True counts only when the control has a handle and is visible, and the first counted
      ' True sends WM_SETREDRAW with 0 to stop redrawing. Each False lowers the count; at zero,
      ' redraw is switched back on, the control and its children are invalidated and the entry is
      ' removed. Example: two nested True calls give 2, the first False leaves the count at 1, and
      ' the second redraws.
      If Value And vControl.IsHandleCreated And vControl.Visible Then
        If pfc.Count = 0 Then
          SendMessageAPI(vControl.Handle.ToInt32(), WM_SETREDRAW, 0, 0)
        End If
        pfc.Count += 1
      End If
      If Not Value Then
        If pfc.Count <> 0 Then
          pfc.Count -= 1
          If pfc.Count = 0 Then
            SendMessageAPI(vControl.Handle.ToInt32(), WM_SETREDRAW, 1, 0)
            vControl.Invalidate(True)
            mPaintFrozenHT.Remove(vControl.GetHashCode())
          End If
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' A class rather than an Integer, so the Count read from the Hashtable can be changed in place
  ''' without storing it back.
  ''' </summary>
  Private Class PaintFrozenCount
    Public Count As Integer
  End Class
#End Region

End Class
