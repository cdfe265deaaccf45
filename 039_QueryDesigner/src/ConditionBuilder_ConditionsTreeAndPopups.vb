' Converts the condition tree shown in cdTree to and from the m_Conditions object, and wires up
' the popups used to edit a condition's field and its two values. BuildConditionsObject walks
' cdTree depth-first and copies each node's four cells, image index and tag into nested
' ConditionNode objects; LoadConditionsTree does the reverse through
' AddConditionsNodeFromCondition. The column popup shows m_PopupTreeList. When it opens, it
' focuses the node whose field name and tag match the selected condition; when it closes, it
' writes the chosen field name into the cell and the chosen node's tag onto the condition node.
' The two value popups host editable SQL editors whose text goes to columns 2 and 3 through the OK
' buttons or F4. After an OK, an F4, an operator list closing or a column choice, BuildSQL is
' called so the generated SQL follows the tree.
Imports System.ComponentModel
Imports System.Collections.Generic
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls

Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Blending

Imports DorbeTo.DirectorFactory
Imports DorbeTo.CRCoder

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ValueList
Imports Infragistics.Win.UltraWinToolbars

Imports QueryDesigner.Documents


Partial Public Class ConditionBuilder
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Building Conditions Object"

    ''' <summary>
    ''' Rebuilds m_Conditions from scratch. Its nodes are cleared first, so repeated calls replace
    ''' the conditions rather than append to them. BuildSQL runs first, so m_SQLCode and
    ''' m_MetaSQLCode are read into ActualSQL and MetadataSQL only after it has run on the current
    ''' tree.
    ''' </summary>
    Private Sub BuildConditionsObject()

        Dim cn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim cnc As ConditionNode = Nothing

        m_Conditions.Nodes.Clear()

        BuildSQL()

        m_Conditions.ActualSQL = m_SQLCode
        m_Conditions.MetadataSQL = m_MetaSQLCode
        ' Index 1 selects HAVING. Any other index falls back to WHERE, including -1 when nothing
        ' is chosen.
        If Me.cboConditionType.SelectedIndex = 1 Then
            m_Conditions.ConditionSQLType = Conditions.ConditionSQLTypes.HAVING
        Else
            m_Conditions.ConditionSQLType = Conditions.ConditionSQLTypes.WHERE
        End If

        ' Only root nodes are visited here. Each root's subtree is copied by
        ' BuildConditionsObjectRecursively, so the ConditionNode nesting mirrors the tree.
        If cdTree.Nodes.Count > 0 Then
            For Each cn In cdTree.Nodes
                cnc = New ConditionNode
                ' Columns 0 to 3 hold the field name, operator, first value and second value. A
                ' cell that is Nothing is stored as an empty string.
                cnc.FieldName = IIf(cn(0) Is Nothing, "", cn(0))
                cnc.Operator = IIf(cn(1) Is Nothing, "", cn(1))
                cnc.Value1 = IIf(cn(2) Is Nothing, "", cn(2))
                cnc.Value2 = IIf(cn(3) Is Nothing, "", cn(3))

                cnc.ImageIndex = cn.ImageIndex
                ' When a field is picked from the column popup, ColumnsContainer_QueryResultValue
                ' sets this tag from the chosen popup node. Keeping it lets
                ' SelectNodeBasedOnFieldAndTag find that node again after the tree is reloaded.
                cnc.NodeTag = cn.Tag

                m_Conditions.Nodes.Add(cnc)

                BuildConditionsObjectRecursively(cn, cnc)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Copies one node's children under ParentConditionNode depth-first, recursing into each child
    ''' before moving to the next sibling, so sibling order is kept. A leaf ends the recursion
    ''' because its Nodes collection is empty. Only ParentConditionNode.Nodes is changed; the
    ''' reference itself is never reassigned.
    ''' </summary>
    Private Sub BuildConditionsObjectRecursively(ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode, _
                                             ByRef ParentConditionNode As ConditionNode)

        Dim cn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim cnc As ConditionNode = Nothing

        For Each cn In StartingNode.Nodes
            cnc = New ConditionNode
            cnc.FieldName = IIf(cn(0) Is Nothing, "", cn(0))
            cnc.Operator = IIf(cn(1) Is Nothing, "", cn(1))
            cnc.Value1 = IIf(cn(2) Is Nothing, "", cn(2))
            cnc.Value2 = IIf(cn(3) Is Nothing, "", cn(3))

            cnc.ImageIndex = cn.ImageIndex
            cnc.NodeTag = cn.Tag

            ParentConditionNode.Nodes.Add(cnc)

            BuildConditionsObjectRecursively(cn, cnc)
        Next

    End Sub

