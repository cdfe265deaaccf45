' Builds a dialog for editing query conditions, and fills its field trees from a WorldTreeObject.
' Both constructors set the same initial state, including the SQL editor controls that
' SetupSQLEditors configures. The Load handler then sizes the form and fills both trees, the
' operator list and the conditions tree, and applies read-only mode. Under each numeric or
' calculated field, the main tree gets child nodes whose tags carry aggregate SQL. Each edit or
' change of focus in the conditions tree rebuilds the SQL preview. OK builds the Conditions object
' before Status becomes True, so a caller that reads Status after the dialog closes only sees True
' once ConditionsObject has been rebuilt.
Imports DevExpress.Skins
Imports QueryDesigner.Documents
Imports VB = Microsoft.VisualBasic

Imports QueryDesigner.QueryDesignObjects
Imports QueryDesigner.Utilities

Partial Public Class ConditionBuilder
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Starts a new, empty condition set under the given name. The editor and popup controls are
    ''' created before SetupSQLEditors runs, because it works on those instances. UserId starts at
    ''' -1, which hides the parameter wizard unless the caller sets UserId before Load.
    ''' </summary>
    Public Sub New(ByVal n As QueryDesigner.Documents.WorldTreeObject, ByVal ConditionName As String, ByRef ParentDocument As QueryDesigner.Documents.ERDocument, ByVal ConnObj As DBInstance.DatabaseClasses.ConnectionObject, ByVal WebServiceURL As String, ByRef ParentQuery As QueryDesigner.Documents.QueryDocument)
        Me.InitializeComponent()
        m_ParentQuery = ParentQuery
        WorldObject = n
        WorldConnectionObject = ConnObj
        m_WorldsUserHasAccessTo = Nothing
        m_UserId = -1
        m_UserName = ""
        m_WebServiceDescriptor = WebServiceURL
        m_Status = False
        m_ParentDocument = ParentDocument
        m_Conditions = New Conditions
        m_Conditions.ConditionName = ConditionName

        m_PopupTreeList = New DevExpress.XtraTreeList.TreeList
        m_PopupControlForTree = New DevExpress.XtraEditors.PopupContainerControl()
        m_SQLCode = ""
        m_MetaSQLCode = ""
        SQLEditor = New DorbeTo.DorbeToControl
        SQLEditorValue1 = New DorbeTo.DorbeToControl
        SQLEditorValue2 = New DorbeTo.DorbeToControl

        m_PopupControlValue1 = New DevExpress.XtraEditors.PopupContainerControl()
        m_PopupControlValue2 = New DevExpress.XtraEditors.PopupContainerControl()
        m_PopupValue1OKButton = New System.Windows.Forms.Button
        m_PopupValue2OKButton = New System.Windows.Forms.Button
        m_ReadOnly = False

        Me.SetupSQLEditors()
    End Sub

    ''' <summary>
    ''' Matches the other constructor, except that it edits an existing Conditions object in place
    ''' instead of creating one. The caller's object is stored by reference, so
    ''' BuildConditionsObject on OK works on what the caller passed in.
    ''' </summary>
    Public Sub New(ByVal n As QueryDesigner.Documents.WorldTreeObject, ByVal ConditionsObject As QueryDesigner.Documents.Conditions, ByRef ParentDocument As QueryDesigner.Documents.ERDocument, ByVal ConnObj As DBInstance.DatabaseClasses.ConnectionObject, ByVal WebServiceURL As String, ByRef ParentQuery As QueryDesigner.Documents.QueryDocument)
        Me.InitializeComponent()
        m_ParentQuery = ParentQuery
        WorldObject = n
        WorldConnectionObject = ConnObj
        m_WorldsUserHasAccessTo = Nothing
        m_UserId = -1
        m_UserName = ""
        m_WebServiceDescriptor = WebServiceURL
        m_Status = False
        m_ParentDocument = ParentDocument
        m_Conditions = ConditionsObject

        m_PopupTreeList = New DevExpress.XtraTreeList.TreeList
        m_PopupControlForTree = New DevExpress.XtraEditors.PopupContainerControl()
        m_SQLCode = ""
        m_MetaSQLCode = ""

        SQLEditor = New DorbeTo.DorbeToControl
        SQLEditorValue1 = New DorbeTo.DorbeToControl
        SQLEditorValue2 = New DorbeTo.DorbeToControl

        m_PopupControlValue1 = New DevExpress.XtraEditors.PopupContainerControl()
        m_PopupControlValue2 = New DevExpress.XtraEditors.PopupContainerControl()

        m_PopupValue1OKButton = New System.Windows.Forms.Button
        m_PopupValue2OKButton = New System.Windows.Forms.Button

        m_ReadOnly = False
        Me.SetupSQLEditors()
    End Sub

    ''' <summary>
    ''' IsReadOnly, UserId and the other settable properties only take effect if they are set before
    ''' Load, because this handler reads them just once.
    ''' </summary>
    Private Sub ConditionBuilder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Try to see if we can make the dialog a little larger
        Dim ScreenWidth As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Dim ScreenHeight As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height

        ' Sizes the form to 80% by 60% of the primary screen and centres it horizontally, with the
        ' top offset at a quarter of the spare height. For example, on a 1920x1080 screen: Width
        ' 1536, Height 648, Left (1920-1536)/2 = 192, Top (1080-648)/4 = 108.
        Me.Width = CInt(ScreenWidth * 0.8)
        Me.Height = CInt(ScreenHeight * 0.6)
        Me.Left = CInt((ScreenWidth - Me.Width) / 2)
        Me.Top = CInt((ScreenHeight - Me.Height) / 4)
        SQLEditor.SetHighlighting("ANSISQL")
        SQLEditorValue1.SetHighlighting("ANSISQL")
        SQLEditorValue2.SetHighlighting("ANSISQL")


        ' The value popups are set up before the trees and the conditions grid are loaded.
        Me.SetupValuePopups()


        'Load the world data
        SetWorldNodes(WorldObject)

        'Load the operators
        Me.LoadOperators()

        'Load the conditions tree
        Me.LoadConditionsTree()

        ' Setting the index raises SelectedIndexChanged, which calls BuildSQL.
        cboShowSQLAs.SelectedIndex = 0

        ' The stored SQL is shown as it is. Later edits to the conditions tree replace it through
        ' BuildSQL.
        SQLEditor.Text = m_Conditions.ActualSQL

        ' HAVING maps to combo index 1, and any other condition type falls back to index 0.
        If m_Conditions.ConditionSQLType = Conditions.ConditionSQLTypes.HAVING Then
            Me.cboConditionType.SelectedIndex = 1
        Else
            Me.cboConditionType.SelectedIndex = 0
        End If

        'Should we show the wizard button?
        ShowHideParameterWizardButton()


        ' GetBackColor for CurrentSkin 
        m_CurrentBackColor = CommonSkins.GetSkin(WorldTree.LookAndFeel).TranslateColor(Me.BackColor)

        ' These handlers are attached here rather than in the constructors, so the editors only
        ' respond to keys once the form has loaded.
        AddHandler SQLEditor.EditorKeyPress, AddressOf SQLEditor_KeyPress
        AddHandler SQLEditorValue1.EditorKeyPress, AddressOf SQLEditorValue1_KeyPress
        AddHandler SQLEditorValue2.EditorKeyPress, AddressOf SQLEditorValue2_KeyPress

        AddHandler SQLEditorValue1.DialogKeyPress, AddressOf SQLEditorValue1_DialogKeyPress
        AddHandler SQLEditorValue2.DialogKeyPress, AddressOf SQLEditorValue2_DialogKeyPress

        ' Read-only mode disables every editing path: buttons, dragging in both trees, cell
        ' editing in the four condition columns, the OK button and the condition type. Cancel
        ' stays as the only way out and is relabelled Close.
        If m_ReadOnly Then
            Me.btnCreateCondition.Enabled = False
            Me.btnRemoveCondition.Enabled = False
            Me.btnRefresh.Enabled = False
            Me.btnSetToAND.Enabled = False
            Me.btnSetToOR.Enabled = False
            Me.btnMoveUp.Enabled = False
            Me.btnMoveDown.Enabled = False
            Me.btnGetValues.Enabled = False
            Me.btnParameterWizard.Enabled = False

            Me.WorldTree.OptionsBehavior.DragNodes = False

            Me.cdTree.OptionsBehavior.DragNodes = False
            Me.cColumnName.OptionsColumn.AllowEdit = False
            Me.cOperator.OptionsColumn.AllowEdit = False
            Me.cValue1.OptionsColumn.AllowEdit = False
            Me.cValue2.OptionsColumn.AllowEdit = False

            Me.btnOK.Enabled = False
            Me.btnCancel.Text = "Close"

            Me.cboConditionType.Enabled = False

        End If
    End Sub

