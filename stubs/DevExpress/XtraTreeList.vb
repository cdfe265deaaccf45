' Stand-in for DevExpress.XtraTreeList (no registry serves DevExpress): the tree list is a TreeView whose nodes
' hold one value per column; it holds and returns its nodes, shows the first column's value as the node text
' and the state image as the node image.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Namespace DevExpress.XtraTreeList
    Public Class TreeListOptionsBehavior
        Public Property DragNodes As Boolean
        Public Property Editable As Boolean = True
        Public Property ImmediateEditor As Boolean = True
        Public Property AllowIncrementalSearch As Boolean
        Public Property KeepSelectedOnClick As Boolean
        Public Property PopulateServiceColumns As Boolean
        Public Property ResizeNodes As Boolean = True
        Public Property ShowToolTips As Boolean = True
        Public Property UseTabKey As Boolean
        Public Property AutoFocusNewNode As Boolean
        Public Property EnterMovesNextColumn As Boolean
        Public Property ExpandNodeOnDrag As Boolean = True
        Public Property ExpandNodesOnIncrementalSearch As Boolean
    End Class
    Public Class TreeListOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
    End Class
    Public Class TreeListOptionsSelection
        Public Property InvertSelection As Boolean
        ''' <summary>The tree here selects one node at a time (the focused one).</summary>
        Public Property MultiSelect As Boolean
    End Class
    Public Class TreeListOptionsView
        Friend Tree As TreeList
        Public Property ShowColumns As Boolean = True

        ''' <summary>Shows a check box before each node (its CheckState).</summary>
        Public Property ShowCheckBoxes As Boolean
            Get
                Return Tree.CheckBoxes
            End Get
            Set(value As Boolean)
                Tree.CheckBoxes = value
            End Set
        End Property
        Public Property ShowFocusedFrame As Boolean = True
        Public Property ShowHorzLines As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ShowVertLines As Boolean = True
    End Class

    Public Class FocusedNodeChangedEventArgs
        Inherits EventArgs
        Public Sub New(node As TreeListNode)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As TreeListNode
    End Class

    Public Delegate Sub FocusedNodeChangedEventHandler(sender As Object, e As FocusedNodeChangedEventArgs)

    Public Enum HitInfoType
        None
        Cell
    End Enum

    Public Class TreeListHitInfo
        Public Property Node As TreeListNode
        Public Property Column As TreeListColumn
        Public Property HitInfoType As HitInfoType = HitInfoType.None
    End Class

    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(node As TreeListNode, column As TreeListColumn, value As Object)
            Me.Node = node
            Me.Column = column
            Me.Value = value
        End Sub
        Public ReadOnly Property Node As TreeListNode
        Public ReadOnly Property Column As TreeListColumn
        Public ReadOnly Property Value As Object
    End Class

    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)

    ''' <summary>Drawing of a part of a node (raised by a custom-drawn tree; the tree here is drawn by Windows Forms).</summary>
    Public Class CustomDrawEventArgs
        Inherits EventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle)
            Me.Graphics = graphics
            Me.Bounds = bounds
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public Property Handled As Boolean
    End Class

    Public Class CustomDrawNodeEventArgs
        Inherits CustomDrawEventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle, node As TreeListNode)
            MyBase.New(graphics, bounds)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As TreeListNode
    End Class

    Public Class CustomDrawNodeCheckBoxEventArgs
        Inherits CustomDrawNodeEventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle, node As TreeListNode)
            MyBase.New(graphics, bounds, node)
        End Sub
    End Class

    Public Delegate Sub CustomDrawNodeCheckBoxEventHandler(sender As Object, e As CustomDrawNodeCheckBoxEventArgs)

    Public Class CustomDrawNodeImagesEventArgs
        Inherits CustomDrawNodeEventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle, node As TreeListNode)
            MyBase.New(graphics, bounds, node)
        End Sub
    End Class

    Public Delegate Sub CustomDrawNodeImagesEventHandler(sender As Object, e As CustomDrawNodeImagesEventArgs)

    Public Class TreeListCellToolTipInfo
        Public Sub New(node As TreeListNode, column As TreeListColumn, obj As Object)
            Me.Node = node
            Me.Column = column
            Me.Object = obj
        End Sub
        Public ReadOnly Property Node As TreeListNode
        Public ReadOnly Property Column As TreeListColumn
        Public ReadOnly Property [Object] As Object

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o As TreeListCellToolTipInfo = TryCast(obj, TreeListCellToolTipInfo)
            Return o IsNot Nothing AndAlso o.Node Is Node AndAlso o.Column Is Column
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return If(Node Is Nothing, 0, Node.GetHashCode())
        End Function
    End Class

    ''' <summary>The selected nodes: the focused node, if any.</summary>
    Public Class TreeListMultiSelection
        Private ReadOnly m_Tree As TreeList
        Friend Sub New(tree As TreeList)
            m_Tree = tree
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return If(m_Tree.FocusedNode Is Nothing, 0, 1)
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As TreeListNode
            Get
                Return If(index = 0, m_Tree.FocusedNode, Nothing)
            End Get
        End Property
        Public Sub Clear()
            m_Tree.FocusedNode = Nothing
        End Sub
    End Class

    ''' <summary>The first column's values are the node texts; with OptionsBehavior.Editable the user edits them in place
    ''' (ValidatingEditor, then CellValueChanged).</summary>
    Public Class TreeList
        Inherits TreeView
        Implements ISupportInitialize
        Private m_NextId As Integer
        Private m_ToolTipController As ToolTipController
        Public Event FocusedNodeChanged As FocusedNodeChangedEventHandler
        Public Event SelectionChanged As EventHandler
        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event ValidatingEditor As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventHandler
        Public Event CustomDrawNodeCheckBox As CustomDrawNodeCheckBoxEventHandler
        Public Event CustomDrawNodeImages As CustomDrawNodeImagesEventHandler
        Public ReadOnly Property RepositoryItems As New DevExpress.XtraEditors.Repository.RepositoryItemCollection
        Public Property SelectImageList As Object
        Public ReadOnly Property ViewInfo As New ViewInfo.TreeListViewInfo

        Public Sub New()
            HideSelection = False
            LabelEdit = True
            Selection = New TreeListMultiSelection(Me)
            OptionsView.Tree = Me
        End Sub

        Public Property RowHeight As Integer
            Get
                Return ItemHeight
            End Get
            Set(value As Integer)
                ItemHeight = value
            End Set
        End Property

        ''' <summary>The column being edited: the first (the one the tree shows).</summary>
        Public ReadOnly Property FocusedColumn As TreeListColumn
            Get
                Return If(Columns.Count > 0, Columns(0), Nothing)
            End Get
        End Property

        Protected Overrides Sub OnBeforeLabelEdit(e As NodeLabelEditEventArgs)
            MyBase.OnBeforeLabelEdit(e)
            If Not OptionsBehavior.Editable OrElse (FocusedColumn IsNot Nothing AndAlso Not FocusedColumn.OptionsColumn.AllowEdit) Then e.CancelEdit = True
        End Sub

        Protected Overrides Sub OnAfterLabelEdit(e As NodeLabelEditEventArgs)
            MyBase.OnAfterLabelEdit(e)
            Dim node As TreeListNode = TryCast(e.Node, TreeListNode)
            If e.Label Is Nothing OrElse node Is Nothing Then Return
            e.CancelEdit = True
            Dim v As New DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs(e.Label)
            RaiseEvent ValidatingEditor(Me, v)
            If Not v.Valid Then Return
            node(0) = v.Value
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(node, FocusedColumn, v.Value))
        End Sub

        ''' <summary>With OptionsBehavior.DragNodes a node dragged with the mouse is dragged as itself (the TreeListNode).</summary>
        Protected Overrides Sub OnItemDrag(e As ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            If OptionsBehavior.DragNodes AndAlso TypeOf e.Item Is TreeListNode Then
                SelectedNode = DirectCast(e.Item, TreeListNode)
                DoDragDrop(e.Item, DragDropEffects.Copy Or DragDropEffects.Move)
            End If
        End Sub

        ''' <summary>Ends an edit in progress and keeps its text.</summary>
        Public Sub PostEditor()
            If SelectedNode IsNot Nothing AndAlso SelectedNode.IsEditing Then SelectedNode.EndEdit(False)
        End Sub

        Public Sub EndCurrentEdit()
            PostEditor()
        End Sub

        Public ReadOnly Property Columns As New TreeListColumnCollection
        Public ReadOnly Property Appearance As New ViewAppearances
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property OptionsBehavior As New TreeListOptionsBehavior
        Public ReadOnly Property OptionsMenu As New TreeListOptionsMenu
        Public ReadOnly Property OptionsSelection As New TreeListOptionsSelection
        Public ReadOnly Property OptionsView As New TreeListOptionsView
        Public ReadOnly Property Selection As TreeListMultiSelection

        Public Shadows ReadOnly Property Nodes As TreeListNodes
            Get
                Return New TreeListNodes(MyBase.Nodes)
            End Get
        End Property

        ''' <summary>The node images; a node's StateImageIndex picks one.</summary>
        Public Property StateImageList As Object
            Get
                Return ImageList
            End Get
            Set(value As Object)
                ImageList = TryCast(value, ImageList)
            End Set
        End Property

        Public Property ToolTipController As ToolTipController
            Get
                Return m_ToolTipController
            End Get
            Set(value As ToolTipController)
                If m_ToolTipController IsNot Nothing Then m_ToolTipController.Detach(Me)
                m_ToolTipController = value
                If value IsNot Nothing Then value.Attach(Me)
            End Set
        End Property

        ''' <summary>As the tree list has it, the first node is the focused one until another is focused.</summary>
        Public Property FocusedNode As TreeListNode
            Get
                If SelectedNode Is Nothing AndAlso MyBase.Nodes.Count > 0 Then Return TryCast(MyBase.Nodes(0), TreeListNode)
                Return TryCast(SelectedNode, TreeListNode)
            End Get
            Set(value As TreeListNode)
                SelectedNode = value
            End Set
        End Property

        Public Sub SetFocusedNode(node As TreeListNode)
            FocusedNode = node
        End Sub

        Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            RaiseEvent FocusedNodeChanged(Me, New FocusedNodeChangedEventArgs(TryCast(e.Node, TreeListNode)))
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            RaiseEvent AfterFocusNode(Me, New NodeEventArgs(TryCast(e.Node, TreeListNode)))
        End Sub

        ''' <summary>Adds a node holding one value per column under parentNode (a TreeListNode, the Id of one, or Nothing
        ''' or -1 for the root). Ids count from 0 in the order the nodes were added.</summary>
        Public Function AppendNode(nodeData As Object, parentNode As Object) As TreeListNode
            Dim node As New TreeListNode(m_NextId, Me, TryCast(nodeData, Object()))
            m_NextId += 1
            Dim parent As TreeListNode = If(TypeOf parentNode Is Integer, FindById(MyBase.Nodes, CInt(parentNode)), TryCast(parentNode, TreeListNode))
            If parent Is Nothing Then
                MyBase.Nodes.Add(node)
            Else
                parent.BaseNodes.Add(node)
            End If
            Return node
        End Function

        Friend Function ColumnIndex(column As Object) As Integer
            If TypeOf column Is TreeListColumn Then Return Columns.IndexOf(DirectCast(column, TreeListColumn))
            If TypeOf column Is String Then
                For i As Integer = 0 To Columns.Count - 1
                    If String.Equals(Columns(i).FieldName, CStr(column), StringComparison.OrdinalIgnoreCase) OrElse
                       String.Equals(Columns(i).Name, CStr(column), StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Return -1
            End If
            Return CInt(column)
        End Function

        ''' <summary>The first node, searched depth first, whose value in the column fieldName equals value.</summary>
        Public Function FindNodeByFieldValue(fieldName As String, value As Object) As TreeListNode
            Return FindIn(MyBase.Nodes, ColumnIndex(fieldName), value)
        End Function

        Private Function FindIn(nodes As TreeNodeCollection, col As Integer, value As Object) As TreeListNode
            For Each n As TreeListNode In nodes
                If Object.Equals(n(col), value) Then Return n
                Dim f As TreeListNode = FindIn(n.BaseNodes, col, value)
                If f IsNot Nothing Then Return f
            Next
            Return Nothing
        End Function

        Public Function CalcHitInfo(pt As Point) As TreeListHitInfo
            Dim info As New TreeListHitInfo With {.Node = TryCast(GetNodeAt(pt), TreeListNode)}
            If Columns.Count > 0 Then info.Column = Columns(0)
            If info.Node IsNot Nothing Then info.HitInfoType = HitInfoType.Cell
            Return info
        End Function

        Public Function GetNodeIndex(node As TreeListNode) As Integer
            Return node.Index
        End Function

        Public Sub SetNodeIndex(node As TreeListNode, index As Integer)
            Dim owner As TreeNodeCollection = If(node.Parent Is Nothing, MyBase.Nodes, node.Parent.Nodes)
            If owner.IndexOf(node) = index Then Return
            node.Remove()
            owner.Insert(Math.Min(Math.Max(index, 0), owner.Count), node)
        End Sub

        Public Sub MoveNode(node As TreeListNode, destinationNode As TreeListNode, Optional modifySource As Boolean = True)
            node.Remove()
            If destinationNode Is Nothing Then
                MyBase.Nodes.Add(node)
            Else
                destinationNode.BaseNodes.Add(node)
            End If
        End Sub

        Public Sub BeginSort()
        End Sub

        ''' <summary>Sorts the nodes by the column that has a sort order, if any.</summary>
        Public Sub EndSort()
            For i As Integer = 0 To Columns.Count - 1
                If Columns(i).SortOrder <> SortOrder.None Then
                    TreeViewNodeSorter = New NodeComparer(i, Columns(i).SortOrder = SortOrder.Descending)
                    Sort()
                    Exit For
                End If
            Next
        End Sub

        Private Class NodeComparer
            Implements IComparer
            Private ReadOnly m_Col As Integer
            Private ReadOnly m_Desc As Boolean
            Public Sub New(col As Integer, desc As Boolean)
                m_Col = col
                m_Desc = desc
            End Sub
            Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
                Dim r As Integer = String.Compare(CStr(DirectCast(x, TreeListNode)(m_Col) & ""), CStr(DirectCast(y, TreeListNode)(m_Col) & ""), StringComparison.CurrentCultureIgnoreCase)
                Return If(m_Desc, -r, r)
            End Function
        End Class

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Event AfterFocusNode As NodeEventHandler

        Public Property TreeLevelWidth As Integer
            Get
                Return Indent
            End Get
            Set(value As Integer)
                Indent = value
            End Set
        End Property

        Public Sub BeginUnboundLoad()
            BeginUpdate()
        End Sub
        Public Sub EndUnboundLoad()
            EndUpdate()
        End Sub

        ''' <summary>Adds a node under the node whose Id is parentNodeId (-1: the root) with the images given.</summary>
        Public Function AppendNode(nodeData As Object, parentNodeId As Integer, imageIndex As Integer, selectImageIndex As Integer, stateImageIndex As Integer) As TreeListNode
            Dim node As TreeListNode = AppendNode(nodeData, parentNodeId)
            node.ImageIndex = imageIndex
            node.SelectedImageIndex = selectImageIndex
            If stateImageIndex >= 0 Then node.StateImageIndex = stateImageIndex
            Return node
        End Function

        Private Function FindById(nodes As TreeNodeCollection, id As Integer) As TreeListNode
            For Each n As TreeListNode In nodes
                If n.Id = id Then Return n
                Dim f As TreeListNode = FindById(n.BaseNodes, id)
                If f IsNot Nothing Then Return f
            Next
            Return Nothing
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Nodes
    Public Class TreeListNodes
        Implements IEnumerable
        Private ReadOnly m_Nodes As TreeNodeCollection
        Friend Sub New(nodes As TreeNodeCollection)
            m_Nodes = nodes
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return m_Nodes.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As TreeListNode
            Get
                Return DirectCast(m_Nodes(index), TreeListNode)
            End Get
        End Property
        Public Sub Clear()
            m_Nodes.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Nodes.GetEnumerator()
        End Function
        Public Sub Remove(node As TreeListNode)
            m_Nodes.Remove(node)
        End Sub
        Public Function IndexOf(node As TreeListNode) As Integer
            Return m_Nodes.IndexOf(node)
        End Function
    End Class

    Public Class TreeListNode
        Inherits TreeNode
        Private ReadOnly m_Values As New List(Of Object)
        Private ReadOnly m_Tree As TreeList

        Friend Sub New(id As Integer, tree As TreeList, values As Object())
            Me.Id = id
            m_Tree = tree
            If values IsNot Nothing Then m_Values.AddRange(values)
            Text = If(m_Values.Count > 0 AndAlso m_Values(0) IsNot Nothing, m_Values(0).ToString(), "")
        End Sub

        Public ReadOnly Property Id As Integer

        Public ReadOnly Property TreeList As TreeList
            Get
                Return m_Tree
            End Get
        End Property

        ''' <summary>The value in a column, given as its index, its field name or the column itself.</summary>
        Default Public Property Item(column As Object) As Object
            Get
                Dim i As Integer = m_Tree.ColumnIndex(column)
                Return If(i >= 0 AndAlso i < m_Values.Count, m_Values(i), Nothing)
            End Get
            Set(value As Object)
                Dim i As Integer = m_Tree.ColumnIndex(column)
                If i < 0 Then Return
                While m_Values.Count <= i
                    m_Values.Add(Nothing)
                End While
                m_Values(i) = value
                If i = 0 Then Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property

        Public Shadows ReadOnly Property Nodes As TreeListNodes
            Get
                Return New TreeListNodes(MyBase.Nodes)
            End Get
        End Property

        Friend ReadOnly Property BaseNodes As TreeNodeCollection
            Get
                Return MyBase.Nodes
            End Get
        End Property

        Public ReadOnly Property HasChildren As Boolean
            Get
                Return MyBase.Nodes.Count > 0
            End Get
        End Property

        Public ReadOnly Property ParentNode As TreeListNode
            Get
                Return TryCast(Parent, TreeListNode)
            End Get
        End Property

        Public Shadows ReadOnly Property PrevNode As TreeListNode
            Get
                Return TryCast(MyBase.PrevNode, TreeListNode)
            End Get
        End Property

        Public Shadows ReadOnly Property NextNode As TreeListNode
            Get
                Return TryCast(MyBase.NextNode, TreeListNode)
            End Get
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Public Shadows Property StateImageIndex As Integer
            Get
                Return ImageIndex
            End Get
            Set(value As Integer)
                ImageIndex = value
                SelectedImageIndex = value
            End Set
        End Property
        Public Property SelectImageIndex As Integer
            Get
                Return SelectedImageIndex
            End Get
            Set(value As Integer)
                SelectedImageIndex = value
            End Set
        End Property

        Public Function GetDisplayText(column As Object) As String
            Return Item(column) & ""
        End Function

        Public Function GetValue(column As Object) As Object
            Return Item(column)
        End Function

        Public Sub SetValue(column As Object, value As Object)
            Item(column) = value
        End Sub

        Public Property CheckState As CheckState
            Get
                Return If(Checked, CheckState.Checked, CheckState.Unchecked)
            End Get
            Set(value As CheckState)
                Checked = (value = CheckState.Checked)
            End Set
        End Property

        ''' <summary>True when the node is the tree's focused (selected) node.</summary>
        Public Property Selected As Boolean
            Get
                Return m_Tree IsNot Nothing AndAlso m_Tree.SelectedNode Is Me
            End Get
            Set(value As Boolean)
                If value Then
                    m_Tree.SelectedNode = Me
                ElseIf Selected Then
                    m_Tree.SelectedNode = Nothing
                End If
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Columns
    Public Class TreeListOptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowMoveToCustomizationForm As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property ShowInCustomizationForm As Boolean = True
        Public Property AllowFocus As Boolean = True
    End Class

    Public Class TreeListColumn
        Inherits Component
        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property FieldName As String = ""
        Public Property MinWidth As Integer
        Public Property Width As Integer
        Public Property Visible As Boolean = True
        Public Property VisibleIndex As Integer = -1
        Public Property SortOrder As SortOrder = SortOrder.None
        Public ReadOnly Property OptionsColumn As New TreeListOptionsColumn
        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
    End Class

    Public Class TreeListColumnCollection
        Inherits List(Of TreeListColumn)
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.ViewInfo
    ''' <summary>Layout figures of the tree: the indent of a level and the brush of the tree lines (none here: Windows Forms
    ''' draws the lines).</summary>
    Public Class TreeListViewInfo
        Public ReadOnly Property RC As New TreeListResourceCache
        Public ReadOnly Property RowsInfo(node As TreeListNode) As RowInfo
            Get
                Return New RowInfo(If(node Is Nothing OrElse node.TreeView Is Nothing, 19, node.TreeView.Indent))
            End Get
        End Property
    End Class

    Public Class TreeListResourceCache
        Public ReadOnly Property TreeLineBrush As Brush
    End Class

    Public Class RowInfo
        Friend Sub New(levelWidth As Integer)
            IndentInfo = New IndentInfo(levelWidth)
        End Sub
        Public ReadOnly Property IndentInfo As IndentInfo
    End Class

    Public Class IndentInfo
        Friend Sub New(levelWidth As Integer)
            Me.LevelWidth = levelWidth
        End Sub
        Public ReadOnly Property LevelWidth As Integer
    End Class
End Namespace
