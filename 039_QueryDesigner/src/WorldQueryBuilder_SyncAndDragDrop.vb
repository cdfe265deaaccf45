' Keeps the query designer's controls and its query object in step. The easy-condition panel
' cScroller is reconciled with the nodes selected in the easy-condition tree. Each
' ConditionUpdated event from a condition object rebuilds a grid that shows each condition's
' selected values as one column. Drag and drop copies field nodes from WorldTree into SelectedTree
' or reorders them there, while WorldTree refuses drops. SyncronizeObjects then copies tree
' contents into xQuery and regenerates the SQL text; other members set labels, colours, tab pages
' and administrator-role membership through the web service.
Imports System.Data.SqlClient
Imports System.Reflection
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Menu
Imports DevExpress.XtraEditors
Imports NorteVo
Imports NorteVo.Globals
Imports BrasaZa
Imports BrasaZa.SQLEditor
Imports BrasaZa.DatabaseClasses
Imports RSICustomAttributes
Imports VIS
Imports VIS.Secure
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Reflection.BindingFlags
Imports ICSharpCode.TextEditor
Imports ICSharpCode.TextEditor.Document
Imports ICSharpCode.SharpZipLib.Core

Partial Public Class WorldQueryBuilder
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Reconciles the condition objects in cScroller with the selected easy-condition tree nodes,
    ''' matching them by tag. Unmatched objects are removed and disposed, missing ones are created,
    ''' and matching ones are left in place so their current state is kept. A Nothing or empty node
    ''' list clears the panel instead. Every path ends by rebuilding the conditions report and the
    ''' conditions based on the easy conditions.
    ''' </summary>
    Public Sub SyncEasyConditionObjects()
        Dim ctl As Control

        Dim arrRemove As New ArrayList()

        Dim oc As QuickQueryConditionObject
        Dim fieldType As QuickQueryConditionObject.FieldTypes
        Dim blnFound As Boolean
        Dim aNode As TreeListNode
        ' The selected node list is read once, and both passes below compare against this same
        ' list.
        Dim aNodes As ArrayList = GetSelectedEasyConditionTreeNodes()

        If Not aNodes Is Nothing Then
            If aNodes.Count > 0 Then

                ' Removals are collected first and applied afterwards, because removing controls
                ' from cScroller.Controls while enumerating it would break the enumeration.
                For Each ctl In cScroller.Controls
                    If TypeOf ctl Is QuickQueryConditionObject Then
                        oc = CType(ctl, QuickQueryConditionObject)
                        blnFound = False
                        For Each aNode In aNodes
                            If oc.FieldTag = aNode.Tag Then
                                blnFound = True
                                Exit For
                            End If
                        Next
                        If blnFound = False Then
                            arrRemove.Add(ctl)
                        End If
                    End If
                Next

                ' Remove all fields not selected by the user
                For Each ctl In arrRemove
                    ' Controls.Remove does not dispose the control, so Dispose is called
                    ' explicitly after it.
                    cScroller.Controls.Remove(ctl)
                    ctl.Dispose()
                Next

                ' Empty the arraylist
                arrRemove.Clear()
                arrRemove = Nothing
                arrRemove = New ArrayList()

                ' Add all fields not currently in the C.E.
                For Each aNode In aNodes
                    ' Second pass: a condition object is created for a node only if none in
                    ' cScroller already carries its tag, so repeated calls never duplicate a
                    ' condition.
                    blnFound = False
                    For Each ctl In cScroller.Controls
                        If TypeOf ctl Is QuickQueryConditionObject Then
                            oc = CType(ctl, QuickQueryConditionObject)
                            If oc.FieldTag = aNode.Tag Then
                                blnFound = True
                                Exit For
                            End If
                        End If
                    Next
                    If blnFound = False Then
                        ' Compute Field Type
                        Select Case aNode.StateImageIndex
                            Case 9
                                fieldType = QuickQueryConditionObject.FieldTypes.NumericValue

                            Case 10
                                fieldType = QuickQueryConditionObject.FieldTypes.StringValue

                            Case 11
                                fieldType = QuickQueryConditionObject.FieldTypes.DateTimeValue

                            Case 12
                                fieldType = QuickQueryConditionObject.FieldTypes.StringValue

                            Case 13
                                fieldType = QuickQueryConditionObject.FieldTypes.StringValue

                            Case 14
                                fieldType = QuickQueryConditionObject.FieldTypes.NumericValue

                            Case 15
                                fieldType = QuickQueryConditionObject.FieldTypes.StringValue

                            Case 16
                                fieldType = QuickQueryConditionObject.FieldTypes.StringValue

                            Case 17
                                fieldType = QuickQueryConditionObject.FieldTypes.StringValue

                            Case Else
                                fieldType = QuickQueryConditionObject.FieldTypes.StringValue
                        End Select

                        ' The node's first column supplies the display name and its Tag the field
                        ' tag that the matching loops above compare against; xDoc and the web
                        ' service descriptor are handed to the new object.
                        oc = New QuickQueryConditionObject(CStr(aNode(0)), _
                                                           CStr(aNode.Tag), _
                                                           fieldType, _
                                                           Me.xDoc, _
                                                           Me.m_WebServiceDescriptor)

                        oc.Dock = DockStyle.Top
                        ' With this subscription, any change raised inside a condition object
                        ' rebuilds the conditions report through ConditionUpdatedEventHandler.
                        AddHandler oc.ConditionUpdated, AddressOf Me.ConditionUpdatedEventHandler
                        cScroller.Controls.Add(oc)
                    End If
                Next
            Else
                ' No easy conditions selected
                For i As Integer = cScroller.Controls.Count - 1 To 0 Step -1
                    ' Disposing a child control removes it from its parent's Controls collection,
                    ' so the loop runs backwards to keep the remaining indexes valid; Clear then
                    ' empties anything left.
                    cScroller.Controls(i).Dispose()
                Next
                cScroller.Controls.Clear()
            End If
        Else
            ' No easy conditions selected
            For i As Integer = cScroller.Controls.Count - 1 To 0 Step -1
                ' Same reverse-order disposal as above, for the case where the node list is
                ' Nothing.
                cScroller.Controls(i).Dispose()
            Next
            cScroller.Controls.Clear()
        End If

        ' These run on every path, so the report grid and the derived conditions follow the panel
        ' even after it has been emptied.
        RebuildConditionsReport()
        RebuildConditionsBasedOnEasyConditions()
    End Sub

    ''' <summary>
    ''' The sender is ignored; the whole report is rebuilt from all condition objects in cScroller.
    ''' </summary>
    Private Sub ConditionUpdatedEventHandler(ByVal sender As Object)
        RebuildConditionsReport()
    End Sub

    ''' <summary>
    ''' Builds a new DataTable with one string column per condition object, named by its FieldName,
    ''' and fills the rows so that row i holds the i-th selected value of each condition. Example:
    ''' condition A with values x, y, z and condition B with value p give three rows; row 0 is (x,
    ''' p), and rows 1 and 2 have A filled and B left null. DataTable rejects duplicate column
    ''' names, so each condition object's FieldName must be unique.
    ''' </summary>
    Public Sub RebuildConditionsReport()
        Dim ctl As Control
        Dim dc As DataColumn = Nothing
        Dim dr As DataRow = Nothing
        Dim qc As QuickQueryConditionObject
        Dim strValue As String = ""

        ' Horizontal scrolling is always on and ColumnAutoWidth is off, so columns keep their
        ' best-fit widths instead of being squeezed into the view width.
        ConditionsGridView.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        ConditionsGridView.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto

        ConditionsGridView.OptionsView.ColumnAutoWidth = False

        ' Rebuild the datatable
        Dim DT As New DataTable("Selections")

        ' Add the columns
        For Each ctl In cScroller.Controls
            If TypeOf ctl Is QuickQueryConditionObject Then
                qc = CType(ctl, QuickQueryConditionObject)
                dc = New DataColumn(qc.FieldName, GetType(String))
                DT.Columns.Add(dc)
            End If
        Next

        ' Look for rows
        ' Add rows as required
        For Each ctl In cScroller.Controls
            If TypeOf ctl Is QuickQueryConditionObject Then
                qc = CType(ctl, QuickQueryConditionObject)
                Dim i As Integer = 0
                ' Index i counts this condition's values. The first condition to reach a row index
                ' creates that row, and later conditions write into the existing row.
                For Each strValue In qc.SelectedValues
                    If i > (DT.Rows.Count - 1) Then
                        dr = DT.NewRow
                        dr(qc.FieldName) = strValue
                        DT.Rows.Add(dr)
                    Else
                        dr = DT.Rows(i)
                        dr(qc.FieldName) = strValue
                    End If
                    i += 1
                Next

            End If
        Next

        ' Bind the Grid to the datatable
        ConditionsGrid.DataSource = Nothing
        ' The old data source is detached and its columns are cleared before rebinding, so
        ' PopulateColumns builds columns only from the new table's schema.
        ConditionsGridView.Columns.Clear()
        ConditionsGrid.DataSource = DT
        ConditionsGridView.PopulateColumns()
        ConditionsGridView.RefreshData()

        ' Pending window messages are processed before BestFitColumns measures the column
        ' contents.
        Application.DoEvents()
        ConditionsGridView.BestFitColumns()
        Return

    End Sub

    ''-------------------------------------------------------------------------------------------------
    '' name:		SetupColorSchemes
    ''-------------------------------------------------------------------------------------------------
    Private Sub SetupColorSchemes()
        ' The same vertical gradient from white to SteelBlue, with black text, is applied to the
        ' focused cell, focused row, hidden-selection row and selected row of WorldTree,
        ' SelectedTree and SortsTree.
        Dim clrSolid As Color = m_CurrentBackColor
        clrSolid = Color.SteelBlue
        Dim clrGradient As Color = Color.White

        WorldTree.Appearance.FocusedCell.BackColor = clrGradient
        WorldTree.Appearance.FocusedCell.BackColor2 = clrSolid
        WorldTree.Appearance.FocusedCell.GradientMode = LinearGradientMode.Vertical
        WorldTree.Appearance.FocusedCell.ForeColor = Color.Black
        WorldTree.Appearance.FocusedRow.BackColor = clrGradient
        WorldTree.Appearance.FocusedRow.BackColor2 = clrSolid
        WorldTree.Appearance.FocusedRow.GradientMode = LinearGradientMode.Vertical
        WorldTree.Appearance.FocusedRow.ForeColor = Color.Black
        WorldTree.Appearance.HideSelectionRow.BackColor = clrGradient
        WorldTree.Appearance.HideSelectionRow.BackColor2 = clrSolid
        WorldTree.Appearance.HideSelectionRow.GradientMode = LinearGradientMode.Vertical
        WorldTree.Appearance.HideSelectionRow.ForeColor = Color.Black
        WorldTree.Appearance.SelectedRow.BackColor = clrGradient
        WorldTree.Appearance.SelectedRow.BackColor2 = clrSolid
        WorldTree.Appearance.SelectedRow.GradientMode = LinearGradientMode.Vertical
        WorldTree.Appearance.SelectedRow.ForeColor = Color.Black

        SelectedTree.Appearance.FocusedCell.BackColor = clrGradient
        SelectedTree.Appearance.FocusedCell.BackColor2 = clrSolid
        SelectedTree.Appearance.FocusedCell.GradientMode = LinearGradientMode.Vertical
        SelectedTree.Appearance.FocusedCell.ForeColor = Color.Black
        SelectedTree.Appearance.FocusedRow.BackColor = clrGradient
        SelectedTree.Appearance.FocusedRow.BackColor2 = clrSolid
        SelectedTree.Appearance.FocusedRow.GradientMode = LinearGradientMode.Vertical
        SelectedTree.Appearance.FocusedRow.ForeColor = Color.Black
        SelectedTree.Appearance.HideSelectionRow.BackColor = clrGradient
        SelectedTree.Appearance.HideSelectionRow.BackColor2 = clrSolid
        SelectedTree.Appearance.HideSelectionRow.GradientMode = LinearGradientMode.Vertical
        SelectedTree.Appearance.HideSelectionRow.ForeColor = Color.Black
        SelectedTree.Appearance.SelectedRow.BackColor = clrGradient
        SelectedTree.Appearance.SelectedRow.BackColor2 = clrSolid
        SelectedTree.Appearance.SelectedRow.GradientMode = LinearGradientMode.Vertical
        SelectedTree.Appearance.SelectedRow.ForeColor = Color.Black

        SortsTree.Appearance.FocusedCell.BackColor = clrGradient
        SortsTree.Appearance.FocusedCell.BackColor2 = clrSolid
        SortsTree.Appearance.FocusedCell.GradientMode = LinearGradientMode.Vertical
        SortsTree.Appearance.FocusedCell.ForeColor = Color.Black
        SortsTree.Appearance.FocusedRow.BackColor = clrGradient
        SortsTree.Appearance.FocusedRow.BackColor2 = clrSolid
        SortsTree.Appearance.FocusedRow.GradientMode = LinearGradientMode.Vertical
        SortsTree.Appearance.FocusedRow.ForeColor = Color.Black
        SortsTree.Appearance.HideSelectionRow.BackColor = clrGradient
        SortsTree.Appearance.HideSelectionRow.BackColor2 = clrSolid
        SortsTree.Appearance.HideSelectionRow.GradientMode = LinearGradientMode.Vertical
        SortsTree.Appearance.HideSelectionRow.ForeColor = Color.Black
        SortsTree.Appearance.SelectedRow.BackColor = clrGradient
        SortsTree.Appearance.SelectedRow.BackColor2 = clrSolid
        SortsTree.Appearance.SelectedRow.GradientMode = LinearGradientMode.Vertical
        SortsTree.Appearance.SelectedRow.ForeColor = Color.Black


    End Sub

    ''' <summary>
    ''' WorldTree is only a drag source, so any drop on it ends with no effect.
    ''' </summary>
    Private Sub WorldTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WorldTree.DragDrop
        ' Someone dropped a drag into the world tree - reject it.
        ' Dropping a node here should not be allowed.
        e.Effect = DragDropEffects.None
    End Sub

    Private Sub WorldTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WorldTree.DragEnter
        Dim aNode As TreeListNode = Nothing
        ' Only the first format reported by the data object is checked; data whose first format is
        ' something else leaves the effect unchanged.
        Dim sFormats() As String = e.Data.GetFormats(True)

        If sFormats(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            aNode = CType(e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode"), TreeListNode)

            ' Do not allow the drag to be entered into the worldtree - reject it.
            ' Dropping a node here should not be supported
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Handles drops in four cases, chosen by where the drop lands and which tree the node came
    ''' from. A node from SelectedTree dropped on empty space moves to root level. A field node from
    ''' another tree dropped on empty space is appended as a copy. A node from SelectedTree dropped
    ''' on a node is reordered to that node's index. A field node from another tree dropped on a
    ''' node is appended as a copy at root level, not under the target.
    ''' </summary>
    Private Sub SelectedTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SelectedTree.DragDrop
        ' Someone dragged a node into the selected tree 
        Dim FromNode As TreeListNode = Nothing
        Dim ToNode As TreeListNode = Nothing

        Dim MousePosition As Point = New Point(e.X, e.Y)
        ' DragEventArgs X and Y are screen coordinates, so they are converted to client
        ' coordinates before hit-testing.
        Dim hitTestPosition As Point = SelectedTree.PointToClient(MousePosition)


        Dim hitInfo As TreeListHitInfo = SelectedTree.CalcHitInfo(hitTestPosition)

        Dim sFormats() As String = e.Data.GetFormats(True)

        If sFormats(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            FromNode = CType(e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode"), TreeListNode)
            ' ToNode is the node under the mouse pointer
            ToNode = hitInfo.Node

            If ToNode Is Nothing Then

                ' We are dropping onto unoccupied space

                If FromNode.TreeList.Name = "SelectedTree" Then
                    ' Moving a node inside the list box

                    SelectedTree.MoveNode(FromNode, Nothing, True)
                    e.Effect = DragDropEffects.None

                Else
                    ' Copying into this list box
                    ' If drop was in empty space then make a copy of the node 
                    ' and add it to the selected list
                    If IsNodeAFieldNode(FromNode) Then

                        ' Only field nodes can be dragged to the selected tree
                        AddSelectedTreeNodeFromWorldNode(FromNode, ToNode)
                        e.Effect = DragDropEffects.None

                    End If
                End If
            Else
                ' Trees are told apart by control Name here and by the literal "SelectedTree"
                ' above, so renaming a tree control changes which branch a drop takes.
                If FromNode.TreeList.Name = ToNode.TreeList.Name Or ToNode Is Nothing Then
                    ' We're dragging from the same list
                    ' item needs to be moved
                    ' set our drop node to the index where
                    ' the dragNode is to be moved
                    SelectedTree.SetNodeIndex(FromNode, SelectedTree.GetNodeIndex(ToNode))
                    e.Effect = DragDropEffects.None
                Else
                    ' We're dropping from the world tree on top of a node

                    If IsNodeAFieldNode(FromNode) Then

                        ' Only field nodes can be dragged to the selected tree
                        AddSelectedTreeNodeFromWorldNode(FromNode, Nothing)
                        e.Effect = DragDropEffects.None

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting the effect to Copy is what allows the DragDrop handler above to run, since a drop
    ''' with no effect is not delivered; non-field nodes are refused. Reordering inside SelectedTree
    ''' passes through the same check, so it only works for nodes that IsNodeAFieldNode accepts.
    ''' </summary>
    Private Sub SelectedTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SelectedTree.DragEnter
        Dim aNode As TreeListNode
        Dim sFormats() As String = e.Data.GetFormats(True)
        Dim blnContinue As Boolean = False

        If sFormats(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            aNode = CType(e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode"), TreeListNode)

            'Only allow the drag to be entered into the selected tree if the node being dragged is a field
            'node.  Other nodes aren't supported
            If IsNodeAFieldNode(aNode) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a two-column node to SelectedTree under ParentNode, or at root level when ParentNode
    ''' is Nothing. Column 0 is display text and column 1 is the action that
    ''' RebuildSelectedFieldsObject later stores as NodeAction. Every branch copies the world node's
    ''' Tag; the branch taken decides the column texts and the image indexes. The new node receives
    ''' focus and is returned.
    ''' </summary>
    Private Function AddSelectedTreeNodeFromWorldNode(ByVal FromWorldNode As TreeListNode, ByVal ParentNode As TreeListNode) As TreeListNode

        Dim aTreeNode As TreeListNode = Nothing

        Dim tmpBaseFieldId As String = ""
        Dim tmpFieldName As String = ""
        Dim tmpFileId As Integer

        Dim tmpActualFieldname As String = ""

        ' Filled only by the calculation lookup below; it stays Nothing on the other branches.
        Dim sFiid As FileStructure = Nothing

        ' parse out the field part of the node
        ParseFieldIds(FromWorldNode, tmpFileId, tmpFieldName, tmpBaseFieldId)

        ' Check to see if the field is an aggregate
        If FromWorldNode.StateImageIndex = SQL_AGGR_FIELD Then

            ' Add a node with the parent name and the field name

            aTreeNode = SelectedTree.AppendNode(New Object() {FromWorldNode.ParentNode.Item(0), FromWorldNode.Item(0)}, ParentNode)
            ' On the aggregate branch, column 0 took the parent node's text and column 1 the
            ' aggregate node's own text, and all three image indexes below come from the parent
            ' node rather than the dragged one.
            aTreeNode.Tag = FromWorldNode.Tag
            aTreeNode.StateImageIndex = FromWorldNode.ParentNode.StateImageIndex
            aTreeNode.ImageIndex = FromWorldNode.ParentNode.StateImageIndex
            aTreeNode.SelectImageIndex = FromWorldNode.ParentNode.StateImageIndex

        Else

            ' For state image 16, the parsed file id is looked up in xDoc.Calculations. A match
            ' puts that calculation's DefaultAggregation in column 1; otherwise "GROUP" is used.
            If FromWorldNode.StateImageIndex = 16 Then

                ' Make sure the user is asking for a calculation
                sFiid = xDoc.Calculations.ItemData(tmpFileId)

                ' If the calculation is found then display the fieldname + its default aggregation
                ' If it is not then display the field name with GROUP
                If Not sFiid Is Nothing Then
                    aTreeNode = SelectedTree.AppendNode(New Object() {FromWorldNode.Item(0), sFiid.DefaultAggregation.ToString()}, ParentNode)
                    aTreeNode.Tag = FromWorldNode.Tag
                Else
                    aTreeNode = SelectedTree.AppendNode(New Object() {FromWorldNode.Item(0), "GROUP"}, ParentNode)
                    aTreeNode.Tag = FromWorldNode.Tag
                End If
                aTreeNode.StateImageIndex = FromWorldNode.StateImageIndex
                aTreeNode.ImageIndex = FromWorldNode.StateImageIndex
                aTreeNode.SelectImageIndex = FromWorldNode.StateImageIndex
            Else

                ' Strip off the string '(field_type)  - if it exists, and just format the field name as is...
                If InStr(tmpFieldName, "(") > 0 Then
                    ' When the parsed field name contains "(", column 1 gets the text before it.
                    ' For "AMOUNT(N)", InStr returns 7 (one-based), so Substring(0, 6) yields
                    ' "AMOUNT". Names without "(" get "GROUP".
                    tmpActualFieldname = tmpFieldName.Substring(0, InStr(tmpFieldName, "(") - 1)
                    aTreeNode = SelectedTree.AppendNode(New Object() {FromWorldNode.Item(0), tmpActualFieldname}, ParentNode)
                    aTreeNode.Tag = FromWorldNode.Tag
                    aTreeNode.StateImageIndex = FromWorldNode.StateImageIndex
                    aTreeNode.ImageIndex = FromWorldNode.StateImageIndex
                    aTreeNode.SelectImageIndex = FromWorldNode.StateImageIndex
                Else
                    aTreeNode = SelectedTree.AppendNode(New Object() {FromWorldNode.Item(0), "GROUP"}, ParentNode)
                    aTreeNode.Tag = FromWorldNode.Tag
                    aTreeNode.StateImageIndex = FromWorldNode.StateImageIndex
                    aTreeNode.ImageIndex = FromWorldNode.StateImageIndex
                    aTreeNode.SelectImageIndex = FromWorldNode.StateImageIndex
                End If

            End If
        End If

        If Not aTreeNode Is Nothing Then
            ' Selection is cleared and focus reset to Nothing before focusing the new node, so no
            ' earlier selection remains when focus moves to it.
            SelectedTree.Selection.Clear()
            SelectedTree.FocusedNode = Nothing
            SelectedTree.Invalidate()
            SelectedTree.FocusedNode = aTreeNode
        End If
        Return aTreeNode
    End Function

    ''' <summary>
    ''' An index outside XtraTabControl1.TabPages raises an exception, which falls back to
    ''' tpFinished as the last page.
    ''' </summary>
    Public Sub SetLastPage(ByVal TabIndex As Integer)
        Try
            LastPage = XtraTabControl1.TabPages.Item(TabIndex)
        Catch ex As Exception
            LastPage = tpFinished
        End Try
    End Sub
    ''' <summary>
    ''' Counts only the root-level nodes of SelectedTree; any exception yields 0.
    ''' </summary>
    Public Function GetNumberOfFieldsSelected() As Integer
        Dim anInt As Integer = 0
        Try
            If Not SelectedTree.Nodes Is Nothing Then
                anInt = SelectedTree.Nodes.Count()
            End If
        Catch ex As Exception
            anInt = 0
        End Try
        Return anInt
    End Function
    ''' <summary>
    ''' A Nothing list from GetSelectedEasyConditionTreeNodes is counted as zero.
    ''' </summary>
    Public Function GetSelectedEasyConditionCount() As Integer
        Dim aList As ArrayList = GetSelectedEasyConditionTreeNodes()
        If aList Is Nothing Then
            aList = New ArrayList()
        End If
        Return aList.Count
    End Function

    ''' <summary>
    ''' Copies SelectedTree's root-level nodes, in display order, into xQuery.SelectedTree.Nodes,
    ''' replacing the previous contents so repeated calls do not duplicate entries. Column 0 becomes
    ''' NodeText and column 1 NodeAction, and Tag and StateImageIndex carry over. Nothing happens
    ''' when xQuery or its SelectedTree is Nothing; a missing Nodes collection is created first.
    ''' </summary>
    Public Sub RebuildSelectedFieldsObject()
        Dim aNode As TreeListNode
        Dim aWorldTreeNode As QueryDesigner.Documents.WorldTreeNode

        If Not xQuery Is Nothing Then
            If Not xQuery.SelectedTree Is Nothing Then
                If xQuery.SelectedTree.Nodes Is Nothing Then
                    xQuery.SelectedTree.Nodes = New QueryDesigner.Documents.WorldTreeNodes
                End If
                If Not SelectedTree Is Nothing Then
                    If Not SelectedTree.Nodes Is Nothing Then
                        xQuery.SelectedTree.Nodes.Clear()
                        For Each aNode In SelectedTree.Nodes
                            aWorldTreeNode = New QueryDesigner.Documents.WorldTreeNode()
                            aWorldTreeNode.NodeText = aNode(0)
                            aWorldTreeNode.NodeAction = aNode(1)
                            aWorldTreeNode.NodeTag = aNode.Tag
                            aWorldTreeNode.NodeImageIndex = aNode.StateImageIndex
                            xQuery.SelectedTree.Nodes.Add(aWorldTreeNode)
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Regenerates the SQL text in SQLEditor from xQuery, using xDoc, the new-lines checkbox and
    ''' the join syntax chosen in cboJoinSyntax. Nothing changes while xDoc is Nothing, and xQuery
    ''' must be set whenever xDoc is.
    ''' </summary>
    Public Sub RebuildSQL()
        Dim strSQLStatement As String = ""
        Dim blnAddNewLines As Boolean = True
        Dim xJoinSyntax As String = "ANSI"

        blnAddNewLines = chkNewLines.Checked

        If Not xDoc Is Nothing Then
            xJoinSyntax = CStr(cboJoinSyntax.SelectedItem)
            strSQLStatement = xQuery.BuildSQL(xDoc, True, blnAddNewLines, xJoinSyntax)

            SQLEditor.Text = ""
            SQLEditor.Refresh()
            SQLEditor.Text = strSQLStatement
            SQLEditor.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Changing the join syntax regenerates the SQL at once.
    ''' </summary>
    Private Sub cboJoinSyntax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboJoinSyntax.SelectedIndexChanged
        RebuildSQL()
    End Sub

    ''' <summary>
    ''' Makes sure the current query belongs to a role named ADMINISTRATOR. After a valid connection
    ''' and a ping without connection errors, the query's roles are scanned for that name. If none
    ''' is found, the role is fetched by name and the query is added to each returned row with a
    ''' non-negative ROLE_ID. Any exception is caught and ignored, so the caller is never told
    ''' whether this succeeded.
    ''' </summary>
    Public Sub CreateAdminRoleIfNotExists()
        Dim aRow As DataRow
        Dim ds As DataSet
        Dim blnFound As Boolean = False

        Try
            If ValidateWebServiceConnection(Me.ws, m_WebServiceDescriptor, GetWebServiceTimeoutSeconds(), True) Then
                ' Each web call passes a GenCert value built with that operation's name.
                Dim pdoc As String = ws.Ping(GenCert("Ping"))
                Dim pping As New Parsers.Ping(pdoc)

                If pping.ReturnType = Parsers.ReturnTypes.CNXErrors Then
                    Exit Sub
                End If

                ' Get the app separator so we can protect the control/field name WORLD tags
                Dim AppSeparator As String = pping.AppSeparator

                ' Get all the roles associated with this query.
                ' Make sure there is an administrator role in there

                ds = ws.GetRolesForQuery(xQuery.Id, GenCert("GetRolesForQuery"))

                If Not ds Is Nothing Then
                    If Not ds.Tables Is Nothing Then
                        If ds.Tables(0).TableName = "ROLES" Then

                            ' for each role in the DS, if we find one named admin, we're done
                            For Each aRow In ds.Tables(0).Rows
                                ' DBNull names are skipped; ToUpper makes the comparison ignore
                                ' case, so "Administrator" also counts.
                                If Not IsDBNull(aRow("ROLE_NAME")) Then
                                    Dim strRoleName As String = CType(aRow("ROLE_NAME"), String)
                                    If strRoleName Is Nothing Then strRoleName = ""

                                    If strRoleName.ToUpper = "ADMINISTRATOR" Then
                                        blnFound = True
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                ' If we have found an administrator role then all is good - return without doing anything
                If blnFound Then
                    Exit Sub
                End If

                ' Add the query to the administrator role
                ds = Nothing
                ds = ws.GetRoleByName("ADMINISTRATOR", GenCert("GetRoleByName"))
                If Not ds Is Nothing Then
                    If Not ds.Tables("ROLES") Is Nothing Then
                        If ds.Tables("ROLES").Rows.Count > 0 Then
                            For Each aRow In ds.Tables("ROLES").Rows
                                Dim intRoleID As Integer = -1
                                ' A DBNull ROLE_ID leaves the value at -1, so that row is skipped.
                                If Not IsDBNull(aRow("ROLE_ID")) Then
                                    intRoleID = CType(aRow("ROLE_ID"), Integer)
                                End If
                                If intRoleID >= 0 Then
                                    pdoc = ws.AddQueryToRole(xQuery.Id, intRoleID, GenCert("AddQueryToRole"))
                                End If
                            Next
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Only the first entry of a multi-selection is returned; an empty selection gives Nothing. The
    ''' two functions below follow the same rule for WorldTree and SortsTree.
    ''' </summary>
    Private Function GetSelectedWorldsDirNode() As TreeListNode
        '
        ' Determine which node is selected in the worlds dir
        ' and return that node.
        '
        Dim aNode As TreeListNode = Nothing

        If Not WorldsDirTree.Selection Is Nothing AndAlso WorldsDirTree.Selection.Count > 0 Then
            If Not WorldsDirTree.Selection.Item(0) Is Nothing Then
                aNode = CType(WorldsDirTree.Selection.Item(0), TreeListNode)
            End If
        End If
        Return aNode
    End Function

    Private Function GetSelectedWorldTreeNode() As TreeListNode
        '
        ' Determine which node is selected in the world tree
        ' and return that node.
        '
        Dim aNode As TreeListNode = Nothing

        If Not WorldTree.Selection Is Nothing AndAlso WorldTree.Selection.Count > 0 Then
            If Not WorldTree.Selection.Item(0) Is Nothing Then
                aNode = CType(WorldTree.Selection.Item(0), TreeListNode)
            End If
        End If
        Return aNode
    End Function

    Private Function GetSelectedSortTreeNode() As TreeListNode
        '
        ' Determine which node is selected in the sorts tree
        ' and return that node.
        '
        Dim aNode As TreeListNode = Nothing

        If Not SortsTree.Selection Is Nothing AndAlso SortsTree.Selection.Count > 0 Then
            If Not SortsTree.Selection.Item(0) Is Nothing Then
                aNode = CType(SortsTree.Selection.Item(0), TreeListNode)
            End If
        End If
        Return aNode
    End Function

    ''' <summary>
    ''' The label and its combo box are always shown or hidden together.
    ''' </summary>
    Public Sub ShowPostDateFormatOption(ByVal value As Boolean)
        lblPostDateFormat.Visible = value
        cboPostDateFormat.Visible = value
    End Sub

    Public Sub ShowPublishCheckBox(ByVal value As Boolean)
        chkPublish.Visible = value
    End Sub

    ''' <summary>
    ''' Leaving the name box pushes its text to every query-name label and to xQuery.
    ''' </summary>
    Private Sub txtQueryName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQueryName.LostFocus
        SetQueryName(txtQueryName.Text)
    End Sub
    Private Sub SetQueryDescription(ByVal value As String)
        txtQueryDescription.Text = value
        xQuery.Description = value
    End Sub

    ''' <summary>
    ''' Leaving the description box copies its text into xQuery.Description.
    ''' </summary>
    Private Sub txtQueryDescription_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQueryDescription.LostFocus
        SetQueryDescription(txtQueryDescription.Text)
    End Sub
    ''' <summary>
    ''' Sets all seven name labels, the name box and xQuery.QueryName to the same value. Writing
    ''' txtQueryName.Text here does not raise LostFocus, so this does not call itself again.
    ''' </summary>
    Public Sub SetQueryName(ByVal value As String)
        lblQueryName1.Text = value
        lblQueryName2.Text = value
        lblQueryName3.Text = value
        lblQueryName4.Text = value
        lblQueryName5.Text = value
        lblQueryName6.Text = value
        lblQueryName7.Text = value
        txtQueryName.Text = value
        xQuery.QueryName = value
    End Sub

    ''' <summary>
    ''' Pushes UI state into xQuery. Selected fields and sorts are rebuilt before RebuildSQL, so
    ''' xQuery's selected tree is refreshed before BuildSQL runs. The publish flag and post-date
    ''' format are copied last.
    ''' </summary>
    Public Sub SyncronizeObjects()

        ' Syncronize the various user interface controls with their
        ' respective objects
        Me.RebuildSelectedFieldsObject()
        Me.RebuildSortsArray()
        Me.RebuildSQL()
        xQuery.IsPublished = chkPublish.Checked
        xQuery.PostDateFormat = CStr(cboPostDateFormat.EditValue)

    End Sub

End Class
