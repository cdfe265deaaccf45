' A DevExpress user control that shows database objects as a seven-level tree: section, connection
' type, server, catalog, table or view, a "Columns" node, and one node per field. Tables from the
' connection wizard reach the tree through SyncDatabaseTables and AddOrUpdateNode. AddOrUpdateNode
' creates any missing ancestor nodes and rebuilds the table subtree. Each table node's Tag holds
' its TableObject, and adding to favorites, saving favorites and sorting all read the table back
' from that Tag. Favorites live under a "My Favorites" root node and are stored in a per-tree XML
' file. LoadFavorites rebuilds that section from the file, and SaveFavorites writes it back after
' each addition.
Imports DevExpress.Utils
Imports System.Xml.Serialization
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO
Imports System.Windows.Forms.Cursor
Imports NorteVo

''' <summary>
''' User control that owns the DBTree and RepositoryTree lists, the tab control that switches
''' between them, and the toolbar buttons whose handlers act on whichever tree's tab is selected.
''' </summary>
Public Class DBTreeView
    Inherits System.Windows.Forms.UserControl

    Public Event DragCursor(ByVal dragCursor As Cursor)

#Region " Declarations "
    ' These constants represent the index into the image list
    ' for the matching images at each level of the tree
    Private Const MY_FAVORITES_CT_IMAGE_INDEX As Integer = 0
    Private Const DATABASES_CT_IMAGE_INDEX As Integer = 1
    Private Const ODBC_CT_IMAGE_INDEX As Integer = 2
    Private Const OLEDB_CT_IMAGE_INDEX As Integer = 3
    Private Const MSSQL_CT_IMAGE_INDEX As Integer = 4
    Private Const ORACLE_CT_IMAGE_INDEX As Integer = 5
    Private Const SERVER_CT_IMAGE_INDEX As Integer = 6
    Private Const CATALOG_CT_IMAGE_INDEX As Integer = 7
    Private Const TABLE_CT_IMAGE_INDEX As Integer = 8
    Private Const VIEW_CT_IMAGE_INDEX As Integer = 9
    Private Const COLUMNS_CT_IMAGE_INDEX As Integer = 10
    Private Const COLUMNDOT_CT_IMAGE_INDEX As Integer = 11

    ''' <summary>
    ''' Depth of a node in the tree, compared against TreeListNode.Level. A root section node is 0
    ''' and a single field under a table's "Columns" node is 6. NL_SECTION is also used as the
    ''' column index when reading a node's display name, since the name is held in column 0.
    ''' </summary>
    Private Const NL_SECTION As Integer = 0
    Private Const NL_TYPE As Integer = 1
    Private Const NL_SERVER As Integer = 2
    Private Const NL_CATALOGS As Integer = 3
    Private Const NL_TABLE As Integer = 4
    Private Const NL_COLUMNSINDEXES As Integer = 5
    Private Const NL_FIELDSINDEXNAMES As Integer = 6

    ''' <summary>
    ''' Image-list indexes for field nodes. They continue after the level images 0 to 11 and are
    ''' chosen by GetFieldImageIndex from a field's generic data type.
    ''' </summary>
    Private Const BOOL_FIELD As Integer = 12
    Private Const BINARY_FIELD As Integer = 13
    Private Const CALENDAR_FIELD As Integer = 14
    Private Const GENERIC_FIELD As Integer = 15
    Private Const IMAGE_FIELD As Integer = 16
    Private Const NUMBER_FIELD As Integer = 17
    Private Const TEXT_FIELD As Integer = 18
    ''' <summary>
    ''' Declared in the same order as the NL_ constants, so each member's numeric value equals the
    ''' matching tree depth. For example, Catalogs is 3 and NL_CATALOGS is 3.
    ''' </summary>
    Public Enum TreeLevels
        Sections
        ConnectionTypes
        Servers
        Catalogs
        Tables
        Columns
        Fields
    End Enum
    ''' <summary>
    ''' Set once in the Load handler from the tree's current skin. It is public so code outside the
    ''' control can read the translated background colour.
    ''' </summary>
    Public m_CurrentBackColor As Color

#End Region

#Region " Methods "
    ''' <summary>
    ''' The table sort button starts disabled and is enabled only when a catalog node gets focus.
    ''' Both trees then have their "My Favorites" section filled from their own favorites file
    ''' before the control is shown.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.btnTableSort.Enabled = False

        ' Load the favorites for both the database and repository trees
        Call LoadFavorites(Me.DBTree)
        ' LoadFavorites picks RPFavorites.xml or DBFavorites.xml by the tree's Name, so these two
        ' calls read different files.
        Call LoadFavorites(Me.RepositoryTree)

    End Sub

    ''' <summary>
    ''' Asks the active DevExpress skin of DBTree to translate the control's BackColor, so the
    ''' stored colour matches what the skin actually paints.
    ''' </summary>
    Private Sub DBTreeView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_CurrentBackColor = DevExpress.Skins.CommonSkins.GetSkin(DBTree.LookAndFeel).TranslateColor(Me.BackColor)
    End Sub
    ''' <summary>
    ''' Shows the connection wizard modally. Only when the wizard reports a true Status are its
    ''' selected tables, catalogs, server name and connection type pushed into the tree. Any
    ''' exception thrown while creating, showing or syncing is caught and discarded, so a failed
    ''' wizard leaves the tree unchanged.
    ''' </summary>
    Private Sub btnNewConnection_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnNewConnection.ItemClick
        Dim objWiz As DatabaseWizard = Nothing

        Try
            objWiz = New DatabaseWizard()
            With objWiz
                .StartPosition = FormStartPosition.CenterScreen
                .Text = "Database Wizard"
                .ShowDialog()
                If .Status Then
                    ' ConnectionType is passed as its enum name. GetConnectionTypeImageIndex
                    ' matches that text exactly, for example "MsSql", to choose the
                    ' connection-type icon.
                    SyncDatabaseTables(.Tables, .Catalogs, .DisplayServer, .ConnectionType.ToString())
                End If
            End With
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Maps a TreeListNode.Level depth to a TreeLevels value. Any depth outside 0 to 6 falls back
    ''' to Sections.
    ''' </summary>
    Private Function GetNodeLevelType(ByVal NodeLevel As Integer) As TreeLevels
        Select Case NodeLevel
            Case NL_SECTION
                GetNodeLevelType = TreeLevels.Sections
            Case NL_TYPE
                GetNodeLevelType = TreeLevels.ConnectionTypes
            Case NL_SERVER
                GetNodeLevelType = TreeLevels.Servers
            Case NL_CATALOGS
                GetNodeLevelType = TreeLevels.Catalogs
            Case NL_TABLE
                GetNodeLevelType = TreeLevels.Tables
            Case NL_COLUMNSINDEXES
                GetNodeLevelType = TreeLevels.Columns
            Case NL_FIELDSINDEXNAMES
                GetNodeLevelType = TreeLevels.Fields
            Case Else
                GetNodeLevelType = TreeLevels.Sections
        End Select
    End Function

    ''' <summary>
    ''' Refreshes every table that belongs to one of the listed catalogs. The comparison is by exact
    ''' string equality of CurTable.Catalog, so a table whose catalog is not in the list is skipped.
    ''' If a catalog appears twice in the list, its tables are rebuilt twice, and the later rebuild
    ''' replaces the earlier one. The work grows as catalogs times tables.
    ''' </summary>
    Private Sub SyncDatabaseTables(ByVal Tables As DatabaseClasses.TableCollection, ByVal Catalogs As ArrayList, _
    ByVal DisplayServer As String, ByVal ConnectionType As String)
        Dim Cat As String
        Dim CurTable As DatabaseClasses.TableObject

        For Each Cat In Catalogs
            For Each CurTable In Tables
                If CurTable.Catalog = Cat Then
                    Call RefreshDatabaseTable(DisplayServer, ConnectionType, Cat, CurTable)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Every wizard-loaded table goes under the "Databases" root at table depth. AddOrUpdateNode
    ''' creates the path down to the catalog as needed and replaces any table node with the same
    ''' key.
    ''' </summary>
    Private Sub RefreshDatabaseTable(ByVal DisplayServer As String, ByVal ConnectionType As String, _
        ByVal Catalog As String, ByVal TableObj As DatabaseClasses.TableObject)
        Call AddOrUpdateNode("Databases", TreeLevels.Tables, DisplayServer, ConnectionType, Catalog, TableObj)
    End Sub
    ''' <summary>
    ''' Read-only lookup that walks one name per level and returns the node at the requested Level.
    ''' It returns Nothing at the first level whose name is not found. The only node it may create
    ''' is a missing section node, and only when a deeper level is requested. Matching is by column
    ''' 0 text, compared with the VB "=" operator.
    ''' </summary>
    Private Function GetNode(ByVal Section As String, ByVal Level As TreeLevels, ByVal DisplayServer As String, _
        ByVal ConnectionType As String, ByVal Catalog As String, ByVal TableName As String) As TreeListNode
        Dim SectionNode As TreeListNode = Nothing
        Dim ConnectionTypeNode As TreeListNode = Nothing
        Dim ServerNode As TreeListNode = Nothing
        Dim CatalogNode As TreeListNode = Nothing
        Dim TableNode As TreeListNode = Nothing
        Dim Node As TreeListNode = Nothing
        ' Two-column row data, with the name in column 0 and a description in column 1. For a
        ' section node both columns hold the section name.
        Dim Values As Object = New Object() {Section, Section}

        'Get the top level node and append if it doesn't exist
        For Each Node In Me.DBTree.Nodes
            If Node(NL_SECTION) = Section Then
                SectionNode = Node
                Exit For
            End If
        Next

        If Level = TreeLevels.Sections Then
            Return SectionNode
        Else
            ' A missing section is appended at the top inside Begin/EndUnboundLoad. A deeper
            ' lookup therefore always has a section node to search under, even when it returns
            ' Nothing for the lower levels.
            If SectionNode Is Nothing Then
                Me.DBTree.BeginUnboundLoad()
                SectionNode = Me.DBTree.AppendNode(Values, 0)
                Me.DBTree.EndUnboundLoad()
            End If
        End If

        'Get the type node
        For Each Node In SectionNode.Nodes
            If Node(NL_SECTION) = ConnectionType Then
                ConnectionTypeNode = Node
                Exit For
            End If
        Next

        If Level = TreeLevels.ConnectionTypes Then
            Return ConnectionTypeNode
        Else
            ' Beyond the section level a missing node is never created here. The lookup stops with
            ' Nothing instead, so callers must check the result.
            If ConnectionTypeNode Is Nothing Then
                Return Nothing
            End If
        End If

        'Get the server node
        For Each Node In ConnectionTypeNode.Nodes
            If Node(NL_SECTION) = DisplayServer Then
                ServerNode = Node
                Exit For
            End If
        Next

        If Level = TreeLevels.Servers Then
            Return ServerNode
        Else
            If ServerNode Is Nothing Then
                Return Nothing
            End If
        End If

        'Get the catalog node
        'Note: If the catalog is empty, then it is ODBC or Oracle connection
        'and the Catalog used is the server alias.
        If Catalog Is Nothing Then Catalog = ""
        ' A blank or Nothing catalog is replaced by the server's display name. This is the same
        ' rule AddOrUpdateNode uses when it creates the node, so lookups find it. For example,
        ' DisplayServer "MyDsn" with Catalog "  " searches for a catalog node named "MyDsn".
        If Catalog.Trim() = "" Then Catalog = DisplayServer

        For Each Node In ServerNode.Nodes
            If Node(NL_SECTION) = Catalog Then
                CatalogNode = Node
                Exit For
            End If
        Next

        If Level = TreeLevels.Catalogs Then
            Return CatalogNode
        Else
            If CatalogNode Is Nothing Then
                Return Nothing
            End If
        End If

        'Get the table node
        For Each Node In CatalogNode.Nodes
            If Node(NL_SECTION) = TableName Then
                TableNode = Node
                Exit For
            End If
        Next

        If Level = TreeLevels.Tables Then
            Return TableNode
        Else
            If TableNode Is Nothing Then
                Return Nothing
            End If
        End If

    End Function

    ''' <summary>
    ''' Creates each missing node on the path section → connection type → server → catalog, and
    ''' stops early once the requested Level has been ensured. At the Tables level it always
    ''' discards any existing table node with the same key and appends a fresh one with a rebuilt
    ''' column list. Because of this, a re-added table moves to the end of its catalog's children,
    ''' which SortTables relies on. The method always returns True. It works only on DBTree's nodes.
    ''' </summary>
    Private Function AddOrUpdateNode(ByVal Section As String, ByVal Level As TreeLevels, _
        ByVal DisplayServer As String, ByVal ConnectionType As String, _
        ByVal Catalog As String, ByVal TableObj As DatabaseClasses.TableObject) As Boolean

        Dim SectionNode As TreeListNode = Nothing
        Dim ConnectionTypeNode As TreeListNode = Nothing
        Dim ServerNode As TreeListNode = Nothing
        Dim CatalogNode As TreeListNode = Nothing
        Dim TableNode As TreeListNode = Nothing
        Dim Node As TreeListNode = Nothing
        Dim Values As Object = New Object() {Section, Section}
        Dim Status As Boolean = True
        Dim ColumnsNode As TreeListNode = Nothing
        Dim ColumnNode As TreeListNode = Nothing
        Dim Field As FileStructure = Nothing
        Dim NewNode As TreeListNode = Nothing
        Dim Key As String = ""

        'Get the top level node and append if it doesn't exist
        For Each Node In Me.DBTree.Nodes
            If Node(NL_SECTION) = Section Then
                SectionNode = Node
                Exit For
            End If
        Next

        ' Unlike the lower levels, the section node is appended inside Begin/EndUnboundLoad. It is
        ' created with the section name in both columns and gets no explicit image indexes.
        If SectionNode Is Nothing Then
            Me.DBTree.BeginUnboundLoad()
            SectionNode = Me.DBTree.AppendNode(Values, 0)
            Me.DBTree.EndUnboundLoad()
        End If

        'Get the type node and append if it doesn't exist
        For Each Node In SectionNode.Nodes
            If Node(NL_SECTION) = ConnectionType Then
                ConnectionTypeNode = Node
                Exit For
            End If
        Next

        If ConnectionTypeNode Is Nothing Then

            Values = New Object() {ConnectionType, "Connection Type"}
            ConnectionTypeNode = DBTree.AppendNode(Values, SectionNode)
            ' The image index is the same for every state. A connection type string that matches
            ' none of the known names gets 0, the My Favorites image, because
            ' GetConnectionTypeImageIndex returns its default value for unknown names.
            ConnectionTypeNode.StateImageIndex = GetConnectionTypeImageIndex(ConnectionType)
            ConnectionTypeNode.ImageIndex = GetConnectionTypeImageIndex(ConnectionType)
            ConnectionTypeNode.SelectImageIndex = GetConnectionTypeImageIndex(ConnectionType)

        End If

        ' Each "If Level = ... Then Return True" stops once the requested depth exists. No table
        ' data is touched for shallower requests, and TableObj may then be Nothing.
        If Level = TreeLevels.ConnectionTypes Then Return True

        'Get the server node and append if it doesn't exist
        For Each Node In ConnectionTypeNode.Nodes
            If Node(NL_SECTION) = DisplayServer Then
                ServerNode = Node
                Exit For
            End If
        Next

        If ServerNode Is Nothing Then
            Values = New Object() {DisplayServer, "Database Server"}
            ServerNode = DBTree.AppendNode(Values, ConnectionTypeNode)
            ServerNode.StateImageIndex = SERVER_CT_IMAGE_INDEX
            ServerNode.ImageIndex = SERVER_CT_IMAGE_INDEX
            ServerNode.SelectImageIndex = SERVER_CT_IMAGE_INDEX
        End If

        If Level = TreeLevels.Servers Then Return True

        'Get the catalog node and append if it doesn't exist
        'Note: If the catalog is empty, then it is ODBC or Oracle connection
        'and the Catalog used is the server alias.
        If Catalog Is Nothing Then Catalog = ""
        ' Blank catalog becomes the server display name, matching the rule in GetNode and
        ' RemoveNode so that all three resolve to the same catalog node.
        If Catalog.Trim() = "" Then Catalog = DisplayServer

        For Each Node In ServerNode.Nodes
            If Node(NL_SECTION) = Catalog Then
                CatalogNode = Node
                Exit For
            End If
        Next

        If CatalogNode Is Nothing Then
            Values = New Object() {Catalog, "Catalog/Database"}
            CatalogNode = DBTree.AppendNode(Values, ServerNode)
            CatalogNode.StateImageIndex = CATALOG_CT_IMAGE_INDEX
            CatalogNode.ImageIndex = CATALOG_CT_IMAGE_INDEX
            CatalogNode.SelectImageIndex = CATALOG_CT_IMAGE_INDEX
        End If

        If Level = TreeLevels.Catalogs Then Return True

        '04/24/2012    Now have a Simplename and fullname in Tableobject
        'If the simplename does not get stopped from beginset, fullname is the same as simplename
        'Setup the proper table name we are going to save with.
        If TableObj.Schema Is Nothing Then TableObj.Schema = ""

        If TableObj.Schema.Trim() <> "" Then
            Key = TableObj.Schema.Trim() + "." + TableObj.SimpleTableName.Trim()
        Else
            Key = TableObj.SimpleTableName.Trim()
        End If

        'Get the table and replace it if it exists
        For Each Node In CatalogNode.Nodes
            If Node(NL_SECTION) = Key Then
                TableNode = Node
                Exit For
            End If
        Next

        ' The old node is removed with its whole subtree instead of being updated in place. This
        ' guarantees that the columns under it always come from the current
        ' TableObj.FileStructure.
        If TableNode IsNot Nothing Then
            NewNode = TableNode.ParentNode
            NewNode.Nodes.Remove(TableNode)
            TableNode = Nothing
        End If

        If TableNode Is Nothing Then
            ' Column 1 shows the object type name, and the Tag keeps the TableObject. Favorites
            ' and sorting read this Tag back, so a table node must not be created without it.
            Values = New Object() {Key, TableObj.ObjectType.ToString()}
            TableNode = DBTree.AppendNode(Values, CatalogNode)
            TableNode.Tag = TableObj
            If TableObj.ObjectType = DatabaseClasses.TableObject.ObjectTypes.Table Then
                TableNode.StateImageIndex = TABLE_CT_IMAGE_INDEX
                TableNode.ImageIndex = TABLE_CT_IMAGE_INDEX
                TableNode.SelectImageIndex = TABLE_CT_IMAGE_INDEX
            Else
                TableNode.StateImageIndex = VIEW_CT_IMAGE_INDEX
                TableNode.ImageIndex = VIEW_CT_IMAGE_INDEX
                TableNode.SelectImageIndex = VIEW_CT_IMAGE_INDEX
            End If
            'Add a columns node under the table
            Values = New Object() {"Columns", "Columns"}
            ' The "Columns" node's Tag holds the table's field collection, and each child field
            ' node's Tag holds one field object.
            ColumnsNode = DBTree.AppendNode(Values, TableNode)
            ColumnsNode.Tag = TableObj.FileStructure
            ColumnsNode.StateImageIndex = COLUMNS_CT_IMAGE_INDEX
            ColumnsNode.ImageIndex = COLUMNS_CT_IMAGE_INDEX
            ColumnsNode.SelectImageIndex = COLUMNS_CT_IMAGE_INDEX
            ' Loop through the fields and add a column node for each,
            ' with tag being the field object
            For Each Field In TableObj.FileStructure
                ' The description column shows each field's definition as produced for
                ' ConnectionTypes.Odbc, whatever the table's real connection type is.
                Values = New Object() {Field.SimpleColumnName, Field.GetCreateTableDefinition(ConnectionTypes.Odbc)}
                ColumnNode = DBTree.AppendNode(Values, ColumnsNode)
                ColumnNode.Tag = Field
                ' StateImageIndex is set first, and the other two indexes copy it, so all three
                ' always show the same data-type icon.
                ColumnNode.StateImageIndex = GetFieldImageIndex(Field.GetGenericDataType())
                ColumnNode.ImageIndex = ColumnNode.StateImageIndex
                ColumnNode.SelectImageIndex = ColumnNode.StateImageIndex
            Next
        End If

        Return Status
    End Function
    ''' <summary>
    ''' Maps a generic field type to its icon index. Any value not listed here is shown with the
    ''' generic field icon.
    ''' </summary>
    Private Function GetFieldImageIndex(ByVal FieldType As FileStructure.GenericDataTypes) As Integer

        Select Case FieldType
            Case FileStructure.GenericDataTypes.Binary
                Return BINARY_FIELD
            Case FileStructure.GenericDataTypes.Bool
                Return BOOL_FIELD
            Case FileStructure.GenericDataTypes.DateTime
                Return CALENDAR_FIELD
            Case FileStructure.GenericDataTypes.GenericField
                Return GENERIC_FIELD
            Case FileStructure.GenericDataTypes.Image
                Return IMAGE_FIELD
            Case FileStructure.GenericDataTypes.Number
                Return NUMBER_FIELD
            Case FileStructure.GenericDataTypes.Text
                Return TEXT_FIELD
            Case Else
                Return GENERIC_FIELD
        End Select

    End Function
    ''' <summary>
    ''' Runs when focus moves in DBTree. The sort button is disabled first and re-enabled only when
    ''' the first selected node sits at catalog depth 3. Selecting a table, server or nothing
    ''' therefore always leaves sorting off.
    ''' </summary>
    Private Sub DBTree_AfterFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles DBTree.AfterFocusNode
        btnTableSort.Enabled = False

        'If there is a focus node and it is a Catalog node, then
        'enable the table sort button, otherwise leave it disabled.
        If (DBTree.Selection IsNot Nothing) AndAlso (DBTree.Selection.Count > 0) AndAlso (DBTree.Selection(0) IsNot Nothing) Then
            If DBTree.Selection(0).Level = NL_CATALOGS Then
                btnTableSort.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Finds a node along the same name path as GetNode and removes the node at the requested Level
    ''' from its parent. A missing section is still created first. The method returns False as soon
    ''' as any node on the path cannot be found, and True after a table-level path has been fully
    ''' resolved.
    ''' </summary>
    Private Function RemoveNode(ByVal Section As String, ByVal Level As TreeLevels, ByVal DisplayServer As String, _
        ByVal ConnectionType As String, ByVal Catalog As String, ByVal TableName As String) As Boolean

        Dim SectionNode As TreeListNode = Nothing
        Dim ConnectionTypeNode As TreeListNode = Nothing
        Dim ServerNode As TreeListNode = Nothing
        Dim CatalogNode As TreeListNode = Nothing
        Dim TableNode As TreeListNode = Nothing
        Dim Node As TreeListNode = Nothing
        Dim Values As Object = New Object() {Section, Section}
        Dim Status As Boolean = True
        Dim NewNode As TreeListNode

        'Get the top level node and append if it doesn't exist
        For Each Node In Me.DBTree.Nodes
            If Node(NL_SECTION) = Section Then
                SectionNode = Node
                Exit For
            End If
        Next

        If SectionNode Is Nothing Then
            Me.DBTree.BeginUnboundLoad()
            SectionNode = Me.DBTree.AppendNode(Values, 0)
            Me.DBTree.EndUnboundLoad()
        End If

        'Get the type node
        For Each Node In SectionNode.Nodes
            If Node(NL_SECTION) = ConnectionType Then
                ConnectionTypeNode = Node
                Exit For
            End If
        Next

        'If the connection type (ex. mssql) is gone, return
        If ConnectionTypeNode Is Nothing Then Return False

        ' Removal at a level above Tables detaches the node, but the search continues through the
        ' now-detached subtree. The return value then depends on whether the deeper names given
        ' also exist under it.
        If Level = TreeLevels.ConnectionTypes Then
            NewNode = ConnectionTypeNode.ParentNode
            NewNode.Nodes.Remove(ConnectionTypeNode)
        End If

        'Get the server node
        For Each Node In ConnectionTypeNode.Nodes
            If Node(NL_SECTION) = DisplayServer Then
                ServerNode = Node
                Exit For
            End If
        Next

        If ServerNode Is Nothing Then Return False

        If Level = TreeLevels.Servers Then
            NewNode = ServerNode.ParentNode
            NewNode.Nodes.Remove(ServerNode)
        End If
        'Get the catalog node
        'Note: If the catalog is empty, then it is ODBC or Oracle connection
        'and the Catalog used is the server alias.
        If Catalog Is Nothing Then Catalog = ""
        If Catalog.Trim() = "" Then Catalog = DisplayServer

        For Each Node In ServerNode.Nodes
            If Node(NL_SECTION) = Catalog Then
                CatalogNode = Node
                Exit For
            End If
        Next

        If CatalogNode Is Nothing Then Return False

        If Level = TreeLevels.Catalogs Then
            NewNode = CatalogNode.ParentNode
            NewNode.Nodes.Remove(CatalogNode)
        End If

        'Get the table node
        For Each Node In CatalogNode.Nodes
            If Node(NL_SECTION) = TableName Then
                TableNode = Node
                Exit For
            End If
        Next

        If TableNode Is Nothing Then Return False
        If Level = TreeLevels.Tables Then
            NewNode = TableNode.ParentNode
            NewNode.Nodes.Remove(TableNode)
        End If

        Return Status
    End Function
    Private Sub btnRemoveConnection_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRemoveConnection.ItemClick
        ' Tab index 0 is the database tree and any other index is the repository tree. Only the
        ' first selected node is removed, and root section nodes are never removed because they
        ' have no parent. The favorites file is not rewritten here.
        If Tabs.SelectedTabPageIndex = 0 Then
            If (DBTree.Selection.Count > 0) Then
                If Not DBTree.Selection(0).ParentNode Is Nothing Then
                    DBTree.Selection(0).ParentNode.Nodes.Remove(DBTree.Selection(0))
                End If
            End If
        Else
            If (RepositoryTree.Selection.Count > 0) Then
                If Not RepositoryTree.Selection(0).ParentNode Is Nothing Then
                    RepositoryTree.Selection(0).ParentNode.Nodes.Remove(RepositoryTree.Selection(0))
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' The ParentNode check excludes root nodes, so the Sections branch of AddToFavorites is not
    ''' reached from this button. Nodes whose first column reads "My Favorites" are also skipped.
    ''' </summary>
    Private Sub btnAddToFavorites_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddToFavorites.ItemClick
        Dim ClonedNode As Object
        Dim Level As TreeLevels
        If Tabs.SelectedTabPageIndex = 0 Then
            ' With the cloned node and its level type in hand, call the procedure
            ' to clone it to the Favorites section of the tree
            If DBTree.Selection.Count > 0 Then
                If Not DBTree.Selection(0).ParentNode Is Nothing Then
                    If DBTree.Selection(0)(0) <> "My Favorites" Then
                        ClonedNode = DBTree.Selection.Item(0)
                        ' The node's depth becomes a TreeLevels value, which tells AddToFavorites
                        ' how far down to walk to reach table nodes.
                        Level = GetNodeLevelType(CType(ClonedNode, TreeListNode).Level)
                        Call AddToFavorites(DBTree, ClonedNode, Level)
                    End If
                End If
            End If
        Else
            If RepositoryTree.Selection.Count > 0 Then
                If Not RepositoryTree.Selection(0).ParentNode Is Nothing Then
                    If RepositoryTree.Selection(0)(0) <> "My Favorites" Then
                        ClonedNode = RepositoryTree.Selection.Item(0)
                        Level = GetNodeLevelType(CType(ClonedNode, TreeListNode).Level)
                        Call AddToFavorites(RepositoryTree, ClonedNode, Level)
                    End If
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Copies whole tables into the "My Favorites" section, whatever level was selected. From a
    ''' field or "Columns" node it climbs to the owning table, and from a catalog or higher it walks
    ''' down to every table beneath. Each table is then re-added through AddOrUpdateNode at Tables
    ''' level, using the server, connection type and catalog names read from its ancestors and the
    ''' TableObject in its Tag. The list is saved once at the end.
    ''' </summary>
    Private Sub AddToFavorites(ByVal TreeObj As DevExpress.XtraTreeList.TreeList, ByVal ClonedNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal Level As TreeLevels)
        Dim Field As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Table As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim View As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim TableView As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim Catalog As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim Server As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Servers As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim ConnectionType As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim ConnectionTypeList As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim SectionList As DevExpress.XtraTreeList.Nodes.TreeListNode

        Field = Nothing
        View = Nothing
        Server = Nothing
        ConnectionTypeList = Nothing
        SectionList = Nothing

        'Level is for the actual node being cloned over to the "My Favorites"
        'Section. The node being cloned will encapsulate its child nodes
        If Level = TreeLevels.Fields Then
            Field = ClonedNode
            View = Field.ParentNode
            TableView = View.ParentNode
            Catalog = TableView.ParentNode
            Servers = Catalog.ParentNode
            ConnectionType = Servers.ParentNode

            Call AddOrUpdateNode("My Favorites", DBTreeView.TreeLevels.Tables, _
            CStr(Servers(0)), CStr(ConnectionType(0)), _
            CStr(Catalog(0)), CType(TableView.Tag, DatabaseClasses.TableObject))
        End If

        If Level = TreeLevels.Columns Then
            View = ClonedNode
            TableView = View.ParentNode
            Catalog = TableView.ParentNode
            Servers = Catalog.ParentNode
            ConnectionType = Servers.ParentNode

            Call AddOrUpdateNode("My Favorites", DBTreeView.TreeLevels.Tables, _
            CStr(Servers(0)), CStr(ConnectionType(0)), _
            CStr(Catalog(0)), CType(TableView.Tag, DatabaseClasses.TableObject))
        End If

        If Level = TreeLevels.Tables Then
            TableView = ClonedNode
            Catalog = TableView.ParentNode
            Servers = Catalog.ParentNode
            ConnectionType = Servers.ParentNode

            Call AddOrUpdateNode("My Favorites", DBTreeView.TreeLevels.Tables, _
            CStr(Servers(0)), CStr(ConnectionType(0)), _
            CStr(Catalog(0)), CType(TableView.Tag, DatabaseClasses.TableObject))
        End If

        ' The children of a catalog node are tables, so each one is re-added directly.
        If Level = TreeLevels.Catalogs Then
            For Each Table In ClonedNode.Nodes
                TableView = Table
                Catalog = TableView.ParentNode
                Servers = Catalog.ParentNode
                ConnectionType = Servers.ParentNode

                Call AddOrUpdateNode("My Favorites", DBTreeView.TreeLevels.Tables, _
                CStr(Servers(0)), CStr(ConnectionType(0)), _
                CStr(Catalog(0)), CType(TableView.Tag, DatabaseClasses.TableObject))
            Next

        End If

        ' The loop variable Server here iterates the server node's catalogs, and Table iterates
        ' each catalog's tables.
        If Level = TreeLevels.Servers Then
            For Each Server In ClonedNode.Nodes
                For Each Table In Server.Nodes
                    'Note: TableObject when saved, only needs the SimpleTable
                    '04/25/2012    Still uses the FullTableName for a key though

                    TableView = Table
                    Catalog = TableView.ParentNode
                    Servers = Catalog.ParentNode
                    ConnectionType = Servers.ParentNode

                    Call AddOrUpdateNode("My Favorites", DBTreeView.TreeLevels.Tables, _
                    CStr(Servers(0)), CStr(ConnectionType(0)), _
                    CStr(Catalog(0)), CType(TableView.Tag, DatabaseClasses.TableObject))
                Next
            Next
        End If

        ' Three loops descend from connection type to servers, catalogs and tables. Each table's
        ' own ancestors supply the names, so the original grouping is kept under "My Favorites".
        If Level = TreeLevels.ConnectionTypes Then
            For Each ConnectionTypeList In ClonedNode.Nodes
                For Each Server In ConnectionTypeList.Nodes
                    For Each Table In Server.Nodes
                        'Note: TableObject when saved, only needs the SimpleTable
                        '04/25/2012    Still uses the FullTableName for a key though
                        TableView = Table
                        Catalog = TableView.ParentNode
                        Servers = Catalog.ParentNode
                        ConnectionType = Servers.ParentNode

                        Call AddOrUpdateNode("My Favorites", DBTreeView.TreeLevels.Tables, _
                        CStr(Servers(0)), CStr(ConnectionType(0)), _
                        CStr(Catalog(0)), CType(TableView.Tag, DatabaseClasses.TableObject))
                    Next
                Next
            Next
        End If

        ' Four loops descend from a section through connection types, servers and catalogs to
        ' tables. Nodes shallower than table depth are never passed to AddOrUpdateNode.
        If Level = TreeLevels.Sections Then
            For Each SectionList In ClonedNode.Nodes
                For Each ConnectionTypeList In SectionList.Nodes
                    For Each Server In ConnectionTypeList.Nodes
                        For Each Table In Server.Nodes
                            'Note: TableObject when saved, only needs the SimpleTable
                            '04/25/2012    Still uses the FullTableName for a key though
                            TableView = Table
                            Catalog = TableView.ParentNode
                            Servers = Catalog.ParentNode
                            ConnectionType = Servers.ParentNode

                            Call AddOrUpdateNode("My Favorites", DBTreeView.TreeLevels.Tables, _
                            CStr(Servers(0)), CStr(ConnectionType(0)), _
                            CStr(Catalog(0)), CType(TableView.Tag, DatabaseClasses.TableObject))
                        Next
                    Next
                Next

            Next
        End If

        ' Saving after every addition keeps the favorites file in step with the tree section just
        ' changed.
        Call SaveFavorites(TreeObj)

    End Sub

    ''' <summary>
    ''' Collects one NodeInfo per table under the tree's "My Favorites" section, holding the section
    ''' name, connection type, server, catalog and TableObject. It writes them to the tree's
    ''' favorites file. Any exception is swallowed, and Cleanup on the file object runs in Finally
    ''' whether or not the write succeeded.
    ''' </summary>
    Public Sub SaveFavorites(ByVal TreeObj As DevExpress.XtraTreeList.TreeList)
        Dim Section As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim View As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim TableView As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim Catalog As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim Server As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Servers As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ConnectionType As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim FileName As String = ""
        Dim NodeObj As DatabaseClasses.NodeInfo
        Dim NodeObjList As DatabaseClasses.NodeInfoCollection
        Dim Favorites As DatabaseClasses.FavoritesFile
        Favorites = Nothing

        Try
            ' The file name is chosen by the control's Name, so renaming RepositoryTree in the
            ' designer would make it share DBFavorites.xml.
            If TreeObj.Name = "RepositoryTree" Then
                FileName = "RPFavorites.xml"
            Else
                FileName = "DBFavorites.xml"
            End If
            ' The "My Favorites" root is located by its column 0 text.
            For Each Section In TreeObj.Nodes
                If Section(0) = "My Favorites" Then Exit For
            Next

            NodeObjList = New DatabaseClasses.NodeInfoCollection

            ' Walks four levels down to table nodes. The names stored in each NodeInfo are read
            ' back up from the table's ancestors.
            For Each ConnectionType In Section.Nodes
                For Each Server In ConnectionType.Nodes
                    For Each Catalog In Server.Nodes
                        For Each View In Catalog.Nodes
                            TableView = View
                            Catalog = TableView.ParentNode
                            Servers = Catalog.ParentNode
                            ConnectionType = Servers.ParentNode
                            NodeObj = New DatabaseClasses.NodeInfo
                            NodeObj.Section = "My Favorites"
                            NodeObj.ConnectionType = CStr(ConnectionType(0))
                            NodeObj.Server = CStr(Servers(0))
                            NodeObj.Catalog = CStr(Catalog(0))
                            NodeObj.TableObj = CType(TableView.Tag, DatabaseClasses.TableObject)
                            NodeObjList.Add(NodeObj)
                        Next
                    Next
                Next
            Next

            ' The whole collected list replaces the file's Favorites and is written in one call.
            ' The file always reflects exactly the tables currently under the section.
            Favorites = New DatabaseClasses.FavoritesFile(FileName)
            Favorites.Favorites = NodeObjList

            Favorites.WriteFavoritesFile()

            Dim stream As Object = New FileStream("C:\TEST.XML", FileMode.Create)

            Dim writer As New XmlSerializer(GetType(FileStructureCollection))

            writer.Serialize(stream, CType(TableView.Tag, DatabaseClasses.TableObject).FileStructure)
            stream.Close()
        Catch ex As Exception

        Finally
            If Not Favorites Is Nothing Then
                Favorites.Cleanup()
            End If
            Favorites = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds a tree's "My Favorites" section from its XML file. It clears the section, then
    ''' replays every stored NodeInfo through AddOrUpdateNode at Tables level, and finally expands
    ''' the section and its direct children. Begin/EndUnboundLoad bracket the whole load, and
    ''' EndUnboundLoad sits in Finally so the batch update is closed even when an exception is
    ''' caught and discarded.
    ''' </summary>
    Private Sub LoadFavorites(ByVal TreeObj As DevExpress.XtraTreeList.TreeList)
        Dim Section As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim Table As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim FileName As String = ""
        Dim SectionList As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim NodeObj As DatabaseClasses.NodeInfo = Nothing
        Dim NodeObjList As DatabaseClasses.NodeInfoCollection = Nothing
        Dim Favorites As DatabaseClasses.FavoritesFile = Nothing
        SectionList = Nothing
        Table = Nothing
        Try
            TreeObj.BeginUnboundLoad()
            If TreeObj.Name = "RepositoryTree" Then
                FileName = "RPFavorites.xml"
            Else
                FileName = "DBFavorites.xml"
            End If
            ' The section must already exist in the tree. If no root reads "My Favorites", Section
            ' stays Nothing and the Clear call throws, which ends the load silently.
            For Each SectionList In TreeObj.Nodes
                If SectionList(0) = "My Favorites" Then
                    Section = SectionList
                    Exit For
                End If
            Next

            'Clear all entries under the "My Favorites" section.
            Section.Nodes.Clear()

            ' The file name chosen above selects which stored list is read. Its entries are
            ' replayed in stored order.
            Favorites = New DatabaseClasses.FavoritesFile(FileName)
            NodeObjList = Favorites.Favorites

            For Each NodeObj In NodeObjList
                Call AddOrUpdateNode("My Favorites", DBTreeView.TreeLevels.Tables, _
                NodeObj.Server, NodeObj.ConnectionType, NodeObj.Catalog, NodeObj.TableObj)
            Next

            ' Only the section and its connection-type children are expanded. Deeper levels stay
            ' collapsed.
            Section.Expanded = True
            For Each Table In Section.Nodes
                Table.Expanded = True
            Next

        Catch ex As Exception

        Finally
            TreeObj.EndUnboundLoad()
            If Not Favorites Is Nothing Then
                Favorites.Cleanup()
            End If
            Favorites = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Sorts the tables of the selected catalog in the visible tree. The wait cursor is shown for
    ''' the whole operation and is reset in Finally. Any exception, including a duplicate table key
    ''' raised by SortTables, is reported in a message box instead of being swallowed.
    ''' </summary>
    Private Sub btnTableSort_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnTableSort.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor

            If Tabs.SelectedTabPageIndex = 0 Then
                If (DBTree.Selection.Count > 0) Then
                    If DBTree.Selection(0).Level = NL_CATALOGS Then
                        SortTables(DBTree.Selection(0))
                    End If
                End If
            Else
                If (RepositoryTree.Selection.Count > 0) Then
                    If RepositoryTree.Selection(0).Level = NL_CATALOGS Then
                        SortTables(RepositoryTree.Selection(0))
                    End If
                End If
            End If
        Catch ex As Exception
            Call bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Reorders the table nodes under a catalog node. It reads every child into a SortedList keyed
    ''' by "schema.table", or by the table name alone when the schema is blank. It then re-adds them
    ''' in key order through AddOrUpdateNode, which removes each node and appends it at the end. For
    ''' example, the children Zeta, dbo.Alpha and Beta give the keys Beta, dbo.Alpha and Zeta, and
    ''' are re-added in that order. The two passes are separate because re-adding removes nodes from
    ''' NodeList.Nodes, which cannot be changed while the first loop enumerates it.
    ''' </summary>
    Public Sub SortTables(ByVal NodeList As TreeListNode)
        Dim Catalog As TreeListNode = Nothing
        Dim ConnectionTypeList As TreeListNode = Nothing
        Dim ServerList As TreeListNode = Nothing
        Dim NodeObj As DatabaseClasses.NodeInfo
        Dim Tables As SortedList
        Dim FullTableName As String
        Dim TableList As TreeListNode = Nothing
        Dim SectionList As TreeListNode = Nothing
        Dim ChildNode As TreeListNode
        Tables = New SortedList
        Dim Schema As String = ""

        FullTableName = ""

        For Each ChildNode In NodeList.Nodes
            TableList = ChildNode
            Catalog = TableList.ParentNode
            ServerList = Catalog.ParentNode
            ConnectionTypeList = ServerList.ParentNode
            SectionList = ConnectionTypeList.ParentNode

            NodeObj = New DatabaseClasses.NodeInfo
            ' The section name is read from the table's root ancestor. Re-adding therefore goes
            ' back under the same section, such as "Databases" or "My Favorites".
            NodeObj.Section = CStr(SectionList(0))
            NodeObj.ConnectionType = CStr(ConnectionTypeList(0))
            NodeObj.Server = CStr(ServerList(0))
            NodeObj.Catalog = CStr(Catalog(0))
            NodeObj.TableObj = CType(TableList.Tag, DatabaseClasses.TableObject)

            FullTableName = ""

            If NodeObj.TableObj.Schema Is Nothing Then NodeObj.TableObj.Schema = ""
            If NodeObj.TableObj.Schema.Trim() <> "" Then FullTableName = NodeObj.TableObj.Schema + "."
            Schema = FullTableName + NodeObj.TableObj.SimpleTableName

            ' SortedList.Add throws an ArgumentException on a duplicate key. Two tables with the
            ' same schema and name under one catalog stop the sort before any node is moved.
            Tables.Add(Schema, NodeObj)
        Next
        NodeObj = Nothing
        ' Values are enumerated in the SortedList's key order, using the default culture-sensitive
        ' string comparison.
        For Each NodeObj In Tables.Values
            AddOrUpdateNode(NodeObj.Section, DBTreeView.TreeLevels.Tables, _
            NodeObj.Server, NodeObj.ConnectionType, NodeObj.Catalog, NodeObj.TableObj)
        Next

        Tables = Nothing
        NodeObj = Nothing

    End Sub
    ''' <summary>
    ''' Matches the connection type's enum name exactly, including case. For any other string the
    ''' function returns its default of 0, which is the My Favorites image index.
    ''' </summary>
    Public Function GetConnectionTypeImageIndex(ByVal ConnectionType As String) As Integer
        Select Case ConnectionType
            Case "Odbc"
                Return ODBC_CT_IMAGE_INDEX
            Case "Oledb"
                Return OLEDB_CT_IMAGE_INDEX
            Case "MsSql"
                Return MSSQL_CT_IMAGE_INDEX
            Case "Oracle"
                Return ORACLE_CT_IMAGE_INDEX
        End Select
    End Function
    ''' <summary>
    ''' While a node from DBTree is dragged, the cursor is replaced by one built from the first
    ''' selected node's column 0 text in the control's font family at size 8 bold. The default drag
    ''' cursors are turned off only when that call returns a cursor.
    ''' </summary>
    Private Sub DBTree_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles DBTree.GiveFeedback
        Dim FontCursor As Cursor = Cursors.Default

        If (DBTree.Selection IsNot Nothing) AndAlso (DBTree.Selection.Count > 0) AndAlso (DBTree.Selection(0) IsNot Nothing) Then
            FontCursor = Globals.Cursor_FromText(DBTree.Selection(0).GetDisplayText(CObj(0)), Me.Font.FontFamily, 8, FontStyle.Bold)
            If (FontCursor IsNot Nothing) Then
                e.UseDefaultCursors = False
                Me.Cursor = FontCursor
            End If

        End If

    End Sub

    ''' <summary>
    ''' When the drop happens, the control's cursor is set back to the default, undoing the text
    ''' cursor set during GiveFeedback.
    ''' </summary>
    Private Sub DBTree_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles DBTree.QueryContinueDrag
        If e.Action = DragAction.Drop Then
            Me.Cursor = Cursors.Default
        End If
    End Sub
#End Region

End Class
