' Turns the condition tree (cdTree) into SQL condition text and handles the drag-and-drop and
' buttons that edit that tree. BuildSQL walks the root nodes and recurses through
' BuildSQLSubNodes, appending to the shared fields m_SQLCode and m_MetaSQLCode in the same order,
' so the two strings differ only in field text. Each node becomes one parenthesised condition from
' BuildSQLWhereClause, indented by BuildTabs. A node's ImageIndex is its connector: WHERE or
' HAVING on the leading root, AND or OR elsewhere, and the handlers keep that marker on the first
' root node. Drops and new conditions rebuild the SQL at once, while remove, AND/OR and move edits
' change only the tree until btnRefresh calls BuildSQL.
Imports BrasaZa.Globals
Partial Public Class ConditionBuilder
    Inherits DevExpress.XtraEditors.XtraForm

#Region " SQL "

    ''' <summary>
    ''' Rebuilds both SQL strings from scratch, then shows one of them in SQLEditor: index 0 of
    ''' cboShowSQLAs shows real column names, and any other index shows metadata names. If the
    ''' editor or tree is missing, it returns with both fields empty and the editor untouched.
    ''' </summary>
    Private Sub BuildSQL()
        Dim ln As String = ControlChars.CrLf
        Dim FirstOfALevel As Boolean = True
        Dim OpeningParens As String = ""

        ' Both fields are only ever appended to with +=, so without this reset each rebuild would
        ' add to the previous output.
        m_SQLCode = ""
        m_MetaSQLCode = ""

        If SQLEditor Is Nothing Then
            Exit Sub
        End If

        If cdTree Is Nothing Then
            Exit Sub
        End If

        ' An empty tree clears the editor instead of leaving stale SQL in it.
        If cdTree.Nodes.Count = 0 Then
            SQLEditor.Text = m_SQLCode
            SQLEditor.Refresh()

            ' DoEvents lets the pending repaint run, so the editor updates before control returns.
            Application.DoEvents()
            Exit Sub
        End If

        Dim CurrentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        For Each CurrentNode In cdTree.Nodes
            OpeningParens = ""
            ' A node with children opens an extra group parenthesis that the ")" added after
            ' recursion closes. For example, root x=1 with child AND y=2 gives "((x = 1)", then a
            ' newline, a tab and " AND (y = 2)", then ")".
            If CurrentNode.Nodes.Count > 0 Then
                OpeningParens = "("
            End If
            ' FirstOfALevel only suppresses the newline before the first root. The AND or OR text
            ' comes from each node's icon inside BuildSQLWhereClause.
            m_SQLCode += IIf(FirstOfALevel, "", ln) + BuildTabs(CurrentNode) + BuildSQLWhereClause(CurrentNode, SQLGenerationTypes.UseActualColumnNames, OpeningParens)
            m_MetaSQLCode += IIf(FirstOfALevel, "", ln) + BuildTabs(CurrentNode) + BuildSQLWhereClause(CurrentNode, SQLGenerationTypes.UseMetadataNames, OpeningParens)

            If FirstOfALevel Then
                FirstOfALevel = False
            End If

            If CurrentNode.Nodes.Count > 0 Then
                BuildSQLSubNodes(CurrentNode)
                m_SQLCode += ")"
                m_MetaSQLCode += ")"
            End If

        Next

        ' Both strings are already built, so switching the display only needs a rebuild to swap
        ' the text.
        If cboShowSQLAs.SelectedIndex = 0 Then
            SQLEditor.Text = m_SQLCode
            SQLEditor.Refresh()

            Application.DoEvents()
        Else
            SQLEditor.Text = m_MetaSQLCode
            SQLEditor.Refresh()

            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Depth-first recursion that appends to the same shared fields, so it must run inside BuildSQL
    ''' after the reset. Each child always starts with a newline because its parent's text is
    ''' already written.
    ''' </summary>
    Private Sub BuildSQLSubNodes(ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim ln As String = ControlChars.CrLf
        Dim OpeningParens As String = ""

        Dim CurrentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        For Each CurrentNode In StartingNode.Nodes
            OpeningParens = ""
            If CurrentNode.Nodes.Count > 0 Then
                OpeningParens = "("
            End If

            m_SQLCode += ln + BuildTabs(CurrentNode) + BuildSQLWhereClause(CurrentNode, SQLGenerationTypes.UseActualColumnNames, OpeningParens)
            m_MetaSQLCode += ln + BuildTabs(CurrentNode) + BuildSQLWhereClause(CurrentNode, SQLGenerationTypes.UseMetadataNames, OpeningParens)

            If CurrentNode.Nodes.Count > 0 Then
                BuildSQLSubNodes(CurrentNode)

                m_SQLCode += ")"
                m_MetaSQLCode += ")"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds one node's text: connector prefix, optional group parenthesis, then "(" field
    ''' operator value ")". Columns 0 to 3 hold field, operator, value1 and value2. Blank columns
    ''' become placeholders such as "&lt;field&gt;", so incomplete rows still render.
    ''' </summary>
    Private Function BuildSQLWhereClause(ByVal n As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal SqlType As SQLGenerationTypes, ByVal OpeningParen As String) As String
        Dim SQLString As String = ""
        Dim tag As Integer = 0
        Dim FieldID As String = ""
        Dim FileID As String = ""
        Dim ConditionType As String = ""
        Dim Fld As String = ""
        Dim Oper As String = ""
        Dim Val1 As String = ""
        Dim Val2 As String = ""
        Dim ConditionPrefix As String = " AND "

        ' FieldID as read after this call decides the real column name written in the actual-names
        ' output below.
        ParseFieldIds(n, tag, FieldID, FileID)

        'Show "Where" or "And" or "Or"?
        Select Case n.ImageIndex
            Case WHERE_ICON
                ConditionPrefix = ""
            Case HAVING_ICON
                ConditionPrefix = ""
            Case AND_ICON
                ConditionPrefix = " AND "
            Case OR_ICON
                ConditionPrefix = " OR "
        End Select

        ' For example, an OR node that has children starts with " OR ((".
        SQLString = ConditionPrefix + OpeningParen + "("

        ' Non-blank values come back padded with spaces, so "=" becomes " = " and the pieces
        ' concatenate without extra separators.
        Fld = GetConditionColumnValue(n.Item(0), "<field>")
        Oper = GetConditionColumnValue(n.Item(1), " <operator> ")
        Val1 = ClearOutTrailingNewlines(GetConditionColumnValue(n.Item(2), "<value1>"))
        Val2 = ClearOutTrailingNewlines(GetConditionColumnValue(n.Item(3), "<value2>"))

        ' Real names come from FormatField(FieldID), or "<field>" when FieldID is Nothing or
        ' blank. Metadata output uses the column 0 text as shown in the tree.
        If SqlType = SQLGenerationTypes.UseActualColumnNames Then
            'Displaying the SQL, so Use the actual column names
            If FieldID IsNot Nothing Then
                If FieldID.Trim <> "" Then
                    SQLString += Globals.FormatField(FieldID)
                Else
                    SQLString += "<field>"
                End If
            Else
                SQLString += "<field>"
            End If
        Else
            'Method is being compiled for execution, so we want to use metadata names
            SQLString += Fld
        End If

        SQLString += Oper
        ' Matching uses the raw column 1 value, not the padded Oper, so it is exact and
        ' case-sensitive. A Nothing operator becomes "" through CStr and falls to Case Else.
        Select Case CStr(n.Item(1))
            Case "=", ">", "<", ">=", "<=", "<>", "!=", "!<", "!>"
                SQLString += Val1

            ' The value list is wrapped in parentheses unless it already starts with "(" after
            ' leading spaces are trimmed. For example, " 'a','b' " becomes "( 'a','b' )" and a
            ' blank value becomes "(<value1>)".
            Case "IN", "NOT IN", "LIKE", "EXISTS"
                ConditionType = ""
                ConditionType = Val1
                If ConditionType Is Nothing Then
                    Exit Select
                End If
                If ConditionType.Length > 0 Then
                    If ConditionType.TrimStart().StartsWith("(") Then
                        SQLString += ConditionType
                    Else
                        SQLString += "(" + ConditionType + ")"
                    End If
                End If

            ' With padded values " 1 " and " 5 ", this yields " 1  AND  5 ".
            Case "BETWEEN"
                SQLString += Val1 + " AND " + Val2

            ' The null tests take no value, so the operator text alone completes the condition.
            Case "IS NULL"
            Case "IS NOT NULL"

            ' Any other operator text, including a blank operator, is followed by value1.
            Case Else
                SQLString += Val1

        End Select
        ' Closes only the condition's own parenthesis. A group parenthesis opened for children is
        ' closed by the caller after recursion.
        SQLString += ")"

        Return SQLString
    End Function

    ''' <summary>
    ''' Pads a non-blank value with one space on each side, for example "Price" becomes " Price ".
    ''' Nothing or whitespace returns DefaultValue unchanged.
    ''' </summary>
    Private Function GetConditionColumnValue(ByVal value As Object, ByVal DefaultValue As String) As String
        Dim ColumnParse As String = ""

        If value IsNot Nothing Then
            If CStr(value).Trim <> "" Then
                ColumnParse += " " + CStr(value) + " "
            Else
                ColumnParse += DefaultValue
            End If
        Else
            ColumnParse += DefaultValue
        End If

        GetConditionColumnValue = ColumnParse
    End Function

    ''' <summary>
    ''' Returns one tab per tree level: root level 0 gives "", and a grandchild gives two tabs. This
    ''' is layout only and has no effect on the condition's meaning.
    ''' </summary>
    Private Function BuildTabs(ByVal n As DevExpress.XtraTreeList.Nodes.TreeListNode) As String
        Dim TheString As String = ""
        Dim i As Integer = 0

        TheString = ""
        For i = 0 To n.Level - 1
            TheString += ControlChars.Tab
        Next

        BuildTabs = TheString

    End Function

#End Region

#Region " World Tree "

    Private Sub cboConditionType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConditionType.SelectedIndexChanged
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Only the first root node carries the WHERE or HAVING marker, so changing the condition
        ' type restyles only that node.
        If cdTree.Nodes Is Nothing = False AndAlso cdTree.Nodes.Count > 0 Then
            n = cdTree.Nodes(0)
            If n Is Nothing = False Then
                ' Index 1 means HAVING and any other index means WHERE. Both icons give an empty
                ' prefix in BuildSQLWhereClause, so the generated text stays the same.
                If cboConditionType.SelectedIndex = 1 Then
                    n.ImageIndex = HAVING_ICON
                    n.SelectImageIndex = HAVING_ICON
                Else
                    n.ImageIndex = WHERE_ICON
                    n.SelectImageIndex = WHERE_ICON
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the first offered format is a tree-list node, the drop effect is set to None, so nodes
    ''' cannot be dropped onto the world tree.
    ''' </summary>
    Private Sub WorldTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WorldTree.DragEnter
        Dim RowNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim fmts As String()

        'Hover over an ItemList
        fmts = e.Data.GetFormats(True)
        If fmts(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            'Someone is over the new world tree
            RowNode = CType(e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode"), DevExpress.XtraTreeList.Nodes.TreeListNode)
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Replaces the drag cursor with one drawn from the first selected node's column 0 text, in the
    ''' form's font at size 8 bold. Default cursors are switched off only when Cursor_FromText
    ''' returns a cursor.
    ''' </summary>
    Private Sub WorldTree_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles WorldTree.GiveFeedback
        Dim cur As Cursor = Cursors.Default
        If WorldTree.Selection Is Nothing = False AndAlso _
                        WorldTree.Selection.Count > 0 AndAlso _
                        WorldTree.Selection(0) Is Nothing = False Then

            cur = Cursor_FromText(WorldTree.Selection(0).GetDisplayText(0), Me.Font.FontFamily, 8, FontStyle.Bold)
            If cur Is Nothing = False Then
                e.UseDefaultCursors = False
                Me.Cursor = cur
            End If
        End If
    End Sub

    ''' <summary>
    ''' GiveFeedback leaves the custom cursor on the form, so it is reset here when the drag ends by
    ''' drop or by cancel.
    ''' </summary>
    Private Sub WorldTree_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles WorldTree.QueryContinueDrag
        If e.Action = DragAction.Drop Then
            Me.Cursor = Cursors.Default
        End If
        If e.Action = DragAction.Cancel Then
            Me.Cursor = Cursors.Default
        End If
    End Sub

#End Region

#Region " Condition Tree Drag and Drop "

    Private Sub cdTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cdTree.DragDrop
        Dim RowNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim DropNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim fmts As String()
        Dim hti As DevExpress.XtraTreeList.TreeListHitInfo

        ' e.X and e.Y are screen coordinates, and CalcHitInfo needs client coordinates to find the
        ' node under the pointer.
        Dim p As New Point(e.X, e.Y)
        Dim ClientPoint As Point = cdTree.PointToClient(p)
        hti = cdTree.CalcHitInfo(ClientPoint)

        'Dropping an ItemList
        fmts = e.Data.GetFormats(True)
        If fmts(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            'Someone dropped an item on this list
            RowNode = CType(e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode"), DevExpress.XtraTreeList.Nodes.TreeListNode)

            ' Dropping on blank space moves a cdTree node to root level or appends a field node as
            ' a new root. Dropping on a node nests a field from another tree under it, or moves a
            ' node of this tree beneath the target.
            DropNode = hti.Node

            If DropNode Is Nothing = True Then
                'Dropped on Blank space in the tree
                If RowNode.TreeList.Name = "cdTree" Then
                    'Moving nodes in this tree around
                    cdTree.MoveNode(RowNode, Nothing, True)
                    e.Effect = DragDropEffects.None
                Else
                    If IsNodeAFieldNode(RowNode) Then
                        'Adding a new field to the Conditions Tree
                        AddConditionTreeNodeFromWorldNode(RowNode, DropNode)
                        e.Effect = DragDropEffects.None
                    End If
                End If
            Else
                'Dropped on a valid location on the tree
                If RowNode.TreeList.Name <> DropNode.TreeList.Name Or DropNode Is Nothing Then
                    'Dropped a World Tree Node on the Condition Tree
                    If IsNodeAFieldNode(RowNode) Then
                        ' The new condition becomes a child of the target node, so its text lands
                        ' inside the target's group parentheses.
                        AddConditionTreeNodeFromWorldNode(RowNode, DropNode)
                        e.Effect = DragDropEffects.None
                    End If
                Else
                    'Moving nodes in tree around
                    cdTree.MoveNode(RowNode, DropNode, True)
                    e.Effect = DragDropEffects.None
                End If
            End If
        End If

        ' Rebuilds after every drop so the editor reflects added or moved nodes.
        BuildSQL()
    End Sub

    ''' <summary>
    ''' Only nodes that IsNodeAFieldNode accepts show the Copy effect, and all other dragged nodes
    ''' show None.
    ''' </summary>
    Private Sub cdTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cdTree.DragEnter
        Dim RowNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim fmts As String()
        Dim FoundMatch As Boolean = False

        'Hover over an ItemList
        fmts = e.Data.GetFormats(True)
        If fmts(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            'Someone is over the new world tree
            RowNode = CType(e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode"), DevExpress.XtraTreeList.Nodes.TreeListNode)

            If IsNodeAFieldNode(RowNode) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

#End Region

#Region " Conditions TreeList "

    ''' <summary>
    ''' Appends a condition row with the field label in column 0 and empty operator and value
    ''' columns. The label of an aggregate entry names its parent, for example "SUM: Amount", and
    ''' metadata SQL uses that label as the field text.
    ''' </summary>
    Private Function AddConditionTreeNodeFromWorldNode(ByVal FromWorldNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim FileColumnSeperator As String = ""

        Dim tag As Integer
        Dim FieldID As String = ""

        ParseFieldIds(FromWorldNode, tag, FieldID, FileColumnSeperator)

        If FromWorldNode(0) = "SUM" Or _
           FromWorldNode(0) = "AVG" Or _
           FromWorldNode(0) = "COUNT" Or _
           FromWorldNode(0) = "MIN" Or _
           FromWorldNode(0) = "MAX" Or _
           FromWorldNode(0) = "STDEV" Or _
           FromWorldNode(0) = "GROUP" Or _
           FromWorldNode(0) = "AsDefined" Then

            If FromWorldNode.ParentNode Is Nothing = False Then
                NewNode = cdTree.AppendNode(New Object() {FromWorldNode(0) + ": " + FromWorldNode.ParentNode(0), Nothing, Nothing, Nothing}, ParentNode)
            Else
                NewNode = cdTree.AppendNode(New Object() {FromWorldNode(0), Nothing, Nothing, Nothing}, ParentNode)
            End If
        Else
            NewNode = cdTree.AppendNode(New Object() {FromWorldNode(0), Nothing, Nothing, Nothing}, ParentNode)
        End If

        ' The condition node takes the world node's Tag value, so both nodes carry the same
        ' identifying data.
        NewNode.Tag = FromWorldNode.Tag

        ' Nodes.Count counts root nodes only. A new root that is the only root becomes WHERE or
        ' HAVING, following cboConditionType; a node under a parent always becomes AND.
        If cdTree.Nodes.Count <= 1 Then
            'First node of conditions tree 
            If ParentNode Is Nothing = False Then
                NewNode.ImageIndex = AND_ICON
                NewNode.SelectImageIndex = AND_ICON
            Else
                If cboConditionType.SelectedIndex = 1 Then  'HAVING
                    NewNode.ImageIndex = HAVING_ICON
                    NewNode.SelectImageIndex = HAVING_ICON
                Else
                    NewNode.ImageIndex = WHERE_ICON
                    NewNode.SelectImageIndex = WHERE_ICON
                End If
            End If
        Else
            'More than 1 node
            NewNode.ImageIndex = AND_ICON
            NewNode.SelectImageIndex = AND_ICON
        End If

        Return NewNode
    End Function

#End Region

#Region " Conditions Tree Buttons "

    ''' <summary>
    ''' Appends an empty root row. For example, a second root built in metadata mode renders as "
    ''' AND (&lt;field&gt; &lt;operator&gt; &lt;value1&gt;)" until the columns are filled.
    ''' </summary>
    Private Sub btnCreateCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateCondition.Click
        Dim NewConditionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        NewConditionNode = cdTree.AppendNode(New Object() {Nothing, Nothing, Nothing, Nothing}, Nothing)

        ' Same rule as for dropped fields: only the sole root node gets WHERE or HAVING.
        If cdTree.Nodes.Count <= 1 Then
            If cboConditionType.SelectedIndex = 1 Then  'HAVING
                NewConditionNode.ImageIndex = HAVING_ICON
                NewConditionNode.SelectImageIndex = HAVING_ICON
            Else
                NewConditionNode.ImageIndex = WHERE_ICON
                NewConditionNode.SelectImageIndex = WHERE_ICON
            End If
        Else
            NewConditionNode.ImageIndex = AND_ICON
            NewConditionNode.SelectImageIndex = AND_ICON
        End If

        Call BuildSQL()
    End Sub

    Private Sub btnRemoveCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveCondition.Click
        ' A child is removed from its parent. A root is removed only when it lacks the WHERE or
        ' HAVING marker, so the leading condition cannot be deleted. The SQL is not rebuilt here.
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

        If n Is Nothing = False Then
            If n.ParentNode Is Nothing = False Then
                'This is a child node
                n.ParentNode.Nodes.Remove(n)
            End If
            If n.ParentNode Is Nothing = True Then
                'This is the root node
                If n.ImageIndex = WHERE_ICON Or n.ImageIndex = HAVING_ICON Then
                    Exit Sub
                Else
                    cdTree.Nodes.Remove(n)
                End If
            End If
        End If
    End Sub

    Private Sub btnSetToAND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetToAND.Click
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

        If n Is Nothing = False Then
            ' And binds tighter than Or, so this reads (not WHERE and not HAVING) or has a parent.
            ' The first root node keeps its WHERE or HAVING marker, while a child node can always
            ' be switched.
            If n.ImageIndex <> WHERE_ICON And n.ImageIndex <> HAVING_ICON Or n.ParentNode Is Nothing = False Then
                ' Only the icon changes. The new AND connector appears in the SQL on the next
                ' BuildSQL.
                n.ImageIndex = AND_ICON
                n.SelectImageIndex = AND_ICON
            End If
        End If
    End Sub

    Private Sub btnSetToOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetToOR.Click
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

        If n Is Nothing = False Then
            ' Same precedence as in btnSetToAND_Click: only a root WHERE or HAVING node is left
            ' unchanged.
            If n.ImageIndex <> WHERE_ICON And n.ImageIndex <> HAVING_ICON Or n.ParentNode Is Nothing = False Then
                ' As with AND, the new OR connector appears in the SQL only after the next
                ' rebuild.
                n.ImageIndex = OR_ICON
                n.SelectImageIndex = OR_ICON
            End If
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Needed after the edits in this region that change the tree without rebuilding the SQL.
        Call BuildSQL()
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

        If n Is Nothing = False Then
            ' A WHERE or HAVING node is never moved up, because it already heads the list.
            If n.ImageIndex <> WHERE_ICON And n.ImageIndex <> HAVING_ICON Then
                If n.PrevNode Is Nothing = False Then
                    ' Moving above the WHERE or HAVING node swaps the markers first. The node that
                    ' ends up first still has no AND or OR prefix, and the displaced node takes
                    ' over this node's connector.
                    If n.PrevNode.ImageIndex = WHERE_ICON Or _
                       n.PrevNode.ImageIndex = HAVING_ICON Then
                        n.PrevNode.ImageIndex = n.ImageIndex
                        n.PrevNode.SelectImageIndex = n.SelectImageIndex
                        ' The new marker comes from cboConditionType instead of being copied from
                        ' the displaced node. For example, [WHERE A, OR B] with B moved up becomes
                        ' [WHERE B, OR A].
                        If cboConditionType.SelectedIndex = 1 Then  'HAVING
                            n.ImageIndex = HAVING_ICON
                            n.SelectImageIndex = HAVING_ICON
                        Else
                            n.ImageIndex = WHERE_ICON
                            n.SelectImageIndex = WHERE_ICON
                        End If
                        ' Placing n at its previous sibling's index moves it one step up.
                        cdTree.SetNodeIndex(n, cdTree.GetNodeIndex(n.PrevNode))
                        cdTree.Refresh()
                        Application.DoEvents()
                    Else
                        cdTree.SetNodeIndex(n, cdTree.GetNodeIndex(n.PrevNode))
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()

        If n Is Nothing = False Then
            ' The WHERE or HAVING node can only move down by handing its marker to the next
            ' sibling and taking that sibling's connector, so the leading condition never gets an
            ' AND or OR prefix.
            If n.ImageIndex = WHERE_ICON Or n.ImageIndex = HAVING_ICON Then
                If n.NextNode Is Nothing = False Then
                    ' For example, [WHERE A, AND B, C] with A moved down becomes [WHERE B, AND A,
                    ' C].
                    n.ImageIndex = n.NextNode.ImageIndex
                    n.SelectImageIndex = n.NextNode.SelectImageIndex
                    If cboConditionType.SelectedIndex = 1 Then  'HAVING
                        n.NextNode.ImageIndex = HAVING_ICON
                        n.NextNode.SelectImageIndex = HAVING_ICON
                    Else
                        n.NextNode.ImageIndex = WHERE_ICON
                        n.NextNode.SelectImageIndex = WHERE_ICON
                    End If
                    cdTree.SetNodeIndex(n, cdTree.GetNodeIndex(n.NextNode))
                    cdTree.Refresh()
                    Application.DoEvents()
                End If
            Else
                ' A node without the marker is never first, so moving it down needs no marker
                ' swap.
                If n.NextNode Is Nothing = False Then
                    cdTree.SetNodeIndex(n, cdTree.GetNodeIndex(n.NextNode))
                    cdTree.Refresh()
                    Application.DoEvents()
                End If
            End If
        End If
    End Sub

#End Region

#Region " Values Tree "

    Private Sub btnGetValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetValues.Click
        ' The button and the context-menu item behave the same because both open the same
        ' value-selection list.
        PopupFieldValuesSelectionList()
    End Sub

    Private Sub GetFieldValuesFromDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetFieldValuesFromDatabaseToolStripMenuItem.Click
        PopupFieldValuesSelectionList()
    End Sub

#End Region

End Class