#End Region

#Region "Parsing the Conditions Object back to the Tree"

    ''' <summary>
    ''' Inverse of BuildConditionsObject: each root ConditionNode becomes a root tree node (parent
    ''' Nothing), and its descendants are appended beneath it. Nodes are appended to whatever cdTree
    ''' already holds, because the tree is not cleared here. An empty m_Conditions adds nothing.
    ''' </summary>
    Private Sub LoadConditionsTree()
        Dim cn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim cnc As ConditionNode = Nothing

        If m_Conditions.Nodes.Count > 0 Then
            For Each cnc In m_Conditions.Nodes
                cn = AddConditionsNodeFromCondition(cnc, Nothing)

                If cnc.Nodes.Count > 0 Then
                    LoadConditionsTreeRecursively(cnc, cn)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same walk one level down: the tree node returned for each condition becomes the parent of
    ''' that condition's own children. Example: a condition with two children, one of which has a
    ''' child, appends three nodes in pre-order.
    ''' </summary>
    Private Sub LoadConditionsTreeRecursively(ByVal StartingConditionNode As ConditionNode, _
                                              ByVal ParentNode As TreeListNode)

        Dim cn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim cnc As ConditionNode = Nothing

        If StartingConditionNode.Nodes.Count > 0 Then
            For Each cnc In StartingConditionNode.Nodes
                cn = AddConditionsNodeFromCondition(cnc, ParentNode)

                If cnc.Nodes.Count > 0 Then
                    LoadConditionsTreeRecursively(cnc, cn)
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Appends one node carrying the four cell values in column order, then restores its tag and
    ''' icon. SelectImageIndex gets the same index so the icon does not change when the node is
    ''' focused.
    ''' </summary>
    Private Function AddConditionsNodeFromCondition(ByVal c As ConditionNode, ByVal ParentNode As TreeListNode) As TreeListNode
        Dim tlNode As TreeListNode

        tlNode = cdTree.AppendNode(New Object() {c.FieldName, _
                                                 c.Operator, _
                                                 c.Value1, _
                                                 c.Value2}, ParentNode)
        tlNode.Tag = c.NodeTag
        tlNode.ImageIndex = c.ImageIndex
        tlNode.SelectImageIndex = c.ImageIndex

        Return tlNode

    End Function

#Region "Performance Work Around"

    ''' <summary>
    ''' Searches TheTree in pre-order for the first node whose column 0 equals FieldName and whose
    ''' Tag is a String equal to NodeTag, and focuses it. A node with the right name but a missing,
    ''' non-string or different tag is passed over. Roots are handled here; children are handled by
    ''' the Boolean overload, which reports a hit so this loop can stop.
    ''' </summary>
    Private Sub SelectNodeBasedOnFieldAndTag(ByVal TheTree As TreeList, ByVal FieldName As String, ByVal NodeTag As String)
        Dim SelectedNodeFound As Boolean = False
        Dim tlNode As TreeListNode

        For Each tlNode In TheTree.Nodes

            If tlNode(0) = FieldName Then
                If Not tlNode.Tag Is Nothing AndAlso TypeOf tlNode.Tag Is String AndAlso CType(tlNode.Tag, String) = NodeTag Then
                    TheTree.FocusedNode = tlNode
                    SelectedNodeFound = True
                End If
            End If


            ' The children of a node that already matched are not searched, since the search ends
            ' there.
            If Not SelectedNodeFound AndAlso tlNode.Nodes.Count > 0 Then
                SelectedNodeFound = SelectNodeBasedOnFieldAndTag(TheTree, FieldName, NodeTag, tlNode)
            End If

            ' Stop on the first match
            If SelectedNodeFound Then Exit For

        Next

    End Sub

    ''' <summary>
    ''' Recursive overload for the children of ParentNode. It returns True as soon as any descendant
    ''' matches, so every enclosing loop exits at the first hit. Example: roots A and B, with the
    ''' match at B's second child. A's subtree is searched and returns False, then B's subtree
    ''' returns True and the root loop exits.
    ''' </summary>
    Private Function SelectNodeBasedOnFieldAndTag(ByVal TheTree As TreeList, ByVal FieldName As String, ByVal NodeTag As String, ByVal ParentNode As TreeListNode) As Boolean
        Dim SelectedNodeFound As Boolean = False

        Dim tlNode As TreeListNode

        For Each tlNode In ParentNode.Nodes
            If tlNode(0) = FieldName Then
                If Not tlNode.Tag Is Nothing AndAlso TypeOf tlNode.Tag Is String AndAlso CType(tlNode.Tag, String) = NodeTag Then
                    TheTree.FocusedNode = tlNode
                    SelectedNodeFound = True
                End If
            End If

            If Not SelectedNodeFound AndAlso tlNode.Nodes.Count > 0 Then
                SelectedNodeFound = SelectNodeBasedOnFieldAndTag(TheTree, FieldName, NodeTag, tlNode)
            End If

            ' Stop on the first match
            If SelectedNodeFound Then Exit For

        Next

        ' False when no node under ParentNode matched, including when it has no children.
        Return SelectedNodeFound

    End Function

#End Region

#End Region

#Region "Setup Editors and Popups"

    ''' <summary>
    ''' Configures the three SQL editors in code, reading their encodings from the
    ''' CalculatedColumnEditor resources rather than this form's. SQLEditor is not editable and is
    ''' placed in EditorPanel. The two value editors are editable and are not given a parent here;
    ''' SetupValuePopups puts them into the popup controls.
    ''' </summary>
    Public Sub SetupSQLEditors()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalculatedColumnEditor))

        ' 
        ' SQLEditor
        ' 
        Me.SQLEditor.AutoScroll = True
        Me.SQLEditor.CustomTriggers = False
        Me.SQLEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SQLEditor.EnableFolding = False
        Me.SQLEditor.Encoding = CType(resources.GetObject("SQLEditor.Encoding"), System.Text.Encoding)
        Me.SQLEditor.IsIconBarVisible = False
        ' Because Dock is Fill, this Location and the Size below are overridden by the parent's
        ' layout once the editor is placed in a container.
        Me.SQLEditor.Location = New System.Drawing.Point(193, 0)
        Me.SQLEditor.Name = "SQLEditor"
        Me.SQLEditor.PopupListsEnabled = True
        Me.SQLEditor.ReflectionClass = Nothing
        Me.SQLEditor.ShowInvalidLines = False
        Me.SQLEditor.ShowLineNumbers = True
        Me.SQLEditor.ShowMatchingBracket = True
        Me.SQLEditor.Size = New System.Drawing.Size(441, 257)
        Me.ToolTipController1.SetSuperTip(Me.SQLEditor, Nothing)
        Me.SQLEditor.Editable = False
        Me.SQLEditor.Enabled = True
        Me.EditorPanel.Controls.Add(Me.SQLEditor)

        '
        ' SQLEditorValue1
        ' 
        Me.SQLEditorValue1.AutoScroll = True
        Me.SQLEditorValue1.CustomTriggers = False
        Me.SQLEditorValue1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SQLEditorValue1.EnableFolding = False
        Me.SQLEditorValue1.Encoding = CType(resources.GetObject("SQLEditorValue1.Encoding"), System.Text.Encoding)
        Me.SQLEditorValue1.IsIconBarVisible = False
        Me.SQLEditorValue1.Location = New System.Drawing.Point(193, 0)
        Me.SQLEditorValue1.Name = "SQLEditorValue1"
        Me.SQLEditorValue1.PopupListsEnabled = True
        Me.SQLEditorValue1.ReflectionClass = Nothing
        Me.SQLEditorValue1.ShowInvalidLines = False
        Me.SQLEditorValue1.ShowLineNumbers = True
        Me.SQLEditorValue1.ShowMatchingBracket = True
        Me.SQLEditorValue1.Size = New System.Drawing.Size(441, 257)
        Me.ToolTipController1.SetSuperTip(Me.SQLEditorValue1, Nothing)
        ' The value editors must be editable, because their text is what the OK button or F4
        ' writes back into the condition cell.
        Me.SQLEditorValue1.Editable = True
        Me.SQLEditorValue1.Enabled = True


        ' 
        ' SQLEditorValue2
        ' 
        Me.SQLEditorValue2.AutoScroll = True
        Me.SQLEditorValue2.CustomTriggers = False
        Me.SQLEditorValue2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SQLEditorValue2.EnableFolding = False
        Me.SQLEditorValue2.Encoding = CType(resources.GetObject("SQLEditorValue2.Encoding"), System.Text.Encoding)
        Me.SQLEditorValue2.IsIconBarVisible = False
        Me.SQLEditorValue2.Location = New System.Drawing.Point(193, 0)
        Me.SQLEditorValue2.Name = "SQLEditorValue2"
        Me.SQLEditorValue2.PopupListsEnabled = True
        Me.SQLEditorValue2.ReflectionClass = Nothing
        Me.SQLEditorValue2.ShowInvalidLines = False
        Me.SQLEditorValue2.ShowLineNumbers = True
        Me.SQLEditorValue2.ShowMatchingBracket = True
        Me.SQLEditorValue2.Size = New System.Drawing.Size(441, 257)
        Me.ToolTipController1.SetSuperTip(Me.SQLEditorValue2, Nothing)
        Me.SQLEditorValue2.Editable = True
        Me.SQLEditorValue2.Enabled = True
    End Sub
#Region "Setup Popups for the Values (this allows a larger area to edit SQL Code"
    ''' <summary>
    ''' Builds the two popup bodies for editing a condition's first and second value in a larger
    ''' area than a cell. Each body is a 300 by 200 control with a bottom bar (key hint on the left,
    ''' OK button on the right) below a value SQL editor. The bodies are attached to their
    ''' containers only at the end.
    ''' </summary>
    Private Sub SetupValuePopups()

        Dim ValueContainerControl As Panel
        Dim ValueBottom As Panel
        Dim ValueRight As Panel
        Dim ValueF4 As Label
        ' These sizes match the PopupFormSize of 300 by 200 given to the containers below.
        m_PopupControlValue1.Height = 200
        m_PopupControlValue2.Height = 200
        m_PopupControlValue1.Width = 300
        m_PopupControlValue2.Width = 300

        ' This provides the drop down.
        Value1PopupContainer.ShowPopupShadow = True
        ' SingleClick opens the popup with one click in the cell, without the drop-down button.
        Value1PopupContainer.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
        Value1PopupContainer.PopupFormSize = New System.Drawing.Size(300, 200)
        Value1PopupContainer.AutoHeight = False

        Value2PopupContainer.ShowPopupShadow = True
        Value2PopupContainer.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
        Value2PopupContainer.PopupFormSize = New System.Drawing.Size(300, 200)
        Value2PopupContainer.AutoHeight = False

        ' Value1 Popup

        ValueBottom = New Panel()
        ValueBottom.Dock = DockStyle.Bottom
        ' 40 pixels leaves room for the two-line hint label and the 20-pixel OK button.
        ValueBottom.Height = 40
        ValueBottom.BorderStyle = BorderStyle.None
        ValueF4 = New Label
        ValueF4.Text = "F4 - Close and Save" & vbNewLine & "Esc - Close; no Save"
        ValueF4.AutoSize = True
        ValueF4.Top = 5
        ValueF4.Left = 3
        ValueBottom.Controls.Add(ValueF4)

        ' The right-docked 60-pixel panel keeps the 50-pixel OK button at the right edge whatever
        ' the popup width.
        ValueRight = New Panel
        ValueRight.Dock = DockStyle.Right
        ValueRight.Width = 60
        ValueBottom.Controls.Add(ValueRight)

        m_PopupValue1OKButton.Height = 20
        m_PopupValue1OKButton.Width = 50
        m_PopupValue1OKButton.Name = "btnOK"
        m_PopupValue1OKButton.Text = "OK"
        m_PopupValue1OKButton.Top = 5
        m_PopupValue1OKButton.Left = 5
        ValueRight.Controls.Add(m_PopupValue1OKButton)

        m_PopupControlValue1.Controls.Add(ValueBottom)
        ' The editor is added after the bottom bar and brought to the front. WinForms docks
        ' controls from the back of the z-order first, so the Fill editor is laid out last and
        ' takes only the space above the 40-pixel bar instead of running under it.
        m_PopupControlValue1.Controls.Add(SQLEditorValue1)
        SQLEditorValue1.BringToFront()

        ' Value2 Popup

        ValueContainerControl = New Panel()
        ValueContainerControl.Dock = DockStyle.Bottom
        ValueContainerControl.Height = 40
        ValueContainerControl.BorderStyle = BorderStyle.None
        ValueF4 = New Label
        ValueF4.Text = "F4 - Close and Save" & vbNewLine & "Esc - Close; no Save"
        ValueF4.AutoSize = True
        ValueF4.Top = 5
        ValueF4.Left = 3
        ValueContainerControl.Controls.Add(ValueF4)

        ValueRight = New Panel
        ValueRight.Dock = DockStyle.Right
        ValueRight.Width = 60
        ValueContainerControl.Controls.Add(ValueRight)

        m_PopupValue2OKButton.Height = 20
        m_PopupValue2OKButton.Width = 50
        m_PopupValue2OKButton.Name = "btnOK"
        m_PopupValue2OKButton.Text = "OK"
        m_PopupValue2OKButton.Top = 5
        m_PopupValue2OKButton.Left = 5
        ValueRight.Controls.Add(m_PopupValue2OKButton)

        m_PopupControlValue2.Controls.Add(ValueContainerControl)
        m_PopupControlValue2.Controls.Add(SQLEditorValue2)
        SQLEditorValue2.BringToFront()

        ' These assignments make each value drop-down show its popup. The QueryPopUp and
        ' QueryResultValue handlers below then move text between the cell and the editor.
        Value1PopupContainer.PopupControl = m_PopupControlValue1
        Value2PopupContainer.PopupControl = m_PopupControlValue2
    End Sub
#End Region

#Region "Setup Columns Popup"
    ''' <summary>
    ''' Sets up m_PopupTreeList, the tree shown in the column popup, with one read-only column bound
    ''' to the World field. Dragging, editing, resizing, tooltips, menus and grid lines are turned
    ''' off so it works only as a chooser, and WorldTreeImages supplies its state icons.
    ''' </summary>
    Public Sub SetupPopupTreeList()
        'Set up the tree list to handle the bindings for this Conditions Tree
        Dim tlcWorld As New TreeListColumn

        tlcWorld.Caption = "World"
        tlcWorld.FieldName = "World"
        tlcWorld.MinWidth = 27
        tlcWorld.Name = "World"
        tlcWorld.OptionsColumn.AllowEdit = False
        tlcWorld.OptionsColumn.AllowMove = False
        tlcWorld.OptionsColumn.AllowSort = False
        tlcWorld.OptionsColumn.ReadOnly = True
        tlcWorld.VisibleIndex = 0
        tlcWorld.Width = 92
        m_PopupTreeList.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {tlcWorld})

        m_PopupTreeList.Dock = System.Windows.Forms.DockStyle.Fill
        m_PopupTreeList.Location = New System.Drawing.Point(0, 0)
        m_PopupTreeList.Name = "PopupWorldTree"
        m_PopupTreeList.OptionsBehavior.DragNodes = False
        m_PopupTreeList.OptionsBehavior.Editable = False
        m_PopupTreeList.OptionsBehavior.ImmediateEditor = False
        m_PopupTreeList.OptionsBehavior.ResizeNodes = False
        m_PopupTreeList.OptionsBehavior.ShowToolTips = False
        m_PopupTreeList.OptionsBehavior.UseTabKey = True
        m_PopupTreeList.OptionsMenu.EnableColumnMenu = False
        m_PopupTreeList.OptionsMenu.EnableFooterMenu = False
        m_PopupTreeList.OptionsView.ShowHorzLines = False
        m_PopupTreeList.OptionsView.ShowIndicator = False
        m_PopupTreeList.OptionsView.ShowVertLines = False
        m_PopupTreeList.Size = New System.Drawing.Size(187, 411)
        m_PopupTreeList.StateImageList = WorldTreeImages
        m_PopupTreeList.TabIndex = 1
        m_PopupTreeList.TreeLevelWidth = GENERIC_FIELD

        ' Setup popup, for selecting columns for the conditions.
        m_PopupControlForTree.Height = 400
        ColumnsContainer.ShowPopupShadow = True
        ColumnsContainer.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
        ColumnsContainer.PopupFormSize = New System.Drawing.Size(300, 400)
        ColumnsContainer.AutoHeight = False

    End Sub

#End Region
#Region "Popup Values for the Condition Values"

    ''' <summary>
    ''' Double-clicking a node accepts the choice. ClosePopup closes with the value kept, which
    ''' raises ColumnsContainer_QueryResultValue to read the selection. Nothing happens if the popup
    ''' is not attached to an editor.
    ''' </summary>
    Private Sub PopupWorldTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_PopupTreeList.DoubleClick
        If Not m_PopupControlForTree.OwnerEdit Is Nothing Then
            CType(m_PopupControlForTree.OwnerEdit, DevExpress.XtraEditors.PopupBaseEdit).ClosePopup()
        End If
    End Sub

    ''' <summary>
    ''' Before the column popup opens, focuses the popup node the selected condition was built from,
    ''' found by the field name in column 0 and the tag stored on the condition node. If either is
    ''' empty, as for a new condition with no field yet, focus stays where it was.
    ''' </summary>
    Private Sub ColumnsContainer_QueryPopUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ColumnsContainer.QueryPopUp
        Dim fieldName As String = ""
        Dim worldTag As String = ""
        Dim selectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        selectedNode = GetSelectedConditionsNode()

        ' worldTag stays empty when the condition node has no tag, which skips the search below.
        If Not selectedNode Is Nothing AndAlso Not selectedNode(0) Is Nothing Then
            fieldName = selectedNode(0)

            If Not selectedNode.Tag Is Nothing Then
                worldTag = selectedNode.Tag
            End If

            If Not fieldName = "" And Not worldTag = "" Then
                SelectNodeBasedOnFieldAndTag(m_PopupTreeList, fieldName, worldTag)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs when the column popup closes with its value kept. Column 0 of the first selected popup
    ''' node becomes the cell value, and that node's tag is copied onto the first selected condition
    ''' node so the next opening can find it again. With no popup selection, e.Value is not set and
    ''' the tag is left unchanged.
    ''' </summary>
    Private Sub ColumnsContainer_QueryResultValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryResultValueEventArgs) Handles ColumnsContainer.QueryResultValue
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tlSelectedConditionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If Not m_PopupTreeList.Selection Is Nothing AndAlso m_PopupTreeList.Selection.Count > 0 Then
            If Not m_PopupTreeList.Selection(0) Is Nothing Then
                tlSelectedConditionNode = m_PopupTreeList.Selection(0)
            End If
        End If

        If Not tlSelectedConditionNode Is Nothing Then
            e.Value = tlSelectedConditionNode(0)
        End If
        NewNode = Nothing
        ' The condition node is taken from cdTree.Selection, not from GetSelectedConditionsNode,
        ' so the tag lands on the first selected row.
        If Not cdTree.Selection Is Nothing AndAlso cdTree.Selection.Count > 0 Then
            If Not cdTree.Selection(0) Is Nothing Then
                NewNode = cdTree.Selection(0)
            End If
        End If

        If Not NewNode Is Nothing AndAlso Not tlSelectedConditionNode Is Nothing Then
            NewNode.Tag = tlSelectedConditionNode.Tag
        End If
        BuildSQL()

    End Sub

    ''' <summary>
    ''' Writes the popup editor's text straight into column 2 of the selected condition, commits any
    ''' open cell edit, closes the popup with its value kept and rebuilds the SQL. Ignored when the
    ''' popup is not attached to an editor.
    ''' </summary>
    Private Sub m_PopupValue1OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_PopupValue1OKButton.Click
        If Not m_PopupControlValue1.OwnerEdit Is Nothing Then
            Dim ConditionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

            If Not ConditionNode Is Nothing Then
                ConditionNode(2) = SQLEditorValue1.Text
            End If
            cdTree.PostEditor()
            cdTree.EndCurrentEdit()
            ' ClosePopup also raises Value1PopupContainer_QueryResultValue, which returns the same
            ' text, so the cell and column 2 agree.
            CType(m_PopupControlValue1.OwnerEdit, DevExpress.XtraEditors.PopupBaseEdit).ClosePopup()
            BuildSQL()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the first OK button, for the second value in column 3.
    ''' </summary>
    Private Sub m_PopupValue2OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_PopupValue2OKButton.Click
        If Not m_PopupControlValue2.OwnerEdit Is Nothing Then
            Dim ConditionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

            If Not ConditionNode Is Nothing Then
                ConditionNode(3) = SQLEditorValue2.Text
            End If
            cdTree.PostEditor()
            cdTree.EndCurrentEdit()
            CType(m_PopupControlValue2.OwnerEdit, DevExpress.XtraEditors.PopupBaseEdit).ClosePopup()
            BuildSQL()
        End If
    End Sub

    ''' <summary>
    ''' The open cell edit is committed first, so a value just typed inline is in column 2 before it
    ''' is copied into the popup editor; otherwise the popup would show the older value. A cell that
    ''' is Nothing opens as an empty editor. With no selected condition, the editor keeps the text
    ''' from its last use.
    ''' </summary>
    Private Sub Value1PopupContainer_QueryPopUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Value1PopupContainer.QueryPopUp
        cdTree.PostEditor()
        cdTree.EndCurrentEdit()

        Dim ConditionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

        If Not ConditionNode Is Nothing Then
            If Not ConditionNode(2) Is Nothing Then
                SQLEditorValue1.Text = ConditionNode(2)
            Else
                SQLEditorValue1.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the first value popup, reading column 3 into the second editor.
    ''' </summary>
    Private Sub Value2PopupContainer_QueryPopUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Value2PopupContainer.QueryPopUp
        cdTree.PostEditor()
        cdTree.EndCurrentEdit()

        Dim ConditionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

        If Not ConditionNode Is Nothing Then
            If Not ConditionNode(3) Is Nothing Then
                SQLEditorValue2.Text = ConditionNode(3)
            Else
                SQLEditorValue2.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' The popup's result is the editor's text, so the cell receives it whenever the popup closes
    ''' with its value kept (OK or F4). CancelPopup from Escape leaves the cell as it was.
    ''' </summary>
    Private Sub Value1PopupContainer_QueryResultValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryResultValueEventArgs) Handles Value1PopupContainer.QueryResultValue
        e.Value = SQLEditorValue1.Text
    End Sub

    Private Sub Value2PopupContainer_QueryResultValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryResultValueEventArgs) Handles Value2PopupContainer.QueryResultValue
        e.Value = SQLEditorValue2.Text
    End Sub
#End Region

    ''' <summary>
    ''' Commits the operator picked from the drop-down into the cell and regenerates the SQL, so the
    ''' condition text follows the operator as soon as the list closes.
    ''' </summary>
    Private Sub cboOperators_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles cboOperators.Closed
        cdTree.PostEditor()
        cdTree.EndCurrentEdit()
        BuildSQL()
    End Sub

#End Region
    Private Sub SQLEditor_KeyPress(ByVal character As Char)
    End Sub
    Private Sub SQLEditorValue1_KeyPress(ByVal character As Char)
    End Sub
    Private Sub SQLEditorValue2_KeyPress(ByVal character As Char)
    End Sub
    ''' <summary>
    ''' F4 does the same as the OK button. Escape closes the popup and discards the edit, as its
    ''' hint says.
    ''' </summary>
    Private Sub SQLEditorValue1_DialogKeyPress(ByVal character As System.Windows.Forms.Keys)
        If character = Windows.Forms.Keys.F4 Then ' This Veto Key was pressed
            ' This branch repeats m_PopupValue1OKButton_Click step for step, so the two must be
            ' changed together.
            If Not m_PopupControlValue1.OwnerEdit Is Nothing Then
                Dim ConditionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

                If Not ConditionNode Is Nothing Then
                    ConditionNode(2) = SQLEditorValue1.Text
                End If
                cdTree.PostEditor()
                cdTree.EndCurrentEdit()
                CType(m_PopupControlValue1.OwnerEdit, DevExpress.XtraEditors.PopupBaseEdit).ClosePopup()
                BuildSQL()
            End If
        End If
        ' CancelPopup does not take the value from Value1PopupContainer_QueryResultValue, and
        ' column 2 is not written; BuildSQL still runs afterwards.
        If character = Windows.Forms.Keys.Escape Then
            If Not m_PopupControlValue1.OwnerEdit Is Nothing Then
                CType(m_PopupControlValue1.OwnerEdit, DevExpress.XtraEditors.PopupBaseEdit).CancelPopup()
            End If
            BuildSQL()
        End If

    End Sub

    ''' <summary>
    ''' Handles the keys for the second value editor: F4 writes column 3 and closes the popup with
    ''' its value kept, while Escape cancels the popup.
    ''' </summary>
    Private Sub SQLEditorValue2_DialogKeyPress(ByVal character As System.Windows.Forms.Keys)
        If character = Windows.Forms.Keys.F4 Then ' This Veto Key was pressed
            ' This branch matches m_PopupValue2OKButton_Click step for step, so the two must be
            ' changed together.
            If Not m_PopupControlValue2.OwnerEdit Is Nothing Then
                Dim ConditionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

                If Not ConditionNode Is Nothing Then
                    ConditionNode(3) = SQLEditorValue2.Text
                End If
                cdTree.PostEditor()
                cdTree.EndCurrentEdit()
                CType(m_PopupControlValue2.OwnerEdit, DevExpress.XtraEditors.PopupBaseEdit).ClosePopup()
                BuildSQL()
            End If
        End If
        If character = Windows.Forms.Keys.Escape Then
            If Not m_PopupControlValue2.OwnerEdit Is Nothing Then
                CType(m_PopupControlValue2.OwnerEdit, DevExpress.XtraEditors.PopupBaseEdit).CancelPopup()
            End If
        End If

    End Sub
End Class
