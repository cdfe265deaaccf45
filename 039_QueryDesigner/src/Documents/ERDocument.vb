Option Explicit On

Imports System.ComponentModel
Imports BrasaZa.DatabaseClasses
Imports QueryDesigner.QueryDesignObjects
Imports NorteVo

Namespace Documents
''' <summary>
''' Document behind the query designer: placed tables, joins, calculated fields and the world tree,
''' plus their save form and SQL generation.
''' </summary>
<System.Serializable()> _
Public Class ERDocument

    Implements System.Runtime.Serialization.ISerializable

#Region " Event Declarations "

    ''' <summary>
    ''' Raised after every AddJoin call, whether or not a join was added.
    ''' </summary>
    Public Event ConnectorAttached()
    Public Event Invalidate()
    Public Event RepaintObjects()
    ''' <summary>
    ''' Raised after the table and its joins have already left the document.
    ''' </summary>
    Public Event RemoveTable(ByVal AliasValue As String)
    Public Event WorldNameChanged(ByVal NewName As String)
    ''' <summary>
    ''' pct runs from 0 to 100. An empty message with 0 marks the end of a connection change.
    ''' </summary>
    Public Event ChangeDbConnectionStatus(ByVal msg As String, ByVal pct As Integer)

#End Region

#Region " Members "

    Private m_Id As Integer
    Private m_Tables As TableDesignObjects
    Public TablesXML As xmlTableDesignObjects
    Private m_Joins As JoinObjects
    Private m_Calcs As DBInstance.DatabaseClasses.FileStructureCollection
    Private m_Conditions As ConditionsCollection
    Private m_WorldTree As WorldTreeObject
    Private m_AliasesList As System.Collections.ArrayList
    Private m_FieldIds As Integer
    Private m_DesignerPanel As CyroVia.CustomControls.DesignerPanel
    Private m_DocumentMode As DocumentModes
    Private m_WorldName As String
    Private m_WorldDesc As String

    ''' <summary>
    ''' State image indexes on world tree nodes. AddSQLNodesToParent compares a node's
    ''' StateImageIndex with these to choose the aggregation children it offers.
    ''' </summary>
    Private Const BOOL_FIELD As Integer = 9
    Private Const BINARY_FIELD As Integer = 10
    Private Const CALENDAR_FIELD As Integer = 11
    Private Const GENERIC_FIELD As Integer = 12
    Private Const IMAGE_FIELD As Integer = 13
    Private Const NUMBER_FIELD As Integer = 14
    Private Const TEXT_FIELD As Integer = 15
    Private Const CALC_FIELD As Integer = 16
    Private Const SQL_AGGR_FIELD As Integer = 17

#End Region

#Region " Enumerations "

    Public Enum DocumentModes
        Joining = 0
        Dragging = 1
    End Enum

#End Region

#Region " Constructors "

    Public Sub New()
        m_Id = -1
        m_Tables = New TableDesignObjects
        TablesXML = New xmlTableDesignObjects
        m_Joins = New JoinObjects
        m_Calcs = New DBInstance.DatabaseClasses.FileStructureCollection
        m_Conditions = New ConditionsCollection
        m_FieldIds = 0
        m_DesignerPanel = Nothing
        m_WorldName = "Untitled"
        m_WorldDesc = ""
        InitAliasesList()
    End Sub

    Public Sub New(ByVal DrawingBoardContainer As CyroVia.CustomControls.DesignerPanel)
        m_Id = -1
        m_Tables = New TableDesignObjects
        TablesXML = New xmlTableDesignObjects
        m_Joins = New JoinObjects
        m_Calcs = New DBInstance.DatabaseClasses.FileStructureCollection
        m_Conditions = New ConditionsCollection
        m_FieldIds = 0
        m_DesignerPanel = DrawingBoardContainer
        m_WorldName = "Untitled"
        m_WorldDesc = ""
        InitAliasesList()
    End Sub

    ''' <summary>
    ''' Each value is read in its own Try, so a stream missing some entries still loads and uses
    ''' defaults for them. The fallback for m_FieldIds is 1, not 0, so the next id issued is 2.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            m_Id = CInt(info.GetValue("m_Id", GetType(Integer)))
        Catch ex As Exception
            m_Id = -1
        End Try
        Try
            m_Tables = CType(info.GetValue("m_Tables", GetType(TableDesignObjects)), TableDesignObjects)
        Catch ex As Exception
            m_Tables = New TableDesignObjects
        End Try
        TablesXML = New xmlTableDesignObjects
        Try
            m_Joins = CType(info.GetValue("m_Joins", GetType(JoinObjects)), JoinObjects)
        Catch ex As Exception
            m_Joins = New JoinObjects
        End Try
        Try
            m_Calcs = CType(info.GetValue("m_Calcs", GetType(FileStructureCollection)), FileStructureCollection)
        Catch ex As Exception
            m_Calcs = New FileStructureCollection
        End Try
        Try
            m_Conditions = CType(info.GetValue("m_Conditions", GetType(ConditionsCollection)), ConditionsCollection)
        Catch ex As Exception
            m_Conditions = New ConditionsCollection
        End Try
        Try
            m_WorldTree = CType(info.GetValue("m_WorldTree", GetType(WorldTreeObject)), WorldTreeObject)
        Catch ex As Exception
            m_WorldTree = New WorldTreeObject
        End Try
        Try
            m_AliasesList = CType(info.GetValue("m_AliasesList", GetType(System.Collections.ArrayList)), System.Collections.ArrayList)
        Catch ex As Exception
            m_AliasesList = New System.Collections.ArrayList
        End Try
        Try
            m_FieldIds = CInt(info.GetValue("m_FieldIds", GetType(Integer)))
        Catch ex As Exception
            m_FieldIds = 1
        End Try
        Try
            m_WorldName = CStr(info.GetValue("m_WorldName", GetType(String)))
        Catch ex As Exception
            m_WorldName = "Untitled"
        End Try
        Try
            m_WorldDesc = CStr(info.GetValue("m_WorldDesc", GetType(String)))
        Catch ex As Exception
            m_WorldDesc = ""
        End Try
    End Sub

    ''' <summary>
    ''' Keys must match those read in the deserialization constructor. The panel, DocumentMode and
    ''' TablesXML are not written, so DocumentMode reloads as Joining (0) and the panel is attached
    ''' again by InitializeFromOpen.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("m_Id", m_Id)
        info.AddValue("m_Tables", m_Tables)
        info.AddValue("m_Joins", m_Joins)
        info.AddValue("m_Calcs", m_Calcs)
        info.AddValue("m_Conditions", m_Conditions)
        info.AddValue("m_WorldTree", m_WorldTree)
        info.AddValue("m_AliasesList", m_AliasesList)
        info.AddValue("m_FieldIds", m_FieldIds)
        info.AddValue("m_WorldName", m_WorldName)
        info.AddValue("m_WorldDesc", m_WorldDesc)
    End Sub

    Public Function SerializeToXMLText() As String
        Dim mgr As ERDocumentManager

        mgr = New ERDocumentManager

        ' The panel is scrolled to its origin before positions are captured. In a scrolled panel,
        ' control Left and Top are offset by the scroll amount.
        If Not m_DesignerPanel Is Nothing Then
            m_DesignerPanel.ScrollToLeft()
            m_DesignerPanel.ScrollToTop()
        End If
        SyncronizeObjects()
        mgr.Document = Me
        Return mgr.SerializeToText
    End Function

    ''' <summary>
    ''' Rebuilds live table objects from TablesXML and wires the same handlers that AddTableObject
    ''' wires. Joins are initialised only after all tables exist. m_Tables is added to, not cleared.
    ''' </summary>
    Public Sub InitializeFromOpen(ByVal Container As CyroVia.CustomControls.DesignerPanel)
        Dim t As TableDesignObject
        Dim j As JoinObject
        Dim tDoc As xmlTableDesignObject
        Dim FileStruct As FileStructure


        m_DesignerPanel = Container

        For Each tDoc In TablesXML
            t = New TableDesignObject
            t.SerializedTableDesignObject = tDoc
            t.InitializeSerializedMembers()
            t.Document = Me
            t.ParentContainer = m_DesignerPanel

            'testing
            For Each FileStruct In t.Table.FileStructure
                ' QueryId has the form alias.SimpleColumnName, for example "a.CUSTNO". Tree tags
                ' and join SQL rely on this form.
                FileStruct.QueryId = t.Alias & "." & FileStruct.SimpleColumnName
            Next

            If Not m_DesignerPanel Is Nothing Then
                t.AddToParent(m_DesignerPanel)
            End If
            AddHandler t.TableListScrolled, AddressOf TableListScrolled
            AddHandler t.RemoveTable, AddressOf RemoveTableHandler
            m_Tables.Add(t)
            If Not m_DesignerPanel Is Nothing Then
                m_DesignerPanel.Invalidate()
            End If
        Next
        For Each j In m_Joins
            j.InitializeSerializedMembers()
        Next

    End Sub

    ''' <summary>
    ''' TablesXML is rebuilt from m_Tables each time, so its order and contents always follow
    ''' m_Tables.
    ''' </summary>
    Public Sub SyncronizeObjects()
        Dim t As TableDesignObject
        Dim j As JoinObject

        If Not m_Tables Is Nothing Then
            If Not TablesXML Is Nothing Then
                TablesXML.Clear()
            Else
                TablesXML = New xmlTableDesignObjects
            End If
            For Each t In m_Tables
                t.SyncronizeSerializedMembers()
                TablesXML.Add(t.SerializedTableDesignObject)

            Next
        End If
        If Not m_Joins Is Nothing Then
            For Each j In m_Joins
                j.SyncronizeSerializedMembers()
            Next
        End If
    End Sub

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' The first table's connection stands for the whole document. Returns Nothing when there are
    ''' no tables.
    ''' </summary>
    Public Function GetConnectionObject() As ConnectionObject
        Dim cn As ConnectionObject

        cn = Nothing
        If m_Tables.Count > 0 Then
            cn = m_Tables.Item(0).Table.OriginalConnection
        End If

        Return cn
    End Function

    Public Sub LoadTreeFromWTO(ByRef wTree As DevExpress.XtraTreeList.TreeList, ByVal FoldersOnly As Boolean, ByVal IncludeSQLNodes As Boolean, ByVal ShowHiddenFields As Boolean)
        Dim wtn As WorldTreeNode
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' DoEvents lets the cleared tree repaint before a long reload.
        wTree.Nodes.Clear()
        Application.DoEvents()

        For Each wtn In m_WorldTree.Nodes
            If FoldersOnly Then
                ' In folders-only mode, only top-level nodes whose text is exactly "Folders" are
                ' loaded.
                If wtn.NodeText = "Folders" Then
                    tn = AddTreeNodeFromWTO(wTree, wtn, Nothing)
                    tn.Expanded = True
                    LoadTreeFromWTORecursively(wTree, tn, wtn, IncludeSQLNodes, ShowHiddenFields)
                End If
            Else
                tn = AddTreeNodeFromWTO(wTree, wtn, Nothing)
                tn.Expanded = True
                LoadTreeFromWTORecursively(wTree, tn, wtn, IncludeSQLNodes, ShowHiddenFields)
            End If
        Next

    End Sub

    Private Sub LoadTreeFromWTORecursively(ByRef wTree As DevExpress.XtraTreeList.TreeList, _
                                           ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode, _
                                           ByVal WorldNode As WorldTreeNode, ByVal IncludeSQLNodes As Boolean, _
                                           ByVal ShowHiddenFields As Boolean)
        Dim wtn As WorldTreeNode
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode

        For Each wtn In WorldNode.Nodes
            ' The hidden filter applies only below the top level. Top-level nodes are always
            ' shown.
            If wtn.NodeHidden = False Or ShowHiddenFields Then
                tn = AddTreeNodeFromWTO(wTree, wtn, StartingNode)
                If IncludeSQLNodes Then
                    ' Only tags containing the delimiter, meaning field nodes, get aggregation
                    ' children.
                    If InStr(CStr(wtn.NodeTag), BrasaZa.Globals.MyTagDelimiter(0)) > 0 Then
                        AddSQLNodesToParent(wTree, tn)
                    End If
                End If
                If wtn.Nodes.Count > 0 Then
                    LoadTreeFromWTORecursively(wTree, tn, wtn, IncludeSQLNodes, ShowHiddenFields)
                End If
            End If
        Next

    End Sub

        ''' <summary>
        ''' Returns False for a missing, non-string or blank tag, for an unknown alias or field, and
        ''' for any exception.
        ''' </summary>
        Public Function IsFieldHidden(ByVal TagData As Object) As Boolean
            Dim s As String
            Dim table As TableDesignObject
            Dim fs As FileStructure
            Dim fieldid As Integer
            Dim alias_value As String
            Dim q_Id As String
            Dim b As Boolean

            b = False
            alias_value = ""
            q_Id = ""

            Try
                If Not TagData Is Nothing Then
                s = TryCast(TagData, String)
                If s Is Nothing Then s = ""
                If s.Trim() = "" Then Return b

                GetFieldIdsFromNodeTag(s, fieldid, q_Id, alias_value)

                If fieldid >= 0 Then
                    table = GetTableObjectByAlias(alias_value)
                    If Not table Is Nothing Then
                        fs = table.Table.FileStructure.ItemData(fieldid)
                        If Not fs Is Nothing Then
                            b = fs.Hidden
                        End If
                    End If
                End If
            End If
            Catch ex As Exception
                b = False
            Finally
                fs = Nothing
                table = Nothing
            End Try

            Return b

        End Function

        Public Function GetAliasFieldName(ByVal TagData As Object) As String
            Dim s As String
            Dim table As TableDesignObject
            Dim fs As FileStructure
            Dim fieldid As Integer
            Dim alias_value As String
            Dim q_Id As String
            Dim an As String = ""

            alias_value = ""
            q_Id = ""

            Try
                If Not TagData Is Nothing Then
                    s = TryCast(TagData, String)
                    If s Is Nothing Then s = ""
                    If s.Trim() = "" Then Return an

                    GetFieldIdsFromNodeTag(s, fieldid, q_Id, alias_value)

                    If fieldid >= 0 Then
                        table = GetTableObjectByAlias(alias_value)
                        If Not table Is Nothing Then
                            fs = table.Table.FileStructure.ItemData(fieldid)
                            If Not fs Is Nothing Then
                                an = fs.AliasColumnName
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                an = ""
            Finally
                fs = Nothing
                table = Nothing
            End Try

            Return an

        End Function

        ''' <summary>
        ''' The tag is the field id, the delimiter, then the query id, with the alias being the text
        ''' before the first dot. For a query id "a.CUSTNO" the alias is "a". Fewer than two parts
        ''' leaves FieldId at -1, and a non-numeric first part makes CInt throw, which the callers
        ''' catch.
        ''' </summary>
        Public Sub GetFieldIdsFromNodeTag(ByVal TagData As String, ByRef FieldId As Integer, ByRef QueryId As String, ByRef AliasValue As String)
            Dim lineSplit() As String
            Dim i As Integer
            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            Dim ret As Boolean = False

            FieldId = -1
            QueryId = ""
            AliasValue = ""
            If TypeOf TagData Is String Then
                lineSplit = TagData.Split(BrasaZa.Globals.MyTagDelimiter, StringSplitOptions.None)
                If lineSplit.GetUpperBound(0) >= 1 Then
                    ret = True
                    FieldId = CInt(lineSplit(0))
                    QueryId = lineSplit(1)
                    i = InStr(QueryId, ".")
                    If i > 0 Then
                        AliasValue = QueryId.Substring(0, i - 1)
                    End If
                End If
            Else
                FieldId = -1
                QueryId = ""
                AliasValue = ""
            End If

        End Sub

    Private Function AddTreeNodeFromWTO(ByRef wTree As DevExpress.XtraTreeList.TreeList, ByVal WorldNode As WorldTreeNode, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode

        node = wTree.AppendNode(New Object() {WorldNode.NodeText}, ParentNode)
        node.Tag = WorldNode.NodeTag
        node.StateImageIndex = WorldNode.NodeImageIndex
        Return node
    End Function

    Private Sub AddSQLNodesToParent(ByRef wTree As DevExpress.XtraTreeList.TreeList, ByRef ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim childNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim fieldId As Integer = -1
        Dim q_Id As String = ""
        Dim alias_value As String = ""
        Dim table As TableDesignObject = Nothing
        Dim fs As FileStructure = Nothing
        Dim DefaultAggrValue As String = ""
        Dim ParentNodeTag As String = ""

        ParentNodeTag = CStr(ParentNode.Tag)
        BrasaZa.Globals.ParseFieldIds(ParentNode.Tag, fieldId, q_Id, alias_value)
        For Each table In m_Tables
            If table.Alias = alias_value Then
                If Not table.Table Is Nothing Then
                    If Not table.Table.FileStructure Is Nothing Then
                        fs = table.Table.FileStructure.ItemData(fieldId)
                        If Not fs Is Nothing Then
                            DefaultAggrValue = fs.DefaultAggregation.ToString
                        End If
                    End If
                End If
            End If
        Next
        ' The table's field is tried first. If it gives no aggregation, the calculated fields are
        ' searched by the same id.
        If DefaultAggrValue Is Nothing Then DefaultAggrValue = ""
        If DefaultAggrValue.Trim = "" Then
            If Not m_Calcs Is Nothing Then
                fs = m_Calcs.ItemData(fieldId)
                If Not fs Is Nothing Then
                    DefaultAggrValue = fs.DefaultAggregation.ToString
                End If
            End If
        End If

        ' When a field's default aggregation is anything other than SUM, GROUP or AsDefined, the parent tag
        ' is rewritten to wrap the column in it. For example, the query id a.PRICE becomes
        ' AVG(a.PRICE), so dragging the field itself applies its default.
        If Not DefaultAggrValue.Trim = "" AndAlso Not DefaultAggrValue = FileStructure.DefaultAggrFunctions.SUM.ToString And Not DefaultAggrValue = FileStructure.DefaultAggrFunctions.GROUP.ToString And Not DefaultAggrValue = FileStructure.DefaultAggrFunctions.AsDefined.ToString Then
            ParentNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & DefaultAggrValue & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
        End If

        ' Numeric and calculated fields are offered SUM, AVG, COUNT, MIN, MAX, STDEV, GROUP and
        ' AsDefined. Other fields get only GROUP, COUNT, MIN, MAX and AsDefined.
        If ParentNode.StateImageIndex = NUMBER_FIELD Or ParentNode.StateImageIndex = CALC_FIELD Then
            childNode = wTree.AppendNode(New Object() {"SUM"}, ParentNode)
            childNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & "SUM" & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"AVG"}, ParentNode)
            childNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & "AVG" & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"COUNT"}, ParentNode)
            childNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & "COUNT" & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"MIN"}, ParentNode)
            childNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & "MIN" & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"MAX"}, ParentNode)
            childNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & "MAX" & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"STDEV"}, ParentNode)
            childNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & "STDEV" & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"GROUP"}, ParentNode)
            ' GROUP and AsDefined carry the tag as it was before the rewrite above, so they
            ' produce the bare column.
            childNode.Tag = ParentNodeTag
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"AsDefined"}, ParentNode)
            childNode.Tag = ParentNodeTag
            childNode.StateImageIndex = SQL_AGGR_FIELD
        Else
            childNode = wTree.AppendNode(New Object() {"GROUP"}, ParentNode)
            childNode.Tag = ParentNodeTag
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"COUNT"}, ParentNode)
            childNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & "COUNT" & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"MIN"}, ParentNode)
            childNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & "MIN" & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"MAX"}, ParentNode)
            childNode.Tag = fieldId & BrasaZa.Globals.MyTagDelimiter(0) & "MAX" & "(" & q_Id & ")" & BrasaZa.Globals.MyTagDelimiter(0) & alias_value
            childNode.StateImageIndex = SQL_AGGR_FIELD
            childNode = wTree.AppendNode(New Object() {"AsDefined"}, ParentNode)
            childNode.Tag = ParentNodeTag
            childNode.StateImageIndex = SQL_AGGR_FIELD
        End If

    End Sub

    Public Function ChangeDatabaseConnection(ByRef CancelFlag As Boolean) As Boolean
        Dim dbiDialog As DatabaseConnectionInfo
        Dim cn As ConnectionObject
        Dim ret As Boolean = True
        Dim sCRLF As String = vbCrLf

        Try
            CancelFlag = False
            If m_Tables.Count > 0 Then
                ' The first table's connection is cloned so that cancelling the dialog leaves
                ' every table's connection untouched. CancelFlag is set only when the dialog is
                ' cancelled, and errors are shown and returned as False.
                cn = m_Tables.Item(0).Table.OriginalConnection.Clone()
                dbiDialog = New DatabaseConnectionInfo(cn)
                Call dbiDialog.ShowDialog()

                If dbiDialog.Status Then
                    ret = Me.ChangeDatabaseConnection(dbiDialog.Connection)
                    Return ret
                Else
                    CancelFlag = True
                End If
            Else
                Call NorteVo.Globals.bsMessageBox("No tables exist in this World.  Please add at least one table first", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
            End If
        Catch ex As Exception
            ret = False
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

        Return ret

    End Function

    Public Function ChangeDatabaseConnection(ByVal Connection As ConnectionObject) As Boolean
        Dim st As String
        Dim ret As Boolean
        Dim ConnectCount As Integer
        Dim Connected As Boolean
        Dim nativeConn As System.Data.Common.DbConnection
        Dim DbInstance As BrasaZa.DatabaseClasses.DBInstance
        Dim TestCatalog As String
        Dim TestStringSet() As String
        Dim FoundCatalog As Boolean
        Dim loopCounter As Integer
        Dim delimChar As Char
        Dim Delim As String
        Dim fs As FileStructure
        Dim fs2 As FileStructure
        Dim fsc As FileStructureCollection
        Dim fsc_lookup_ok As Boolean = False
        Dim tblc As TableCollection
        Dim tblc_lookup_ok As Boolean = False
        Dim loopCount As Integer = 0
        Dim pctComplete As Integer = 0
        Dim tbl2 As TableObject = Nothing

        st = ""
        loopCounter = 0
        FoundCatalog = True
        ret = True
        DbInstance = Nothing
        fsc = Nothing
        nativeConn = Nothing
        Connected = False
        ConnectCount = 0
        Delim = "."
        TestCatalog = ""
        delimChar = CChar(".")
        fsc_lookup_ok = False
        tblc = Nothing
        tblc_lookup_ok = False

        Try
            If m_Tables.Count > 0 Then
                Try
                    RaiseEvent ChangeDbConnectionStatus("Connecting to database...", 0)
                    ' First attempt honours UseAlternateServerForRunDirect. Connection errors are
                    ' swallowed here, so an unreachable database still lets the loop rewrite the
                    ' connection properties, with no schema lookups.
                    DbInstance = New BrasaZa.DatabaseClasses.DBInstance(Connection.BuildConnectString(Connection.UseAlternateServerForRunDirect), Connection.ConnectionType)
                    nativeConn = DbInstance.Connect()
                    If Not nativeConn Is Nothing Then
                        'test connection
                        If nativeConn.State = System.Data.ConnectionState.Broken Or nativeConn.State = ConnectionState.Closed Then
                            Connected = False
                        Else
                            Connected = True
                        End If
                    End If
                Catch ex As Exception
                End Try
                'START try with the local IP address in RunDirect Connection
                If Not Connected And Connection.UseAlternateServerForRunDirect Then
                    Try
                        RaiseEvent ChangeDbConnectionStatus("Connecting to database...", 0)
                        DbInstance = New BrasaZa.DatabaseClasses.DBInstance(Connection.BuildConnectString(False), Connection.ConnectionType)
                        nativeConn = DbInstance.Connect()
                        If Not nativeConn Is Nothing Then
                            'test connection
                            If nativeConn.State = System.Data.ConnectionState.Broken Or nativeConn.State = ConnectionState.Closed Then
                                Connected = False
                            Else
                                Connected = True
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
                'END try with the local IP address in RunDirect Connection
                If Connected Then
                    'get table list and stash it away for later use
                    'we don't want to get this inside the loop as we only
                    'want it to be called once as a database call
                    Try
                        tblc = Nothing
                        tblc_lookup_ok = False
                        RaiseEvent ChangeDbConnectionStatus("Getting table list...please wait", 0)
                        ' Fetched once before the per-table loop so there is a single database
                        ' call for the table list, not one call per table.
                        tblc = DbInstance.GetTables("*")
                        If Not tblc Is Nothing Then
                            'have collection lets spin through it
                            If tblc.Count > 0 Then
                                tblc_lookup_ok = True
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' Captured before the loop on purpose. The loop overwrites each table's
                ' OriginalConnection.Catalog, table 0 included, so reading it later would make the
                ' old and new catalogs compare equal and skip every rename.
                st = m_Tables.Item(0).Table.OriginalConnection.Catalog
                ConnectCount = m_Tables.Count
                For Each t As TableDesignObject In m_Tables
                    loopCount = loopCount + 1
                    ' Progress is the share of tables processed so far. For example, table 3 of 4
                    ' gives 3 / 4 * 100 = 75, clamped to 100.
                    pctComplete = CInt(System.Math.Abs(CDbl(loopCount) / CDbl(ConnectCount)) * 100)
                    If pctComplete > 100 Then pctComplete = 100
                    t.Table.OriginalConnection.ConnectionType = Connection.ConnectionType
                    t.Table.OriginalConnection.Driver = Connection.Driver
                    t.Table.OriginalConnection.Server = Connection.Server
                    t.Table.OriginalConnection.UserName = Connection.UserName
                    t.Table.OriginalConnection.Password = Connection.Password
                    t.Table.OriginalConnection.Catalog = Connection.Catalog
                    t.Table.OriginalConnection.OtherParams = Connection.OtherParams
                    t.Table.OriginalConnection.UseAlternateServerForRunDirect = Connection.UseAlternateServerForRunDirect
                    t.Table.OriginalConnection.ServerForRunDirect = Connection.ServerForRunDirect
                    RaiseEvent ChangeDbConnectionStatus("Getting column layout: " & t.Table.SimpleTableName, pctComplete)
                    If Connected Then
                        'get the SCHEMA
                        Try
                            fsc_lookup_ok = False
                            fsc = Nothing
                            fsc = DbInstance.GetTableSchema(t.Table.SimpleTableName)
                            If Not fsc Is Nothing Then
                                'have collection lets spin through it
                                If fsc.Count > 0 Then
                                    fsc_lookup_ok = True
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    RaiseEvent ChangeDbConnectionStatus("Adjusting Table: " & t.Table.SimpleTableName, pctComplete)
                    'stupid patch in case .CATALOG is null
                    If st Is Nothing Then st = ""
                    If Connection.Catalog Is Nothing Then Connection.Catalog = ""
                    ' Catalog rewriting only happens when the catalog really changes, compared
                    ' trimmed and case-insensitive. With the same catalog only the connection
                    ' properties above are swapped, and names and schema are left as they were.
                    If st.Trim.ToUpper <> Connection.Catalog.Trim.ToUpper Then
                        fs = Nothing
                        t.Table.Catalog = Connection.Catalog
                        'TABLES
                        If t.Table.CanonicalTableName.Contains(".") Then
                            ' Only the first dotted segment is replaced, and only when it equals
                            ' the old catalog. With old catalog OLDCAT and new NEWCAT,
                            ' "OLDCAT.dbo.ORDERS" becomes "NEWCAT.dbo.ORDERS", while "dbo.ORDERS"
                            ' is left alone.
                            TestStringSet = t.Table.CanonicalTableName.Split(delimChar)
                            If TestStringSet.GetUpperBound(0) > 0 Then
                                TestCatalog = TestStringSet(0)
                                If Not TestCatalog Is Nothing Then
                                    If TestCatalog.Trim.ToUpper = st.Trim.ToUpper Then
                                        'change CATALOG
                                        TestStringSet(0) = Connection.Catalog
                                        TestCatalog = ""
                                        FoundCatalog = True
                                        ' FoundCatalog is true only for the first segment, so no
                                        ' dot is put before it. The rest are joined back with "."
                                        ' in their original order.
                                        For loopCounter = 0 To TestStringSet.GetUpperBound(0)
                                            If FoundCatalog Then
                                                Delim = ""
                                                FoundCatalog = False
                                            Else
                                                Delim = "."
                                            End If
                                            TestCatalog = TestCatalog & Delim & TestStringSet(loopCounter)
                                        Next
                                        t.Table.CanonicalTableName = TestCatalog
                                    End If
                                End If
                            End If
                        End If
                        'FIELDS
                        If Not t.Table.FileStructure Is Nothing Then
                            'For Each Field
                            For Each fs In t.Table.FileStructure
                                'does this field name contain any dots?
                                If fs.ActualColumnName.Contains(".") Then
                                    TestStringSet = fs.ActualColumnName.Split(delimChar)
                                    If TestStringSet.GetUpperBound(0) > 0 Then
                                        TestCatalog = TestStringSet(0)
                                        If Not TestCatalog Is Nothing Then
                                            If TestCatalog.Trim.ToUpper = st.Trim.ToUpper Then
                                                'change CATALOG
                                                TestStringSet(0) = Connection.Catalog
                                                TestCatalog = ""
                                                FoundCatalog = True
                                                For loopCounter = 0 To TestStringSet.GetUpperBound(0)
                                                    If FoundCatalog Then
                                                        Delim = ""
                                                        FoundCatalog = False
                                                    Else
                                                        Delim = "."
                                                    End If
                                                    TestCatalog = TestCatalog & Delim & TestStringSet(loopCounter)
                                                Next
                                                fs.ActualColumnName = TestCatalog
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If

                        ' Runs only when the new database returned columns for this table.
                        ' Database values win over the text rewrite above. Columns are matched by
                        ' SimpleColumnName, and a Nothing or blank ActualColumnName from the
                        ' database keeps the current one.
                        If fsc_lookup_ok Then
                            'PULL IN FULLY QUALIFIED FIELD NAMES FROM THE DATABASE
                            'GO INTO THE FIELD LIST AND ADJUST IF WE FIND ANY COLUMNS THAT ARE IN THE
                            'OLD CATALOG BUT NOT IN THE NEW CATALOG.  NOTE WE SEARCH FOR COLUMNS BASED ON
                            'SIMPLE COLUNNAME NOT ACTUAL
                            For Each fs In t.Table.FileStructure
                                'look it up in the dbi fscollection using the SimpleCOlumnName
                                fs2 = fsc.GetBySimpleColumnName(fs.SimpleColumnName)
                                If Not fs2 Is Nothing Then
                                    If fs2.ActualColumnName Is Nothing Then
                                    ElseIf fs2.ActualColumnName.Trim = "" Then
                                    Else
                                        fs.ActualColumnName = fs2.ActualColumnName
                                    End If
                                End If
                            Next

                            'PULL IN THE TABLE PROPERTIES BACK FROM THE DATABASE INSTEAD OF ASSUMING
                            'THE CATALOG CHANGE
                            tbl2 = Nothing
                            If tblc_lookup_ok Then tbl2 = tblc.GetTableBySimpleTableName(t.Table.SimpleTableName)
                            If Not tbl2 Is Nothing Then
                                If Not tbl2.Schema Is Nothing Then
                                    t.Table.Schema = tbl2.Schema
                                End If
                                If Not tbl2.Catalog Is Nothing Then
                                    t.Table.Catalog = tbl2.Catalog
                                End If
                                If Not tbl2.CanonicalTableName Is Nothing Then
                                    t.Table.CanonicalTableName = tbl2.CanonicalTableName
                                End If
                            End If

                        End If
                    End If
                Next
            Else
                ' With no tables this overload throws. The dialog overload instead shows a message
                ' box.
                Throw New Exception("No tables exist in this World")
            End If
        Catch ex As Exception
            ret = False
            Throw ex
        Finally
            ' Runs on success and on failure. The empty message with 0 tells listeners the
            ' operation ended, and the database connection is always closed here.
            RaiseEvent ChangeDbConnectionStatus("", 0)
            'close the connection
            If Not nativeConn Is Nothing Then
                nativeConn.Close()
                nativeConn.Dispose()
                nativeConn = Nothing
            End If
            If Not DbInstance Is Nothing Then
                DbInstance.Close()
                DbInstance = Nothing
            End If
        End Try

        Return ret

    End Function

#End Region

#Region " Publicly Browsable Properties "

    <DescriptionAttribute("Name of this Metadata World"), _
     NotifyParentProperty(True), _
     RefreshPropertiesAttribute(RefreshProperties.Repaint), _
     CategoryAttribute("Attributes")> _
    Public Property WorldName() As String
        Get
            Return m_WorldName
        End Get
        Set(ByVal value As String)
            ' WorldNameChanged is raised on every set, even when the value does not change.
            m_WorldName = value
            RaiseEvent WorldNameChanged(m_WorldName)
        End Set
    End Property

    <DescriptionAttribute("Description of this world and its overall contents.  Used for user help"), _
            NotifyParentProperty(True), _
            Editor(GetType(UITypeEditor_RTFTextEditor), GetType(System.Drawing.Design.UITypeEditor)), _
            RefreshPropertiesAttribute(RefreshProperties.Repaint), _
            CategoryAttribute("Attributes")> _
       Public Property Description() As String
        Get
            Return m_WorldDesc
        End Get
        Set(ByVal value As String)
            m_WorldDesc = value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    Public Property WorldTree() As WorldTreeObject
        Get
            Return m_WorldTree
        End Get
        Set(ByVal value As WorldTreeObject)
            m_WorldTree = value
        End Set
    End Property

    <BrowsableAttribute(False), _
    DescriptionAttribute("Internal World ID"), _
    NotifyParentProperty(True), _
    RefreshPropertiesAttribute(RefreshProperties.Repaint), _
    CategoryAttribute("Attributes")> _
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal value As Integer)
            m_Id = value
        End Set
    End Property

    <DescriptionAttribute("Internal World ID"), _
    NotifyParentProperty(True), _
    RefreshPropertiesAttribute(RefreshProperties.Repaint), _
    CategoryAttribute("Attributes")> _
    Public ReadOnly Property DocumentId() As Integer
        Get
            Return m_Id
        End Get
    End Property

    <BrowsableAttribute(False), _
    System.Xml.Serialization.XmlIgnore()> _
    Public Property Tables() As TableDesignObjects
        Get
            Return m_Tables
        End Get
        Set(ByVal Value As TableDesignObjects)
            m_Tables = Value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    Public Property Joins() As JoinObjects
        Get
            Return m_Joins
        End Get
        Set(ByVal Value As JoinObjects)
            m_Joins = Value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    Public Property Calculations() As DBInstance.DatabaseClasses.FileStructureCollection
        Get
            Return m_Calcs
        End Get
        Set(ByVal Value As DBInstance.DatabaseClasses.FileStructureCollection)
            m_Calcs = Value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    Public Property Conditions() As ConditionsCollection
        Get
            Return m_Conditions
        End Get
        Set(ByVal Value As ConditionsCollection)
            m_Conditions = Value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    Public Property DocumentMode() As DocumentModes
        Get
            Return m_DocumentMode
        End Get
        Set(ByVal Value As DocumentModes)
            m_DocumentMode = Value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    Public Property FieldIds() As Integer
        Get
            Return m_FieldIds
        End Get
        Set(ByVal Value As Integer)
            m_FieldIds = Value
        End Set
    End Property

    ''' <summary>
    ''' Increments before returning, so on a new document the first id is 1.
    ''' </summary>
    Public Function GetNextFieldId() As Integer
        m_FieldIds += 1
        GetNextFieldId = m_FieldIds
    End Function


#End Region

#Region " Private Methods "

    Public Function AddTableObject(ByVal TblObj As TableObject, ByVal x As Integer, ByVal y As Integer, ByVal BackColor As System.Drawing.Color) As TableDesignObject
        Dim t As TableDesignObject
        Dim UserPoint As System.Drawing.Point
        Dim ClientPoint As System.Drawing.Point
        Dim fs As FileStructure

        UserPoint = New System.Drawing.Point
        ClientPoint = New System.Drawing.Point

        UserPoint.X = x
        UserPoint.Y = y

        ' x and y are screen coordinates. Without a panel the table is placed around (100,100).
        If Not Me.m_DesignerPanel Is Nothing Then
            ClientPoint = Me.m_DesignerPanel.PointToClient(UserPoint)
        Else
            ClientPoint = New System.Drawing.Point(100, 100)
        End If

        t = New TableDesignObject(Me.m_DesignerPanel)
        t.Document = Me

        ' The table is centred horizontally on the drop point and its header is centred
        ' vertically. For a client point (300,150), width 200 and header height 20, this gives
        ' Left 200 and Top 140.
        t.Left = ClientPoint.X - System.Math.Abs(CInt(t.Width / 2))
        t.Top = ClientPoint.Y - System.Math.Abs(CInt(t.HeaderHeight / 2))
        t.HeaderToolTip = TblObj.CanonicalTableName
        t.Table = TblObj
        If Not Me.m_DesignerPanel Is Nothing Then
            t.AddToParent(Me.m_DesignerPanel)
        End If
        t.HeaderColor = BackColor
        'the CODE BELIEVES ownership of the alias value, rendering
        'the END-USER changes useless
        t.Alias = GetNextAlias()

        'testing
        For Each fs In t.Table.FileStructure
            ' Field ids come from the document-wide counter, so they are unique across all tables.
            ' GetAliasColumnName relies on this when it takes the first table holding an id.
            fs.Id = GetNextFieldId()
            fs.QueryId = t.Alias & "." & fs.SimpleColumnName
        Next

        AddHandler t.TableListScrolled, AddressOf TableListScrolled
        AddHandler t.RemoveTable, AddressOf RemoveTableHandler

        'add the object to the tables collection
        m_Tables.Add(t)

        'sync the serializable objects
        t.SyncronizeSerializedMembers()
        TablesXML.Add(t.SerializedTableDesignObject)

        Return t

    End Function

    ''' <summary>
    ''' Order matters. The user confirms first, then the control leaves the panel, then the table
    ''' leaves both collections, then its joins are removed, and the RemoveTable event comes last.
    ''' Subscribers therefore see a document that no longer holds the table.
    ''' </summary>
    Private Sub RemoveTableHandler(ByVal AliasValue As String)
        Dim t As TableDesignObject = Nothing
        Dim regItem As Object = Nothing
        Dim removeList As New ArrayList
        Dim con As JoinObject
        Dim msg As String
        Dim crlf As String = vbCrLf

        'search for the table based on AliasValue
        For Each t In m_Tables
            If t.Alias = AliasValue Then Exit For
        Next

        msg = ""

        msg = msg & "Warning: this will remove all references to " & t.Table.SimpleTableName & crlf
        msg = msg & "including the object in the ER designer and all references " & crlf
        msg = msg & "to this table in the World tree on the left." & crlf & crlf
        msg = msg & "Remove table: [" & t.Alias & "] " & t.Table.SimpleTableName & "?"

        If NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Remove Table?") = NorteVo.bsMsgBox.ReturnValues.No Then
            Exit Sub
        End If

        If Not Me.m_DesignerPanel Is Nothing Then
            'locate the object in the DesignerPanel and remove it, this is
            'typically only called by the user
            For Each regItem In Me.m_DesignerPanel.Controls
                If TypeOf regItem Is TableDesignObject Then
                    If CType(regItem, TableDesignObject).Alias = AliasValue Then
                        t = CType(regItem, TableDesignObject)
                        Exit For
                    End If
                End If
            Next
            'remove object from ER designer
            If Not t Is Nothing Then
                Me.m_DesignerPanel.Controls.Remove(t)
            End If
        End If

        'we now need to remove all references to the table based on AliasValue
        'from tables collection via RemoveByAlias and from corresponding
        'TablesXML collection via similar method RemoveByAlias.
        '1. remove from MDesingerPanel controls collection
        '2. Remove from Tables List
        '3. Remove from TablesXML list (no comparable object to desigin pane)
        m_Tables.RemoveByAlias(AliasValue)
        Me.TablesXML.RemoveByAlias(AliasValue)

        'we now need to find all JoinObject objects that reference the object
        'that is being removed so that we can remove them from the joins collection
        For Each con In m_Joins
            If con.FromTableAlias = AliasValue Or con.ToTableAlias = AliasValue Then
                removeList.Add(con)
            End If
        Next

        'now let's remove all references to it in m_Joins collection for
        'any join objects that reference this AliasValue
        For Each con In removeList
            m_Joins.Remove(con)
        Next

        'now notify subscribers that we removed the table, particularly
        'the worldtree object which needs to recurse itself through the
        'metadata tree removing any references to the object
        RaiseEvent RemoveTable(AliasValue)

    End Sub

    Private Function GetNextAlias() As String
        Dim idx As Integer
        Dim tblObj As TableDesignObject
        Dim nextAlias As TableDesignObject = Nothing
        Dim alias_value As String = ""
        Dim ret As String = ""

        idx = 0

        For Each tblObj In m_Tables
            nextAlias = tblObj
            If GetAliasIndex(nextAlias.Alias) > GetAliasIndex(alias_value) Then
                alias_value = nextAlias.Alias
            End If
        Next

        idx = Me.GetAliasIndex(alias_value)

        If idx = -1 Then idx = 0

        ' Returns the entry after the highest alias in use, so freed aliases are never reused.
        ' With tables "a" and "c" (the table "b" was removed), the highest index is 3, so the next
        ' alias is "d". With no tables the index is 0 and the next alias is "a". The list holds
        ' 1379 entries, so asking for the one after "z50" raises ArgumentOutOfRangeException.
        ret = CStr(m_AliasesList.Item(idx + 1))

        Return ret

    End Function

    Public Function GetAllAliases() As ArrayList
        Dim t As TableDesignObject
        Dim retList As New ArrayList

        For Each t In m_Tables
            retList.Add(t.Alias)
        Next

        Return retList

    End Function

    'Control Local Variable used to track the ListBox that mouse pointer lies over
    Public Sub TableDragDropHitTest(ByVal FromEvent As TableDesignObject.MouseEvents, ByVal FromTableObject As TableDesignObject, ByVal FromTable As String, ByVal FromField As String, ByVal X As Integer, ByVal Y As Integer)

        Dim dest_table As TableDesignObject
        Dim dp As System.Drawing.Drawing2D.GraphicsPath
        Dim bReset As Boolean = False
        Dim TempRectangle(3) As System.Drawing.Point
        'State Holder Variables
        Dim CursorPoint As Point
        Dim IsInsideFieldsListBox As Boolean = False
        Dim dest_fieldIdx As Integer = -1
        Dim _tbl_cnt As Integer
        Dim ToTable As String
        Dim ToField As String

        'Initialize State Variables
        dp = New Drawing2D.GraphicsPath
        dest_table = Nothing
        dest_fieldIdx = -1

        'Initialize Local Variables
        IsInsideFieldsListBox = False
        bReset = False
        ToTable = ""
        ToField = ""

        'Spin thru each table until we find the one that is under the cursor
        'that is, we find the one where the mouse is "inside" of the Fields listbox of
        'the underlying table object
        _tbl_cnt = m_Tables.Count

        If _tbl_cnt > 0 Then
            For Each tmp_table As TableDesignObject In m_Tables
                dest_table = tmp_table

                ' These points are the FieldsListBox rectangle in panel coordinates: offset by
                ' SizerWidth from the left and by HeaderHeight from the top.
                TempRectangle(0).X = dest_table.Left + dest_table.SizerWidth
                TempRectangle(0).Y = dest_table.Top + dest_table.HeaderHeight
                TempRectangle(1).X = dest_table.Left + dest_table.SizerWidth
                TempRectangle(1).Y = dest_table.Top + dest_table.HeaderHeight + dest_table.FieldsListBox.Height
                TempRectangle(2).X = dest_table.Left + dest_table.SizerWidth + dest_table.FieldsListBox.Width
                TempRectangle(2).Y = dest_table.Top + dest_table.HeaderHeight + dest_table.FieldsListBox.Height
                TempRectangle(3).X = dest_table.Left + dest_table.SizerWidth + dest_table.FieldsListBox.Width
                TempRectangle(3).Y = dest_table.Top + dest_table.HeaderHeight
                dp.AddPolygon(TempRectangle)

                'Check to see if the point is inside of the polygon
                If dp.IsVisible(X, Y) Then
                    IsInsideFieldsListBox = True
                    ToTable = tmp_table.Table.SimpleTableName
                    ToField = ""
                    Exit For
                Else
                    ' The path is reset on a miss so polygons from earlier tables do not add up.
                    ' On a hit the loop exits with dest_table left on the table under the cursor.
                    dp.Reset()
                End If
            Next
        End If

        dp.Dispose()

        If IsInsideFieldsListBox Then
            'Mouse moved within either the List or Text Portion of
            'the controls so we can calc a selectedItemIndex and
            'update the ShowTooltip property
            'Get Position to determine correct ListItem
            CursorPoint = dest_table.FieldsListBox.PointToClient(System.Windows.Forms.Cursor.Position)
            dest_fieldIdx = dest_table.FieldsListBox.IndexFromPoint(CursorPoint)
            If dest_fieldIdx >= 0 Then
                'Move the chosen item to the listbox clearing down
                'any other selectedItems at the same type
                dest_table.FieldsListBox.ClearSelected()
                dest_table.FieldsListBox.SelectedIndex = dest_fieldIdx
                Application.DoEvents()
                ' During a drag the field under the cursor is only highlighted. A join is created
                ' only on MouseUp.
                If FromEvent = TableDesignObject.MouseEvents.MouseUp Then
                    bReset = ShouldJoinBeSwapped(FromTableObject, dest_table)
                    If bReset = False Then
                        Me.AddJoin(FromTableObject, FromField, dest_table, CStr(dest_table.FieldsListBox.Items(dest_fieldIdx)))
                    Else
                        Me.AddJoin(dest_table, CStr(dest_table.FieldsListBox.Items(dest_fieldIdx)), FromTableObject, FromField)
                    End If
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when existing joins run from TableB to TableA and none run from TableA to
    ''' TableB. A new join then follows the direction already drawn between the pair.
    ''' </summary>
    Private Function ShouldJoinBeSwapped(ByVal TableA As TableDesignObject, ByVal TableB As TableDesignObject) As Boolean
        Dim ret As Boolean = False
        Dim Joined As Boolean = False
        Dim l As JoinObject
        For Each l In m_Joins
            If l.FromTableAlias = TableA.Alias And l.ToTableAlias = TableB.Alias Then
                Joined = True
                ret = False
                Exit For
            End If
        Next
        If Not Joined Then
            For Each l In m_Joins
                If l.ToTableAlias = TableA.Alias And l.FromTableAlias = TableB.Alias Then
                    ret = True
                    Exit For
                End If
            Next
        End If
        Return ret
    End Function

    Public Sub AddJoin(ByVal FromTableObject As TableDesignObject, ByVal FromField As String, ByVal ToTableObject As TableDesignObject, ByVal ToField As String)

        'State variables
        Dim dPoint As New Point
        Dim ToPoint As New Point
        '
        'Modification for JoinObject
        Dim FromLevel As String = "Many"
        Dim ToLevel As String = "One"
        Dim JoinType As cLine.JoinTypes = cLine.JoinTypes.InnerJoin
        Dim Connection As JoinObject = Nothing
        Dim g As Graphics         ' Graphics used to do the drawing
        Dim strConnectionKey As String
        Dim loopCounter As Integer = -1
        '
        'Initialize Join Object Variables
        'New - set the data source to the drawing area
        If m_DesignerPanel Is Nothing Then
            g = Nothing
        Else
            g = m_DesignerPanel.CreateGraphics()
        End If

        'save check with new concatenation such that we won't lose a connector when
        'moving between three points of matching keys that were made in two of the 
        'following relationships and three dropfields (3 tables).... we're only bloating
        'the clientconnector (dropConnector) with joins where the 3rd column was changed on
        'both ends of the two or ALL of the keys changed in terms of case.
        '
        strConnectionKey = FromTableObject.Alias & "." & FromField & "2" & ToTableObject.Alias & "." & ToField

        ' Self-joins and exact duplicates are rejected. ConnectorAttached is still raised so
        ' listeners refresh either way.
        If Not ValidateJoin(FromTableObject, FromField, ToTableObject, ToField, strConnectionKey) Then
            RaiseEvent ConnectorAttached()
            Exit Sub
        End If

        'so we need to find out if the connection being added has the same From or ToTableObject
        For Each Connection In m_Joins
            'Make sure that either the From or To are the same
            If (Connection.FromTableAlias = FromTableObject.Alias And Connection.ToTableAlias = ToTableObject.Alias) Or _
            (Connection.ToTableAlias = FromTableObject.Alias And Connection.FromTableAlias = ToTableObject.Alias) Then
                'We will want to set the FromAndToLevels for the new JoinObject
                JoinType = Connection.JoinType
                FromLevel = Connection.JoinFromTableLevel
                ToLevel = Connection.JoinToTableLevel
                Exit For
            End If

        Next

        'Create the line object
        Connection = New Documents.JoinObject(g)

        Connection.ShowArrow = True

        Connection.ShowGrabHandles = False

        Connection.PenColor = Color.Blue

        Connection.PenDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Connection.PenWidth = 1
        Connection.ShowArrow = False
        Connection.JoinType = JoinType
        Connection.JoinFromTableLevel = FromLevel
        Connection.JoinToTableLevel = ToLevel


        dPoint = FromTableObject.GetListItemPoint(FromField)
        ToPoint = ToTableObject.GetListItemPoint(ToField)
        Connection.DrawJoin(True, FromTableObject, ToTableObject, dPoint, ToPoint, cLine.Strategies.ForJob)

        Connection.FromTableAlias = FromTableObject.Alias
        Connection.FromField = FromField
        Connection.ToTableAlias = ToTableObject.Alias
        Connection.ToField = ToField
        Connection.ConnectionKey = strConnectionKey

        'here is code to insert dropConnector instead of aadd to facilitate
        'getting joins together in xmlconnector as a series one after another
        loopCounter = m_Joins.GetLastMatchingIndex(FromTableObject.Alias, ToTableObject.Alias)
        If loopCounter >= 0 Then
            If loopCounter < m_Joins.Count - 1 Then
                m_Joins.Insert(loopCounter + 1, Connection)
            Else
                m_Joins.Add(Connection)
            End If
        Else
            m_Joins.Add(Connection)
        End If


        'send message back to anyone who cares that this JoinObject object is being attached
        'external area or Public Option event
        RaiseEvent ConnectorAttached()

    End Sub

    Public Sub ReDrawConnectors(ByVal g As Graphics)
        Dim j As JoinObject
        Dim dPoint As New Point
        Dim ToPoint As New Point

        If m_Joins.JoinCount() < 1 Then
            Return
        End If

        ' Every join's aliases must resolve in m_Tables. RemoveTableHandler keeps this true by
        ' removing a table's joins together with the table.
        For Each j In m_Joins

            j.g = g
            dPoint = m_Tables.ItemData(j.FromTableAlias).GetListItemPoint(j.FromField)
            ToPoint = m_Tables.ItemData(j.ToTableAlias).GetListItemPoint(j.ToField)
            j.DrawJoin(True, m_Tables.ItemData(j.FromTableAlias), m_Tables.ItemData(j.ToTableAlias), dPoint, ToPoint, cLine.Strategies.ForJob)

        Next

    End Sub

    Public Function ValidateJoin(ByVal FromTableObject As TableDesignObject, ByVal FromField As String, _
    ByVal ToTableObject As TableDesignObject, ByVal ToField As String, ByVal JoinKey As String) As Boolean

        Dim Connection As JoinObject

        ' do not allow joining a table to itself
        If FromTableObject.Alias = ToTableObject.Alias Then Return False

        'so we need to find out if the connection being added has the same From or ToTableObject
        For Each Connection In m_Joins
            'Make sure that either the From or To are the same
            If Connection.ConnectionKey = JoinKey Then
                Return False
            End If
        Next

        Return True

    End Function

    Public Function GetTableObjectByAlias(ByVal AliasValue As String) As TableDesignObject
        Dim TableObject As TableDesignObject = Nothing
        Dim ret As TableDesignObject = Nothing

        'search for the table based on AliasValue
        For Each TableObject In m_Tables
            If TableObject.Alias = AliasValue Then
                ret = TableObject
                Exit For
            End If
        Next

        Return ret

    End Function

    ''' <summary>
    ''' Searches table fields only, not calculated fields. Returns "" when no table holds the id.
    ''' </summary>
    Public Function GetAliasColumnName(ByVal FieldId As Integer) As String
        Dim tblObj As TableDesignObject = Nothing
        Dim fileStruct As FileStructure
        Dim aliasName As String = ""

        'search for the table based on FieldID
        For Each tblObj In m_Tables
            fileStruct = tblObj.Table.FileStructure.ItemData(FieldId)
            If Not fileStruct Is Nothing Then
                aliasName = fileStruct.AliasColumnName
                Exit For
            End If
        Next

        Return aliasName

    End Function

    Public Function GetAliasColumnNameForCalcField(ByVal FieldId As Integer) As String
        Dim fileStruct As FileStructure
        Dim aliasName As String = ""

        'spin thorugh calcs collection and return alias column name
        'for the matching field
        For Each fileStruct In m_Calcs
            If fileStruct.Id = FieldId Then
                aliasName = fileStruct.AliasColumnName
                Exit For
            End If
        Next

        Return aliasName

    End Function

    Public Function GetQueryIdForCalcField(ByVal FieldId As Integer) As String
        Dim fileStruct As FileStructure
        Dim q_id As String = Nothing

        'spin thorugh calcs collection and return the query id
        'for the matching field
        For Each fileStruct In m_Calcs
            If fileStruct.Id = FieldId Then
                q_id = fileStruct.QueryId
                Exit For
            End If
        Next

        Return q_id

    End Function

    Public Sub TableListScrolled(ByVal sender As Object)
        If Not m_DesignerPanel Is Nothing Then
            m_DesignerPanel.Invalidate()
        End If
    End Sub

    Public Function GetJoinsSQL(ByVal InclNewLines As Boolean, ByVal AliasesList As ArrayList, ByVal JoinSyntax As String) As String
        Dim s As String = ""

        'single match
        Select Case JoinSyntax
            Case "ANSI"
                s = Me.GetANSIJoinSQL(InclNewLines, AliasesList)
            Case "Oracle"
                s = Me.GetOracleJoinSQL(InclNewLines, AliasesList)
            Case "*"
                s = Me.GetStarJoinSQL(InclNewLines, AliasesList)
            Case Else
                s = Me.GetANSIJoinSQL(InclNewLines, AliasesList)
        End Select

        Return s

    End Function

    Public Function GetOracleJoinSQL(ByVal InclNewLines As Boolean, ByVal AliasesList As ArrayList) As String
        Dim StrTemp As String
        Dim OtherTemp As String
        Dim CJoins As JoinObject
        Dim LastAnd As String = ""
        Dim ConnectJunction As String = ""
        Dim NewLineVariable As String = ""
        Dim HashAliasValues As New Hashtable 'Collections.HashTable
        Dim primaryAlias As String = ""
        Dim AllAliasesList As ArrayList
        Dim alias_value As String = ""
        Dim e As Exception

        'load up the AliasesList into a hash on alas_value
        'so that we can lookup all of the current
        'alias values, that is, we do not want to append
        'constraint syntax for conditions that are no longer
        'valid due to changes in the query in terms of
        'the current world tree selections.  That is, if
        'it is not in the currently referenced tables it
        'is not referenced by currently added constraints,
        'if any were added before the user selected
        'the aliases ref'd by the constraint

        If AliasesList Is Nothing Then AliasesList = New ArrayList
        For Each alias_value In AliasesList
            Try
                'Use this technique to test for the existence of a key before
                'adding it to the collection
                HashAliasValues.Add(alias_value, alias_value)
            Catch ex As Exception
                e = ex
            End Try
        Next

        AllAliasesList = GetAllAliases()

        primaryAlias = GuessPrimaryTable(AllAliasesList, AliasesList)

        'Then let's start analyzing our data extracting the pertinant joins from our joins structure
        For Each CJoins In m_Joins
            ' A join is emitted only when both of its aliases are in AliasesList. Conditions for
            ' tables no longer in the query are dropped.
            If Not HashAliasValues(CJoins.FromTableAlias) Is Nothing And Not HashAliasValues(CJoins.ToTableAlias) Is Nothing Then
                Select Case CJoins.JoinType

                    Case cLine.JoinTypes.InnerJoin
                        ConnectJunction += LastAnd + NewLineVariable + "(" + CJoins.FromTableAlias + "." + CJoins.FromField + " = " + CJoins.ToTableAlias + "." + CJoins.ToField + ")"
                    Case cLine.JoinTypes.LeftOuterJoin
                        ' "(+)" goes on the To column for LeftOuterJoin and on the From column for
                        ' RightOuterJoin. Cross joins add no condition.
                        ConnectJunction += LastAnd + NewLineVariable + "(" + CJoins.FromTableAlias + "." + CJoins.FromField + " = " + CJoins.ToTableAlias + "." + CJoins.ToField.Trim + "(+))"
                    Case cLine.JoinTypes.RightOuterJoin
                        ConnectJunction += LastAnd + NewLineVariable + "(" + CJoins.FromTableAlias + "." + CJoins.FromField.Trim + "(+) = " + CJoins.ToTableAlias + "." + CJoins.ToField + ")"
                    Case cLine.JoinTypes.CrossJoin

                End Select
                ' The newline is set after the first condition, so line breaks only come before
                ' the second and later conditions.
                If InclNewLines AndAlso ConnectJunction <> "" Then
                    NewLineVariable = vbCrLf
                End If
                If ConnectJunction <> "" Then LastAnd = " AND "
            End If
        Next

        'NEED TO BE ABLE TO SEND A
        'ZERO LENGTH STRING FOR A JOIN LIST SO ...
        If ConnectJunction.Trim <> "" Then
            ' The result has the form "((a.ID = b.AID) AND (b.ID = c.BID))". When no join applies,
            ' "" is returned with no parentheses, so callers can leave the clause out.
            ConnectJunction = "(" & ConnectJunction & ")"
        End If

        Return ConnectJunction

    End Function

    Public Function GetStarJoinSQL(ByVal InclNewLines As Boolean, ByVal AliasesList As ArrayList) As String
        Dim StrTemp As String
        Dim OtherTemp As String
        Dim CJoins As JoinObject
        Dim LastAnd As String = ""
        Dim ConnectJunction As String = ""
        Dim NewLineVariable As String = ""
        Dim HashAliasValues As New Hashtable 'Collections.HashTable
        Dim primaryAlias As String = ""
        Dim AllAliasesList As ArrayList
        Dim alias_value As String = ""
        Dim e As Exception

        'load up the AliasesList into a hash on alas_value
        'so that we can lookup all of the current
        'alias values, that is, we do not want to append
        'constraint syntax for conditions that are no longer
        'valid due to changes in the query in terms of
        'the current world tree selections.  That is, if
        'it is not in the currently referenced tables it
        'is not referenced by currently added constraints,
        'if any were added before the user selected
        'the aliases ref'd by the constraint

        If AliasesList Is Nothing Then AliasesList = New ArrayList
        For Each alias_value In AliasesList
            Try
                'Use this technique to test for the existence of a key before
                'adding it to the collection
                HashAliasValues.Add(alias_value, alias_value)
            Catch ex As Exception
                e = ex
            End Try
        Next

        AllAliasesList = GetAllAliases()

        primaryAlias = GuessPrimaryTable(AllAliasesList, AliasesList)

        'Then let's start analyzing our data extracting the pertinant joins from our joins structure
        For Each CJoins In m_Joins
            If Not HashAliasValues(CJoins.FromTableAlias) Is Nothing And Not HashAliasValues(CJoins.ToTableAlias) Is Nothing Then
                Select Case CJoins.JoinType

                    Case cLine.JoinTypes.InnerJoin
                        ConnectJunction += LastAnd + NewLineVariable + "(" + CJoins.FromTableAlias + "." + CJoins.FromField + " = " + CJoins.ToTableAlias + "." + CJoins.ToField + ")"
                    Case cLine.JoinTypes.LeftOuterJoin
                        ' Same filtering and layout as the Oracle form, with "*=" for
                        ' LeftOuterJoin and "=*" for RightOuterJoin.
                        ConnectJunction += LastAnd + NewLineVariable + "(" + CJoins.FromTableAlias + "." + CJoins.FromField.Trim + " *= " + CJoins.ToTableAlias + "." + CJoins.ToField + ")"
                    Case cLine.JoinTypes.RightOuterJoin
                        ConnectJunction += LastAnd + NewLineVariable + "(" + CJoins.FromTableAlias + "." + CJoins.FromField + " =* " + CJoins.ToTableAlias + "." + CJoins.ToField.Trim + ")"
                    Case cLine.JoinTypes.CrossJoin

                End Select
                If InclNewLines AndAlso ConnectJunction <> "" Then
                    NewLineVariable = vbCrLf
                End If
                If ConnectJunction <> "" Then LastAnd = " AND "
            End If
        Next

        'NEED TO BE ABLE TO SEND A
        'ZERO LENGTH STRING FOR A JOIN LIST SO ...
        If ConnectJunction.Trim <> "" Then
            ConnectJunction = "(" & ConnectJunction & ")"
        End If

        Return ConnectJunction


    End Function

    ''' <summary>
    ''' Builds "&lt;primary table&gt; &lt;alias&gt;" followed by one JOIN clause per pair of used
    ''' aliases that have joins. The join keyword comes from the first join of the pair, and each
    ''' join of the pair adds "x.F = y.G", chained with AND. Returns "" when the primary alias does
    ''' not resolve to a table.
    ''' </summary>
    Public Function GetANSIJoinSQL(ByVal InclNewLines As Boolean, ByVal AliasesList As ArrayList) As String
        Dim SQLstring As String = ""
        Dim alias_value As String = ""
        Dim AllAliasesList As ArrayList
        Dim AnsiTableList As String = ""
        Dim primaryAlias As String = ""
        Dim table As TableDesignObject
        Dim cn As JoinObject
        Dim cns As New JoinObjects
        Dim HashTableRegistry As New Hashtable
        Dim JoinBridgeFormat As String = ""
        Dim JoinBridgeSQL As String = ""
        Dim NewLineVariable As String = ""
        Dim StringTabVariable As String = ""
        Dim doubleTabVariable As String = ""
        Dim PrioritizedListAliases As ArrayList
        Dim AnsiTableFormat As String = ""
        Dim AnsiTableSQL As String = ""
        Dim bPrimaryAlias As Boolean = True
        Dim hash_table_key As Hashtable = New Hashtable
        Dim otherAlias As String = ""
        Dim e As Exception

        If AliasesList Is Nothing Then AliasesList = New ArrayList

        If InclNewLines Then
            NewLineVariable = vbCrLf
        End If

        If InclNewLines Then
            StringTabVariable = Chr(9).ToString
        End If

        If InclNewLines Then
            doubleTabVariable = Chr(9).ToString & Chr(9).ToString
        End If

        'We need to match the prioritized list (from aliases()) with the incoming
        'list in aliasesList. 
        PrioritizedListAliases = GetUniquePrioritySortedAliasList(AliasesList)

        Dim PrioritizedListAliases_Clone As ArrayList = CType(PrioritizedListAliases.Clone, ArrayList)

        'all the aliases
        AllAliasesList = GetAllAliases()

        primaryAlias = GuessPrimaryTable(AllAliasesList, AliasesList)

        Dim t1 As TableDesignObject = Nothing
        t1 = Me.m_Tables.GetTableByQueryAlias(primaryAlias)

        If t1 Is Nothing Then
            'we'll just return an empty string
            Return ""
        End If

        SQLstring = Globals.FormatTable(t1.Table.CanonicalTableName) & " " & _
         t1.Table.QueryAlias & " " & NewLineVariable

        If Not PrioritizedListAliases Is Nothing Then
            If PrioritizedListAliases.Count > 0 Then

                ' Every ordered pair of distinct aliases is visited, so each pair is looked up in
                ' both orders.
                For Each alias_value In PrioritizedListAliases
                    For Each otherAlias In PrioritizedListAliases_Clone
                        'testing -- cant compare to same table prolly have counterto 
                        'break logic in first case
                        If Not alias_value = otherAlias Then
                            cns = Me.m_Joins.GetJoinsForTheseAliases(alias_value, otherAlias)
                            If cns Is Nothing Then
                                cns = New JoinObjects
                            End If
                            If cns.Count > 0 Then
                                JoinBridgeSQL = ""
                                SQLstring = SQLstring & StringTabVariable & " " & Me.GetSQLFormattedWordyJoinTypeSyntax(cns.Item(0)) & " "
                                bPrimaryAlias = True
                                For Each cn In cns
                                    t1 = Nothing
                                    ' For a pair that does not include the primary, alias_value's
                                    ' table is emitted unless its canonical name was already
                                    ' emitted, in which case otherAlias's table is emitted. For a
                                    ' pair that includes the primary, the other side is emitted.
                                    If Not otherAlias = primaryAlias And Not alias_value = primaryAlias Then
                                        'in this case of 3 tables we are searching for the 3rd without pattern
                                        t1 = Me.m_Tables.GetTableByQueryAlias(alias_value)
                                        ' Emitted tables are tracked by canonical table name, not
                                        ' by alias.
                                        If Not hash_table_key(t1.Table.CanonicalTableName) Is Nothing Then
                                            t1 = Me.m_Tables.GetTableByQueryAlias(otherAlias)
                                        End If
                                    Else
                                        If Not otherAlias = primaryAlias Then
                                            t1 = Me.m_Tables.GetTableByQueryAlias(otherAlias)
                                        Else
                                            t1 = Me.m_Tables.GetTableByQueryAlias(alias_value)
                                        End If
                                    End If
                                    If Not t1 Is Nothing Then
                                        SQLstring = SQLstring & JoinBridgeSQL
                                        ' Only the first join of a pair writes the table and "ON".
                                        ' Later joins of the same pair only add AND conditions.
                                        If bPrimaryAlias Then
                                            Try
                                                'the only way to test for the existence of a key
                                                'before adding it to collection
                                                If hash_table_key(t1.Table.CanonicalTableName) Is Nothing Then
                                                    hash_table_key.Add(t1.Table.CanonicalTableName, t1.Table.CanonicalTableName)
                                                End If
                                            Catch ex As Exception
                                                e = ex
                                            End Try
                                            SQLstring = SQLstring & Globals.FormatTable(t1.Table.CanonicalTableName) & " " & t1.Table.QueryAlias
                                            SQLstring = SQLstring & " ON "
                                            bPrimaryAlias = False
                                        End If
                                        SQLstring = SQLstring & cn.FromTableAlias & "." & Globals.FormatField(cn.FromField)
                                        SQLstring = SQLstring & " = "
                                        SQLstring = SQLstring & cn.ToTableAlias & "." & Globals.FormatField(cn.ToField)
                                        ' The AND separator is set only after a condition is
                                        ' written, so the first condition of each pair has no
                                        ' leading AND.
                                        JoinBridgeSQL = " AND " & NewLineVariable & StringTabVariable
                                    End If
                                Next
                                SQLstring = SQLstring & NewLineVariable
                            End If
                        End If
                    Next
                Next
            End If
        End If

        Return SQLstring

    End Function

    ''' <summary>
    ''' Returns the primary alias first, then every other distinct alias. The rest come in Hashtable
    ''' enumeration order, not the caller's order. With an empty input the result holds one entry,
    ''' the primary guessed from all tables.
    ''' </summary>
    Public Function GetUniquePrioritySortedAliasList(ByVal AliasesList As ArrayList) As ArrayList
        Dim alias_value As String
        Dim HashTableRegistry As New Hashtable
        Dim TableToIgnore As String = ""
        Dim RetArr As New ArrayList
        Dim ParamArr As New ArrayList


        'we need to first eliminate all duplicates in the incomnig
        'list of aliases
        If AliasesList Is Nothing Then AliasesList = New ArrayList
        For Each alias_value In AliasesList
            Try
                'Use this technique to test for the existence of a key before
                'adding it to the collection
                HashTableRegistry.Add(alias_value, alias_value)
            Catch ex As Exception

            End Try
        Next


        ParamArr = Me.GetAllAliases()
        TableToIgnore = Me.GuessPrimaryTable(ParamArr, AliasesList)

        'we need to create a list the same length as the
        'original prioritized list but based instead on the incoming aliases list
        RetArr.Add(TableToIgnore)

        'remove it and any other instances from the original list
        'we could have a parent table that joins out for 2 tables 
        'so that the parent 'table' is in the list twice
        For Each alias_value In HashTableRegistry.Values
            If alias_value <> TableToIgnore Then
                RetArr.Add(alias_value)
            End If
        Next

        Return RetArr
    End Function

    Public Function GuessPrimaryTable(ByVal AllAliasesList As ArrayList, ByVal OnlyUsedAliasesList As ArrayList) As String
        'NOTE! this is lazily named and represents the default table as far as the user intended which is based
        'on the incoming list of references when we have multiple tables, typically the user has expressed what table they
        'considered the primary by the first table they selected
        Dim ret As String

        'new algorithm to revert back to original intent/design timeframe
        'that is, for the first join issue where 1 occurs 
        '(1 of j3's domain), but it doesn't cause an ambiguity in terms
        'of many:many (2 of j3's domain).  We want to still use Guess1
        'Default table if the intent of the user was clearer by virtue
        'of identifying, say, select a join with the primary table 
        'consistenly in the USING interface
        'decision point is if the lowest index (first reference) is in
        ' the used table list, but still the first table of the join constraint
        ret = Me.GuessPrimaryTable(AllAliasesList)

        ' The guess over all tables is kept only if the query uses that table. Otherwise the guess
        ' is repeated over the used aliases alone. Example: with tables a, b, c, where c has the
        ' most Many ends, and used aliases {a, b}, c is dropped and the primary is chosen between
        ' a and b.
        If Not OnlyUsedAliasesList.Contains(ret) Then
            ret = Me.GuessPrimaryTable(OnlyUsedAliasesList)
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Picks the "primary" alias by counting how often each alias is the "Many" end of a join whose
    ''' two ends are both in the list. For joins a(Many)-b(One), c(Many)-b(One) and a(Many)-d(One),
    ''' a scores 2 and c scores 1, so "a" wins. Ties go to whichever Hashtable enumerates first, and
    ''' that order is not defined.
    ''' </summary>
    Public Function GuessPrimaryTable(ByVal AliasesList As ArrayList) As String
        Dim CJoins As JoinObject
        Dim ListHashTable As New Hashtable
        Dim HashtableEnumerator As IDictionaryEnumerator
        Dim GuessString As String = ""
        Dim GuessNumber As Integer = 0
        Dim val As String = ""
        Dim e As Exception
        Dim ht As New Hashtable
        Dim currentAlias As String = ""

        'validation point#1 
        If m_Joins Is Nothing Then
            Return ""
        End If

        'we first need to process the AliasesList for all distinct tables
        'duplicates should not be in list of aliases
        If AliasesList Is Nothing Then AliasesList = New ArrayList
        For Each currentAlias In AliasesList
            Try
                'Use this technique to test for the existence of a key before
                'adding it to the collection
                ht.Add(currentAlias, currentAlias)
            Catch ex As Exception
                e = ex
            End Try
        Next

        'case 1 - only 1 table selected -- just return it no error
        If ht.Keys.Count = 1 Then
            Dim s_list As New ArrayList
            For Each val In ht.Values
                s_list.Add(val)
            Next
            If s_list.Count = 1 Then
                Return CStr(s_list.Item(0))
            End If
        End If


        'Then let's start analyzing our data extracting the pertinant joins from our joins structure
        For Each CJoins In m_Joins
            If Not ht.Item(CJoins.FromTableAlias) Is Nothing And Not ht.Item(CJoins.ToTableAlias) Is Nothing Then
                ' "MANY" is compared without regard to case. A join can add to both of its ends
                ' when both levels are Many.
                If CJoins.JoinToTableLevel.ToUpper = "MANY" Then
                    'Do the ListHashtable
                    Try
                        ListHashTable.Add(CJoins.ToTableAlias, 1)
                    Catch Ex As Exception
                        ListHashTable(CJoins.ToTableAlias) = CInt(ListHashTable(CJoins.ToTableAlias)) + 1
                    End Try
                End If
                If CJoins.JoinFromTableLevel.ToUpper = "MANY" Then
                    'Do the ListHashtable
                    Try
                        ListHashTable.Add(CJoins.FromTableAlias, 1)
                    Catch Ex As Exception
                        ListHashTable(CJoins.FromTableAlias) = CInt(ListHashTable(CJoins.FromTableAlias)) + 1
                    End Try
                End If
            End If
        Next

        For Each val In ListHashTable.Keys
            If CInt(ListHashTable.Item(val)) > GuessNumber Then
                GuessNumber = CInt(ListHashTable.Item(val))
                GuessString = val
            End If
        Next
        'Now select the guess value based on which Many occurs the most

        If GuessString.Trim = "" And AliasesList.Count > 0 Then
            GuessString = CStr(AliasesList(0))
        End If

        Return GuessString

    End Function

    Private Function GetSQLFormattedWordyJoinTypeSyntax(ByVal j As JoinObject) As String

        Dim s As String = "INNER JOIN"

        Select Case j.JoinType
            Case cLine.JoinTypes.InnerJoin
                s = "INNER JOIN"
            Case cLine.JoinTypes.LeftOuterJoin
                s = "LEFT OUTER JOIN"
            Case cLine.JoinTypes.RightOuterJoin
                s = "RIGHT OUTER JOIN"
            Case cLine.JoinTypes.CrossJoin
                s = "CROSS JOIN"
        End Select

        Return s

    End Function

    ''' <summary>
    ''' Produces a comma-separated "table alias" list for the distinct used aliases, for example "T1
    ''' a, " + vbCrLf + "T2 b". Aliases with no table are skipped, and the order is Hashtable
    ''' enumeration order.
    ''' </summary>
    Public Function GetFromTablesSQL(ByVal InclNewLines As Boolean, ByVal AliasesList As ArrayList) As String
        Dim stRet As String = ""
        Dim stHashLookup As String = ""
        Dim NewLineVariable As String = ""
        Dim tbl As TableDesignObject = Nothing
        Dim e As Exception
        Dim ht As New Hashtable
        Dim CurrentAlias As String = ""

        'we first need to process the AliasesList for all distinct tables
        'duplicates should not be in list of aliases
        If AliasesList Is Nothing Then AliasesList = New ArrayList
        For Each CurrentAlias In AliasesList
            Try
                'Use this technique to test for the existence of a key before
                'adding it to the collection
                ht.Add(CurrentAlias, CurrentAlias)
            Catch ex As Exception
                e = ex
            End Try
        Next

        'so we basically have a hash table of all alias value currently in play
        'we don't want to spin through the "Tables" collection because that
        'contains the full or original set. We want to spin through AliasesList()
        'because it is returnign just the tables actually being used
        'based on the joins -- that could have been customized by the user for 
        'the purpose at hand
        For Each CurrentAlias In ht.Values
            tbl = Nothing
            tbl = Me.m_Tables.ItemData(CurrentAlias)
            If tbl IsNot Nothing Then
                stRet = stRet & stHashLookup & NewLineVariable & Globals.FormatTable(tbl.Table.CanonicalTableName) & " " & CurrentAlias
                ' The newline is set after the first entry, so it comes only between entries,
                ' after the comma.
                If InclNewLines Then
                    NewLineVariable = vbCrLf
                End If
                stHashLookup = ", "
            End If
        Next

        Return stRet

    End Function

#Region " Alias Property Stuff "

    Private Sub InitAliasesList()
        'Initialize the AliasList
        m_AliasesList = New ArrayList

        ' Index 0 is an empty entry on purpose. GetAliasIndex returns 0 for an empty or unknown
        ' alias, so "no tables yet" maps to the slot before "a". Succession order is a..z, aa..zz,
        ' aaa..zzz, then a1..z1, a2..z2 up to z50. Changing this order changes which alias every
        ' new table gets.
        m_AliasesList.Add("")
        m_AliasesList.Add("a")
        m_AliasesList.Add("b")
        m_AliasesList.Add("c")
        m_AliasesList.Add("d")
        m_AliasesList.Add("e")
        m_AliasesList.Add("f")
        m_AliasesList.Add("g")
        m_AliasesList.Add("h")
        m_AliasesList.Add("i")
        m_AliasesList.Add("j")
        m_AliasesList.Add("k")
        m_AliasesList.Add("l")
        m_AliasesList.Add("m")
        m_AliasesList.Add("n")
        m_AliasesList.Add("o")
        m_AliasesList.Add("p")
        m_AliasesList.Add("q")
        m_AliasesList.Add("r")
        m_AliasesList.Add("s")
        m_AliasesList.Add("t")
        m_AliasesList.Add("u")
        m_AliasesList.Add("v")
        m_AliasesList.Add("w")
        m_AliasesList.Add("x")
        m_AliasesList.Add("y")
        m_AliasesList.Add("z")
        m_AliasesList.Add("aa")
        m_AliasesList.Add("bb")
        m_AliasesList.Add("cc")
        m_AliasesList.Add("dd")
        m_AliasesList.Add("ee")
        m_AliasesList.Add("ff")
        m_AliasesList.Add("gg")
        m_AliasesList.Add("hh")
        m_AliasesList.Add("ii")
        m_AliasesList.Add("jj")
        m_AliasesList.Add("kk")
        m_AliasesList.Add("ll")
        m_AliasesList.Add("mm")
        m_AliasesList.Add("nn")
        m_AliasesList.Add("oo")
        m_AliasesList.Add("pp")
        m_AliasesList.Add("qq")
        m_AliasesList.Add("rr")
        m_AliasesList.Add("ss")
        m_AliasesList.Add("tt")
        m_AliasesList.Add("uu")
        m_AliasesList.Add("vv")
        m_AliasesList.Add("ww")
        m_AliasesList.Add("xx")
        m_AliasesList.Add("yy")
        m_AliasesList.Add("zz")
        m_AliasesList.Add("aaa")
        m_AliasesList.Add("bbb")
        m_AliasesList.Add("ccc")
        m_AliasesList.Add("ddd")
        m_AliasesList.Add("eee")
        m_AliasesList.Add("fff")
        m_AliasesList.Add("ggg")
        m_AliasesList.Add("hhh")
        m_AliasesList.Add("iii")
        m_AliasesList.Add("jjj")
        m_AliasesList.Add("kkk")
        m_AliasesList.Add("lll")
        m_AliasesList.Add("mmm")
        m_AliasesList.Add("nnn")
        m_AliasesList.Add("ooo")
        m_AliasesList.Add("ppp")
        m_AliasesList.Add("qqq")
        m_AliasesList.Add("rrr")
        m_AliasesList.Add("sss")
        m_AliasesList.Add("ttt")
        m_AliasesList.Add("uuu")
        m_AliasesList.Add("vvv")
        m_AliasesList.Add("www")
        m_AliasesList.Add("xxx")
        m_AliasesList.Add("yyy")
        m_AliasesList.Add("zzz")

        For u As Integer = 1 To 50
            m_AliasesList.Add("a" & u.ToString.Trim)
            m_AliasesList.Add("b" & u.ToString.Trim)
            m_AliasesList.Add("c" & u.ToString.Trim)
            m_AliasesList.Add("d" & u.ToString.Trim)
            m_AliasesList.Add("e" & u.ToString.Trim)
            m_AliasesList.Add("f" & u.ToString.Trim)
            m_AliasesList.Add("g" & u.ToString.Trim)
            m_AliasesList.Add("h" & u.ToString.Trim)
            m_AliasesList.Add("i" & u.ToString.Trim)
            m_AliasesList.Add("j" & u.ToString.Trim)
            m_AliasesList.Add("k" & u.ToString.Trim)
            m_AliasesList.Add("l" & u.ToString.Trim)
            m_AliasesList.Add("m" & u.ToString.Trim)
            m_AliasesList.Add("n" & u.ToString.Trim)
            m_AliasesList.Add("o" & u.ToString.Trim)
            m_AliasesList.Add("p" & u.ToString.Trim)
            m_AliasesList.Add("q" & u.ToString.Trim)
            m_AliasesList.Add("r" & u.ToString.Trim)
            m_AliasesList.Add("s" & u.ToString.Trim)
            m_AliasesList.Add("t" & u.ToString.Trim)
            m_AliasesList.Add("u" & u.ToString.Trim)
            m_AliasesList.Add("v" & u.ToString.Trim)
            m_AliasesList.Add("w" & u.ToString.Trim)
            m_AliasesList.Add("x" & u.ToString.Trim)
            m_AliasesList.Add("y" & u.ToString.Trim)
            m_AliasesList.Add("z" & u.ToString.Trim)

        Next
    End Sub

    Private Function GetAliasIndex(ByVal sAlias As String) As Integer
        Dim reg_item As String = ""
        Dim item_idx As Integer = 0
        Dim ret As Integer = 0
        Try

            If m_AliasesList Is Nothing Then
                InitAliasesList()
            End If

            If sAlias Is Nothing Then sAlias = ""

            item_idx = 0

            For Each reg_item In m_AliasesList
                ' Matching ignores case and surrounding spaces. An alias not in the list gives 0,
                ' the same as the empty entry, and so does any exception.
                If reg_item.ToUpper.Trim = sAlias.ToUpper.Trim Then
                    ret = item_idx
                    Exit For
                End If
                item_idx += 1
            Next
        Catch ex As Exception

        End Try

        Return ret

    End Function

#End Region

#End Region

End Class

End Namespace