#Region " Public Properties "
    ''' <summary>
    ''' True only after OK has been clicked and the conditions object has been rebuilt. Cancel, or
    ''' closing the form any other way, leaves it False.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            Return m_ReadOnly
        End Get
        Set(ByVal value As Boolean)
            m_ReadOnly = value
        End Set
    End Property
    Public Property ConditionsObject() As QueryDesigner.Documents.Conditions
        Get
            Return m_Conditions
        End Get
        Set(ByVal Value As QueryDesigner.Documents.Conditions)
            m_Conditions = Value
        End Set
    End Property
    Public Property WorldsUserHasAccessTo() As System.Collections.Hashtable
        Get
            Return m_WorldsUserHasAccessTo
        End Get
        Set(ByVal Value As System.Collections.Hashtable)
            Me.m_WorldsUserHasAccessTo = Value
        End Set
    End Property
    ''' <summary>
    ''' Values at or below -1 hide the parameter wizard button. The constructors start it at -1.
    ''' </summary>
    Public Property UserId() As Integer
        Get
            Return Me.m_UserId
        End Get
        Set(ByVal Value As Integer)
            Me.m_UserId = Value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return Me.m_UserName
        End Get
        Set(ByVal Value As String)
            Me.m_UserName = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Fills the main tree first, then builds and fills the popup tree. The popup is attached to
    ''' ColumnsContainer only when the popup tree has at least one node, so an empty world leaves
    ''' ColumnsContainer's popup as it was.
    ''' </summary>
    Public Sub SetWorldNodes(ByVal n As QueryDesigner.Documents.WorldTreeObject)
        Me.LoadWorldTree(n)
        Me.SetupPopupTreeList()
        Me.LoadPopupWorldTree(n)
        If m_PopupTreeList.Nodes.Count > 0 Then
            m_PopupTreeList.ExpandAll()
            m_PopupControlForTree.Controls.Add(Me.m_PopupTreeList)
            ColumnsContainer.PopupControl = m_PopupControlForTree
        End If
    End Sub
    ''' <summary>
    ''' The top-level nodes "Roles", "Common Conditions" and "Hierarchies" are left out of the main
    ''' tree, along with everything under them. The popup tree still includes them.
    ''' </summary>
    Private Sub LoadWorldTree(ByVal WorldObject As QueryDesigner.Documents.WorldTreeObject)
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim WorldNode As QueryDesigner.Documents.WorldTreeNode

        For Each WorldNode In WorldObject.Nodes
            If WorldNode.NodeText = "Roles" Or WorldNode.NodeText = "Common Conditions" Or WorldNode.NodeText = "Hierarchies" Then
                ' Jumps to the label just before Next and skips this node, in the same way as
                ' Continue For.
                GoTo NextWorldNode
            End If


            NewNode = AddWorldTreeNode(WorldNode, Nothing)


            LoadWorldTreeObjectsRecursively(NewNode, WorldNode)

            NewNode.Expanded = True
NextWorldNode:
        Next
    End Sub

    ''' <summary>
    ''' A node is given its aggregate children only when its tag contains the first tag delimiter.
    ''' They are appended before recursing, so they come ahead of the node's own world children.
    ''' Top-level nodes are never checked for the delimiter.
    ''' </summary>
    Private Sub LoadWorldTreeObjectsRecursively(ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal WorldNode As QueryDesigner.Documents.WorldTreeNode)
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim NextLevelWorldNode As QueryDesigner.Documents.WorldTreeNode

        For Each NextLevelWorldNode In WorldNode.Nodes
            NewNode = AddWorldTreeNode(NextLevelWorldNode, StartingNode)

            If InStr(NextLevelWorldNode.NodeTag, BrasaZa.MyTagDelimiter(0)) > 0 Then
                AddSQLNodesToParent(WorldTree, NewNode)
            End If

            If NextLevelWorldNode.Nodes.Count > 0 Then
                LoadWorldTreeObjectsRecursively(NewNode, NextLevelWorldNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The tag is copied from the world node, because later parsing reads field ids from the tag.
    ''' The node's state image holds the world node's image index, which the aggregate code later
    ''' compares with NUMBER_FIELD and CALC_FIELD.
    ''' </summary>
    Private Function AddWorldTreeNode(ByVal WorldNode As QueryDesigner.Documents.WorldTreeNode, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        NewNode = WorldTree.AppendNode(New Object() {WorldNode.NodeText}, ParentNode)
        NewNode.Tag = WorldNode.NodeTag

        NewNode.StateImageIndex = WorldNode.NodeImageIndex 'this should be the field type :)
        Return NewNode
    End Function

    ''' <summary>
    ''' Appends the aggregate choices under a field node. Numeric and calculated fields get eight:
    ''' SUM, AVG, COUNT, MIN, MAX, STDEV, GROUP and AsDefined. Any other field gets five: GROUP,
    ''' COUNT, MIN, MAX and AsDefined.
    ''' </summary>
    Private Sub AddSQLNodesToParent(ByRef wTree As DevExpress.XtraTreeList.TreeList, ByRef ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim FieldId As Integer = -1
        Dim m_QueryId As String = ""
        Dim m_AliasValue As String = ""
        Dim m_TableObj As QueryDesigner.QueryDesignObjects.TableDesignObject = Nothing
        Dim DEField As DBInstance.DatabaseClasses.FileStructure = Nothing
        Dim FieldName As String = ""

        Dim pNode As String = ""


        ' The parent's raw tag is kept before parsing, because the GROUP and AsDefined children
        ' reuse it unchanged.
        pNode = CStr(ParentNode.Tag)
        BrasaZa.ParseFieldIds(ParentNode.Tag, FieldId, m_QueryId, m_AliasValue)

        ' Finds the parent document's tables by alias and looks the field up by id. The loop does
        ' not stop at a match, so if two tables share an alias, the last one found decides the
        ' result.
        For Each m_TableObj In m_ParentDocument.Tables
            If m_TableObj.Alias = m_AliasValue Then
                If Not m_TableObj.Table Is Nothing Then
                    If Not m_TableObj.Table.FileStructure Is Nothing Then
                        DEField = m_TableObj.Table.FileStructure.ItemData(FieldId)
                        If Not DEField Is Nothing Then
                            FieldName = DEField.DefaultAggregation.ToString
                        End If
                    End If
                End If
            End If
        Next

        If FieldName Is Nothing Then
            FieldName = ""
        End If

        ' When no table field gives a value, the parent document's Calculations are searched with
        ' the same FieldId.
        If FieldName.Trim = "" Then
            'try the calc fields
            If Not m_ParentDocument.Calculations Is Nothing Then
                DEField = m_ParentDocument.Calculations.ItemData(FieldId)
                If Not DEField Is Nothing Then
                    FieldName = DEField.DefaultAggregation.ToString
                End If
            End If
        End If

        ' The choice between the two aggregate sets rests only on the parent's state image index,
        ' not on the field lookup above.
        If ParentNode.StateImageIndex = NUMBER_FIELD Or ParentNode.StateImageIndex = CALC_FIELD Then
            NewNode = wTree.AppendNode(New Object() {"SUM"}, ParentNode)
            ' The tag format is FieldId, delimiter, the aggregate wrapped around QueryId,
            ' delimiter, alias. For example, with FieldId 7, QueryId x and alias T1, the tag is 7,
            ' delimiter, SUM(x), delimiter, T1.
            NewNode.Tag = FieldId & BrasaZa.MyTagDelimiter(0) & "SUM(" & m_QueryId & ")" & BrasaZa.MyTagDelimiter(0) & m_AliasValue
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"AVG"}, ParentNode)
            NewNode.Tag = FieldId & BrasaZa.MyTagDelimiter(0) & "AVG(" & m_QueryId & ")" & BrasaZa.MyTagDelimiter(0) & m_AliasValue
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"COUNT"}, ParentNode)
            NewNode.Tag = FieldId & BrasaZa.MyTagDelimiter(0) & "COUNT(" & m_QueryId & ")" & BrasaZa.MyTagDelimiter(0) & m_AliasValue
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"MIN"}, ParentNode)
            NewNode.Tag = FieldId & BrasaZa.MyTagDelimiter(0) & "MIN(" & m_QueryId & ")" & BrasaZa.MyTagDelimiter(0) & m_AliasValue
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"MAX"}, ParentNode)
            NewNode.Tag = FieldId & BrasaZa.MyTagDelimiter(0) & "MAX(" & m_QueryId & ")" & BrasaZa.MyTagDelimiter(0) & m_AliasValue
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"STDEV"}, ParentNode)
            NewNode.Tag = FieldId & BrasaZa.MyTagDelimiter(0) & "STDEV(" & m_QueryId & ")" & BrasaZa.MyTagDelimiter(0) & m_AliasValue
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"GROUP"}, ParentNode)
            NewNode.Tag = pNode
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"AsDefined"}, ParentNode)
            NewNode.Tag = pNode
            NewNode.StateImageIndex = SQL_AGGR_FIELD
        Else
            NewNode = wTree.AppendNode(New Object() {"GROUP"}, ParentNode)
            NewNode.Tag = pNode
            NewNode.StateImageIndex = SQL_AGGR_FIELD


            NewNode = wTree.AppendNode(New Object() {"COUNT"}, ParentNode)
            NewNode.Tag = FieldId & BrasaZa.MyTagDelimiter(0) & "COUNT(" & m_QueryId & ")" & BrasaZa.MyTagDelimiter(0) & m_AliasValue
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"MIN"}, ParentNode)
            NewNode.Tag = FieldId & BrasaZa.MyTagDelimiter(0) & "MIN(" & m_QueryId & ")" & BrasaZa.MyTagDelimiter(0) & m_AliasValue
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"MAX"}, ParentNode)
            NewNode.Tag = FieldId & BrasaZa.MyTagDelimiter(0) & "MAX(" & m_QueryId & ")" & BrasaZa.MyTagDelimiter(0) & m_AliasValue
            NewNode.StateImageIndex = SQL_AGGR_FIELD

            NewNode = wTree.AppendNode(New Object() {"AsDefined"}, ParentNode)
            NewNode.Tag = pNode
            NewNode.StateImageIndex = SQL_AGGR_FIELD
        End If
    End Sub

#Region " Popup world data tree functions "
    ''' <summary>
    ''' Unlike the main tree, this tree includes every top-level node and adds no aggregate
    ''' children. It is a plain copy of the world hierarchy for the columns popup.
    ''' </summary>
    Private Sub LoadPopupWorldTree(ByVal WorldObject As QueryDesigner.Documents.WorldTreeObject)
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim WorldNode As QueryDesigner.Documents.WorldTreeNode

        For Each WorldNode In WorldObject.Nodes
            NewNode = AddPopupWorldTreeNode(WorldNode, Nothing)
            NewNode.Expanded = True

            LoadPopupWorldTreeObjectsRecursively(NewNode, WorldNode)
        Next
    End Sub

    Private Sub LoadPopupWorldTreeObjectsRecursively(ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal WorldNode As QueryDesigner.Documents.WorldTreeNode)
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim NextLevelWorldNode As QueryDesigner.Documents.WorldTreeNode

        For Each NextLevelWorldNode In WorldNode.Nodes
            NewNode = AddPopupWorldTreeNode(NextLevelWorldNode, StartingNode)

            If NextLevelWorldNode.Nodes.Count > 0 Then
                LoadPopupWorldTreeObjectsRecursively(NewNode, NextLevelWorldNode)
            End If
        Next
    End Sub

    Private Function AddPopupWorldTreeNode(ByVal WorldNode As QueryDesigner.Documents.WorldTreeNode, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        NewNode = m_PopupTreeList.AppendNode(New Object() {WorldNode.NodeText}, ParentNode)
        NewNode.Tag = WorldNode.NodeTag

        NewNode.StateImageIndex = WorldNode.NodeImageIndex 'this should be the field type :)
        Return NewNode
    End Function
#End Region

    ''' <summary>
    ''' The wizard needs a DatasetDocument, reached either directly as the parent query's document
    ''' or through a DatasetQuery's ParentDocument. With no parent query or parent document, the
    ''' button's visibility is left unchanged.
    ''' </summary>
    Private Sub ShowHideParameterWizardButton()
        'We don't need to show the parameter wizard button unless this query
        'is associated with a data set
        'it is only relevant if the document is a data set based document.
        Dim DatasetDocument As QueryDesigner.Documents.DatasetDocument = Nothing
        Dim SingleQueryDataset As QueryDesigner.QueryDesignObjects.DatasetQuery = Nothing
        If Not m_ParentQuery Is Nothing Then
            If Not m_ParentQuery.ParentDocument Is Nothing Then
                If TypeOf m_ParentQuery.ParentDocument Is QueryDesigner.Documents.DatasetDocument Then
                    DatasetDocument = CType(m_ParentQuery.ParentDocument, QueryDesigner.Documents.DatasetDocument)
                ElseIf TypeOf m_ParentQuery.ParentDocument Is QueryDesigner.QueryDesignObjects.DatasetQuery Then
                    SingleQueryDataset = CType(m_ParentQuery.ParentDocument, QueryDesigner.QueryDesignObjects.DatasetQuery)
                    If Not SingleQueryDataset.ParentDocument Is Nothing Then
                        DatasetDocument = SingleQueryDataset.ParentDocument
                    End If
                End If

                If DatasetDocument Is Nothing Then
                    btnParameterWizard.Visible = False
                End If

                'We don't need to show the wizard if the document is a checked in version
                If Me.m_UserId <= -1 Then
                    btnParameterWizard.Visible = False
                End If

            End If
        End If
    End Sub

#Region " Display code to user functions "

    ''' <summary>
    ''' Returns the first selected node in the world tree, or Nothing when nothing is selected.
    ''' </summary>
    Private Function GetSelectedWorldNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If Not WorldTree.Selection Is Nothing Then
            If WorldTree.Selection.Count > 0 Then
                If Not WorldTree.Selection.Item(0) Is Nothing Then
                    n = WorldTree.Selection.Item(0)
                End If
            End If
        End If

        Return n

    End Function

    Private Function GetSelectedConditionsNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If Not cdTree.Selection Is Nothing Then
            If cdTree.Selection.Count > 0 Then
                If Not cdTree.Selection.Item(0) Is Nothing Then
                    n = cdTree.Selection.Item(0)
                End If
            End If
        End If

        Return n
    End Function

    ''' <summary>
    ''' The three outputs are reset to -1, "" and "" before parsing. The selected node is returned
    ''' so that callers can use the node as well as the ids taken from it.
    ''' </summary>
    Public Function GetSelectedFieldIds(ByRef FieldId As Integer, ByRef QueryId As String, ByRef AliasValue As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim SelectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        FieldId = -1
        QueryId = ""
        AliasValue = ""

        SelectedNode = GetSelectedWorldNode()
        BrasaZa.ParseFieldIds(SelectedNode, FieldId, QueryId, AliasValue)

        Return SelectedNode
    End Function

    ''' <summary>
    ''' Walks from the node up to the root and puts each ancestor's first column text in front,
    ''' joined with backslashes. For example, a field node under Table under World gives
    ''' World\Table\Field.
    ''' </summary>
    Private Function BuildTreeFullPath(ByVal BasedOnNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As String
        Dim RetVal As String = ""
        Dim FullPathNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        FullPathNode = BasedOnNode
        RetVal = FullPathNode.Item(0)

        Do While Not FullPathNode.ParentNode Is Nothing
            FullPathNode = FullPathNode.ParentNode
            RetVal = RetVal.Insert(0, FullPathNode.Item(0) + "\")
        Loop
        Return RetVal
    End Function

    ''' <summary>
    ''' Trims line feeds first and then carriage returns, so "abc" followed by CR LF becomes "abc".
    ''' On any exception, the original string is returned.
    ''' </summary>
    Private Function ClearOutTrailingNewlines(ByVal str As String) As String
        Dim RetString As String = str
        Try
            RetString = RetString.TrimEnd(Chr(10))
            RetString = RetString.TrimEnd(Chr(13))
        Catch ex As Exception
            RetString = str
        End Try
        Return RetString
    End Function

#End Region


    ''' <summary>
    ''' The conditions object is rebuilt before Status is set, so a caller that sees True can read
    ''' ConditionsObject straight away.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.BuildConditionsObject()

        Me.m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.m_Status = False
        Me.Close()
    End Sub

    Private Sub cboShowSQLAs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShowSQLAs.SelectedIndexChanged
        BuildSQL()
    End Sub

    Private Sub cdTree_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles cdTree.CellValueChanged
        BuildSQL()
    End Sub

    ''' <summary>
    ''' Columns 2 and 3 of the focused condition row hold the first and second values. They are
    ''' copied into the two value editors, which are cleared when a cell is empty. The SQL preview
    ''' is then rebuilt even when no row is selected.
    ''' </summary>
    Private Sub cdTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles cdTree.FocusedNodeChanged
        Dim selectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedConditionsNode()
        If selectedNode Is Nothing = False Then
            If selectedNode.Item(2) Is Nothing = False Then
                SQLEditorValue1.Text = CType(selectedNode.Item(2), String)
            Else
                SQLEditorValue1.Text = ""
            End If

            If selectedNode.Item(3) Is Nothing = False Then
                SQLEditorValue2.Text = CType(selectedNode.Item(3), String)
            Else
                SQLEditorValue2.Text = ""
            End If
        End If

        BuildSQL()
    End Sub

End Class
