' Shows query groups as a two-level tree of groups and their queries, and lists the run log of the
' selected group, with all data fetched through LanreVexWebServices proxies pointed at
' m_WebServiceURL. Load pings the server to learn m_AppSeparator and m_BlueSkyHome, then enables
' Timer1, whose single tick fills m_QueryGroupInfo and the DEFAULT group's m_QueryGroupLogInfo and
' builds the tree with LoadTree. Changing the tree selection or choosing Refresh calls
' RefreshListView, which refetches m_QueryGroupLogInfo for that group and redraws the list through
' LoadListView. Menu actions run a whole group or one query, add a query to an existing or new
' group, or remove one, and they change the tree locally only after the server reports success.
' Handlers that act on the selection read it from its first node: a level 0 node's Tag is the
' group id, and a level 1 node's Tag is the query id with its parent carrying the group.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports BrasaZa
Imports NorteVo

Public Class QueryGroupScheduling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Base address given to each web service proxy this form creates; every call builds a fresh
    ''' proxy from it.
    ''' </summary>
    Private m_WebServiceURL As String
    ''' <summary>
    ''' Passed on to the open/save dialog when a query path is chosen.
    ''' </summary>
    Private m_CurUserId As Integer
    Private m_CurUserName As String
    ''' <summary>
    ''' Separator returned by Ping; the response parsers take it to split later replies, so Load
    ''' must set it before any other reply is parsed.
    ''' </summary>
    Private m_AppSeparator As String
    ''' <summary>
    ''' Group membership rows with GROUP_ID, LOCATION and QUERY_ID, filled by the timer tick and
    ''' read by LoadTree.
    ''' </summary>
    Private m_QueryGroupInfo As DataTable
    ''' <summary>
    ''' Run log rows of one group, replaced by the timer tick and RefreshListView and rendered by
    ''' LoadListView; Nothing means the list shows headers only.
    ''' </summary>
    Private m_QueryGroupLogInfo As DataTable
    ''' <summary>
    ''' Prefix removed from every displayed location and path, so the tree and list show them
    ''' relative to this home.
    ''' </summary>
    Private m_BlueSkyHome As String


#Region "Wizard Events"

    ''' <summary>
    ''' Only stores the connection and user details; no server contact happens until the form loads.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        m_WebServiceURL = WebServiceURL
        m_CurUserId = CurrentUserId
        m_CurUserName = CurrentUserName

    End Sub

    Private Sub QueryGroupScheduling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim bsPing As Parsers.Ping
        Dim bsBlueSkyHomes As Parsers.GetBlueSkyHomes

        Dim ws As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim Results As String
        Try
            'Make sure the server is connected
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            Results = ws.Ping(NorteVo.Globals.GenCert("Ping"))
            bsPing = New Parsers.Ping(Results)
            ' A WS_ERROR ping closes the form before the timer is enabled, so no group data is
            ' ever requested.
            If bsPing.ReturnType = Parsers.ReturnTypes.WS_ERROR Then
                NorteVo.Globals.bsMessageBox("Server is currently not available", , bsMsgBox.MsgBoxStyle.Information, "Ping")
                Me.Close()
                Exit Sub
            End If
            ' The separator is captured before GetBlueSkyHomes because that reply's parser needs
            ' it.
            m_AppSeparator = bsPing.AppSeparator

            Results = ws.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))
            bsBlueSkyHomes = New Parsers.GetBlueSkyHomes(Results, m_AppSeparator)
            m_BlueSkyHome = bsBlueSkyHomes.BlueSkyHome

            ws = Nothing
            ' The tree is filled from the timer's tick rather than here, so loading runs on a
            ' later pass of the message loop after Load returns.
            Timer1.Enabled = True

        Catch ex As Exception
            ' Any exception here leaves the form open with the timer off, so the tree stays empty.
            NorteVo.Globals.bsMessageBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds the tree from m_QueryGroupInfo, opening a new parent each time GROUP_ID differs
    ''' from the previous row's, so rows of one group must be adjacent. Example: rows A, A, B give
    ''' parent A with two queries and parent B with one, while A, B, A gives two separate A parents.
    ''' </summary>
    Private Sub LoadTree()
        Dim FirstLevelNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim SecondLevelNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim Row As DataRow = Nothing

        Dim TempGroupId As String = ""
        Dim GroupId As String = ""
        Dim QueryId As Integer
        Dim Location As String = ""
        Dim DefaultNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim MinimumId As Integer = 0

        Try
            DirTree.Nodes.Clear()
            If Not m_QueryGroupInfo Is Nothing AndAlso m_QueryGroupInfo.Rows.Count > 0 Then
                For Each Row In m_QueryGroupInfo.Rows
                    ' A null field keeps the value read for the previous row, since these
                    ' variables are not reset inside the loop.
                    If Not IsDBNull(Row("GROUP_ID")) Then GroupId = CType(Row("GROUP_ID"), String)
                    If Not IsDBNull(Row("LOCATION")) Then Location = CType(Row("LOCATION"), String)
                    If Not IsDBNull(Row("QUERY_ID")) Then QueryId = CType(Row("QUERY_ID"), Integer)

                    'First time for this alias create a parent node
                    If TempGroupId <> GroupId Then
                        ' Parent nodes use state image 0 and query nodes image 1.
                        FirstLevelNode = DirTree.AppendNode(New Object() {GroupId}, Nothing)
                        FirstLevelNode.StateImageIndex = 0
                        FirstLevelNode.Tag = GroupId
                        TempGroupId = GroupId
                        ' Matched case-insensitively, so a group named default or Default becomes
                        ' the node focused after loading.
                        If GroupId.ToUpper = "DEFAULT" Then
                            DefaultNode = FirstLevelNode
                        End If
                    End If

                    'Add the query to the parent node
                    If Not FirstLevelNode Is Nothing Then
                        ' Replace drops every occurrence of the home prefix; with a home of
                        ' C:\Home\, C:\Home\q\a.qry is shown as q\a.qry.
                        If Not Location Is Nothing Then Location = Location.Replace(m_BlueSkyHome, "")
                        SecondLevelNode = DirTree.AppendNode(New Object() {Location}, FirstLevelNode)
                        SecondLevelNode.StateImageIndex = 1
                        ' The parent Tag holds the group id as a String and the child Tag the
                        ' query id as an Integer; the menu handlers depend on these types by
                        ' level.
                        SecondLevelNode.Tag = QueryId
                    End If

                Next

                ' The DEFAULT log was already fetched by the timer tick, so the list is drawn from
                ' m_QueryGroupLogInfo without another server call.
                If Not DefaultNode Is Nothing Then
                    DirTree.FocusedNode = DefaultNode
                    LoadListView()
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the group from the current selection rather than from the event's node, and refetches
    ''' the log only when a non-blank group id results.
    ''' </summary>
    Private Sub DirTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles DirTree.FocusedNodeChanged
        Dim GroupId As String = ""
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Node = GetSelectedNode()
        If Not Node Is Nothing Then
            If Node.Level = 0 Then
                GroupId = CType(Node.Tag, String)
            End If
            If Node.Level = 1 Then
                GroupId = CType(Node.ParentNode.Tag, String)
            End If
            If Not GroupId Is Nothing AndAlso GroupId.Trim <> "" Then
                RefreshListView(GroupId)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first selected node, or Nothing when the selection is empty; with several nodes
    ''' selected only the first counts.
    ''' </summary>
    Private Function GetSelectedNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        If Not DirTree.Selection Is Nothing AndAlso DirTree.Selection.Count > 0 AndAlso Not DirTree.Selection(0) Is Nothing Then
            Node = DirTree.Selection(0)
        End If
        Return Node
    End Function

    ''' <summary>
    ''' Fetches the log for GroupId and redraws the list; the kind of reply is decided by the name
    ''' of its first table only.
    ''' </summary>
    Private Sub RefreshListView(ByVal GroupId As String)
        Dim Ds As DataSet
        Dim ErrorMessage As String
        Dim ws As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try
            Me.ShowLoadingCircle()
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            Ds = ws.GetQueryGroupLogInfo(GroupId, NorteVo.Globals.GenCert("GetQueryGroupLogInfo"))
            ' Cleared before inspection, so a reply holding neither table leaves the list empty
            ' rather than showing the previous group's log.
            m_QueryGroupLogInfo = Nothing
            If Not Ds Is Nothing AndAlso Ds.Tables.Count > 0 Then
                If Ds.Tables(0).TableName = "QUERYGROUPLOGINFO" Then
                    m_QueryGroupLogInfo = Ds.Tables("QUERYGROUPLOGINFO")
                End If
                ' An ERRORS table carries its message in the first cell of its first row; a null
                ' or blank message shows nothing.
                If Ds.Tables(0).TableName = "ERRORS" Then
                    m_QueryGroupLogInfo = Nothing
                    If Ds.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(Ds.Tables(0).Rows(0)(0)) Then
                        ErrorMessage = CType(Ds.Tables(0).Rows(0)(0), String)
                        If Not ErrorMessage Is Nothing AndAlso ErrorMessage.Trim <> "" Then NorteVo.Globals.bsMessageBox(ErrorMessage)
                    End If
                End If
            End If
            ' Runs even when no log was found, which clears the list and rebuilds its columns.
            LoadListView()
        Catch ex As Exception
            Me.HideLoadingCircle()
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            Me.HideLoadingCircle()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds all eleven columns and one item per log row; the subitems added below must follow
    ''' the same order as these columns.
    ''' </summary>
    Private Sub LoadListView()
        Dim RunOrdinal As Integer = 0
        Dim QueryId As Integer = 0
        Dim QueryName As String = ""
        Dim Location As String = ""
        Dim RunDate As String = ""
        Dim EndTime As String = ""
        Dim NumRows As Integer = 0
        Dim PID As String = ""
        Dim LogEntry As String = ""
        Dim Status As String = ""
        Dim StartTime As String = ""

        Dim Item As ListViewItem
        Dim SubItem As ListViewItem.ListViewSubItem
        Dim ColumnHeader As ColumnHeader
        Dim Row As DataRow
        Dim iCnt As Integer = 0
        Dim ListViewItemList() As ListViewItem = Nothing
        Try
            ' BeginUpdate suspends repainting until EndUpdate in Finally, which runs even when a
            ' row fails to convert.
            lvObjects.BeginUpdate()
            lvObjects.Items.Clear()
            lvObjects.Columns.Clear()

            'Add Columns
            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "Seq"
            ColumnHeader.Width = 60
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "Id"
            ColumnHeader.Width = 60
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "Name"
            ColumnHeader.Width = 100
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "File"
            ColumnHeader.Width = 125
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "Status"
            ColumnHeader.Width = 100
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "Run Date"
            ColumnHeader.Width = 80
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "Start"
            ColumnHeader.Width = 80
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "End"
            ColumnHeader.Width = 80
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "Rows"
            ColumnHeader.Width = 80
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "PID"
            ColumnHeader.Width = 60
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            ColumnHeader = New ColumnHeader()
            ColumnHeader.Text = "Log"
            ColumnHeader.Width = 600
            ColumnHeader.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(ColumnHeader)

            If Not m_QueryGroupLogInfo Is Nothing Then
                For Each Row In m_QueryGroupLogInfo.Rows
                    ' Reset per row so a null field shows as empty text or 0 instead of the
                    ' previous row's value.
                    RunOrdinal = 0
                    QueryId = 0
                    QueryName = ""
                    Location = ""
                    RunDate = ""
                    EndTime = ""
                    NumRows = 0
                    PID = ""
                    LogEntry = ""
                    Status = ""
                    StartTime = ""
                    'Run Order
                    If Not IsDBNull(Row("RUN_ORDINAL")) Then RunOrdinal = CType(Row("RUN_ORDINAL"), Integer)
                    If Not IsDBNull(Row("QUERY_ID")) Then QueryId = CType(Row("QUERY_ID"), Integer)
                    If Not IsDBNull(Row("QUERY_NAME")) Then QueryName = CType(Row("QUERY_NAME"), String)
                    If Not IsDBNull(Row("LOCATION")) Then Location = CType(Row("LOCATION"), String)
                    If Not Location Is Nothing Then Location = Location.Replace(m_BlueSkyHome, "")
                    If Not IsDBNull(Row("RUNDATE")) Then RunDate = CType(Row("RUNDATE"), String)
                    If Not IsDBNull(Row("STATUS")) Then Status = CType(Row("STATUS"), String)
                    If Not IsDBNull(Row("STARTTIME")) Then StartTime = CType(Row("STARTTIME"), String)
                    If Not IsDBNull(Row("ENDTIME")) Then EndTime = CType(Row("ENDTIME"), String)
                    ' CType throws on a value that cannot convert, and the Catch then abandons the
                    ' remaining rows; items collected so far are not added because AddRange is
                    ' skipped.
                    If Not IsDBNull(Row("NUMROWS")) Then NumRows = CType(Row("NUMROWS"), Integer)
                    If Not IsDBNull(Row("PID")) Then PID = CType(Row("PID"), String)
                    If Not IsDBNull(Row("LOGENTRY")) Then LogEntry = CType(Row("LOGENTRY"), String)

                    ' Rows with a null, zero or negative QUERY_ID are skipped; each kept item's
                    ' Tag holds its query id.
                    If QueryId > 0 Then
                        Item = New ListViewItem(RunOrdinal.ToString, 0)
                        Item.SubItems.Add(QueryId.ToString)
                        Item.SubItems.Add(QueryName)
                        Item.SubItems.Add(Location)
                        SubItem = Item.SubItems.Add(Status)
                        ' Status comparisons ignore case: ERRORS is drawn white on red, RUNNING
                        ' blue on white, and anything else in the default colours.
                        If Status.ToUpper = "ERRORS" Then
                            SubItem.BackColor = Color.Red
                            SubItem.ForeColor = Color.White
                        End If
                        If Status.ToUpper = "RUNNING" Then
                            SubItem.BackColor = Color.White
                            SubItem.ForeColor = Color.Blue
                        End If
                        Item.SubItems.Add(RunDate)
                        Item.SubItems.Add(StartTime)
                        Item.SubItems.Add(EndTime)
                        Item.SubItems.Add(NumRows.ToString)
                        Item.SubItems.Add(PID)
                        Item.SubItems.Add(LogEntry)
                        ' Needed for the per-subitem colours above to show; otherwise the item's
                        ' own style paints every subitem.
                        Item.UseItemStyleForSubItems = False
                        Item.Tag = QueryId
                        ' The array grows by one slot per kept row; after three kept rows iCnt is
                        ' 3 and the bounds are 0 to 2, and AddRange then adds them in one batch.
                        ReDim Preserve ListViewItemList(iCnt)
                        ListViewItemList(iCnt) = Item
                        iCnt = iCnt + 1
                    End If
                Next
            End If
            ' Nothing here means no row qualified, and the list keeps only its headers.
            If Not ListViewItemList Is Nothing AndAlso ListViewItemList.GetUpperBound(0) >= 0 Then
                lvObjects.Items.AddRange(ListViewItemList)
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            lvObjects.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' One-shot: the timer turns itself off first, so the group data loads once after Load rather
    ''' than on every interval.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Qualifiers As ForecastAppConfig = Nothing
        Dim IsFound As Boolean

        Dim Ds As DataSet
        Dim LogDs As DataSet
        Dim ws As NorteVo.LanreVex.LanreVexWebServices = Nothing

        Timer1.Enabled = False

        Try
            ShowLoadingCircle()
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            ' Both tables are fetched before LoadTree runs, since LoadTree may draw the DEFAULT
            ' log at once.
            Ds = ws.GetQueryGroupInfo(NorteVo.Globals.GenCert("GetQueryGroupInfo"))
            m_QueryGroupInfo = Nothing
            ' Looking up a missing table name yields Nothing, which leads LoadTree to leave the
            ' tree cleared.
            If Not Ds Is Nothing Then m_QueryGroupInfo = Ds.Tables("QUERYGROUPINFO")
            LogDs = ws.GetQueryGroupLogInfo("DEFAULT", NorteVo.Globals.GenCert("GetQueryGroupLogInfo"))
            m_QueryGroupLogInfo = Nothing
            If Not LogDs Is Nothing Then m_QueryGroupLogInfo = LogDs.Tables("QUERYGROUPLOGINFO")
            LoadTree()
        Catch ex As Exception
            Me.HideLoadingCircle()
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            HideLoadingCircle()
        End Try
    End Sub

    ''' <summary>
    ''' Centers the spinner on the list, clamped so it never sits left of or above it. With the
    ''' designer sizes (list at 189,0 and 643x499; spinner 75x45), X = 189 + 643/2 - 75/2 = 473
    ''' and Y = 499/2 - 45/2 = 227.
    ''' </summary>
    Private Sub ShowLoadingCircle()
        Dim p As New Drawing.Point
        LoadingCircle.Visible = False
        LoadingCircle.Active = False
        p.X = CInt((lvObjects.Location.X + (lvObjects.Width / 2)) - (LoadingCircle.Width / 2))
        p.Y = CInt((lvObjects.Location.Y + (lvObjects.Height / 2)) - (LoadingCircle.Height / 2))
        If p.X < lvObjects.Location.X Then p.X = lvObjects.Location.X
        If p.Y < lvObjects.Location.Y Then p.Y = lvObjects.Location.Y
        LoadingCircle.Location = p
        LoadingCircle.Visible = True
        LoadingCircle.Active = True
        ' DoEvents lets the spinner paint before the caller blocks on a synchronous web call.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Stops and hides the spinner; RefreshListView and the timer tick call it from Finally, so it
    ''' disappears whether the call succeeded or failed.
    ''' </summary>
    Private Sub HideLoadingCircle()
        LoadingCircle.Visible = False
        LoadingCircle.Active = False
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs the selected group, or only the selected query when a level 1 node is chosen; QueryId
    ''' left at -1 stands for the whole group.
    ''' </summary>
    Private Sub RunToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunToolStripMenuItem.Click
        Dim GroupId As String = ""
        Dim ChildNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ChildTag As Integer
        Dim Message As String = ""
        Dim QueryId As Integer = -1
        Dim ParentNodeForTreeView As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        Try
            'Get Selected item from TreeView control
            ChildNode = GetSelectedNode()
            If Not ChildNode Is Nothing Then
                If ChildNode.Level = 0 Then
                    QueryId = -1
                    GroupId = CType(ChildNode.Tag, String)
                    ParentNodeForTreeView = ChildNode
                End If
                If ChildNode.Level = 1 Then
                    GroupId = CType(ChildNode.ParentNode.Tag, String)
                    ParentNodeForTreeView = ChildNode.ParentNode
                    QueryId = CInt(ChildNode.Tag)
                End If

                If Not GroupId Is Nothing AndAlso GroupId.Trim <> "" Then
                    Dim ws As New NorteVo.LanreVex.LanreVexWebServices
                    ws.Url = m_WebServiceURL
                    ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
                    If QueryId = -1 Then
                        ' The Async calls return without waiting for the run, so the message
                        ' reports only that it was started.
                        ws.RunQueryGroupAsync(GroupId, NorteVo.Globals.GenCert("RunQueryGroup"))
                        NorteVo.Globals.bsMessageBox("Group process: " & GroupId & " started...", , bsMsgBox.MsgBoxStyle.Information, "Information")
                    Else
                        ws.RunQueryGroupQueryOnlyAsync(GroupId, CStr(QueryId), NorteVo.Globals.GenCert("RunQueryGroupQueryOnly"))
                        NorteVo.Globals.bsMessageBox("Query process started...", , bsMsgBox.MsgBoxStyle.Information, "Information")
                    End If
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a group by asking for a new name, choosing a query path and adding that query under
    ''' the new group id on the server; the tree gains the group only after the server accepts.
    ''' </summary>
    Private Sub AddQueryToNewGroupToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddQueryToNewGroupToolStripButton.Click
        Dim GroupId As String = ""
        Dim ChildNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim frmGetName As GetNameForm
        Dim BSOpenSaveForm As NorteVo.BlueSkyOpenSaveForm
        Dim Path As String
        Dim GetObjectIdFromPath As Parsers.GetObjectIdFromPath
        Dim GetBooleanResponse As Parsers.GetBooleanResponse
        Dim QueryId As Integer
        Dim Response As String = ""
        Dim ParentNodeForTreeView As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim TempGroupId As String = ""

        Try
            'Ask User for group name
            frmGetName = New GetNameForm
            frmGetName.Setup("Group name: ", "New Group")
            frmGetName.ShowDialog()
            If frmGetName.Status = True Then
                GroupId = frmGetName.NewName

                'make sure the group name does not already exist
                For Each ParentNode In DirTree.Nodes
                    TempGroupId = CType(ParentNode.Tag, String)
                    If TempGroupId Is Nothing Then TempGroupId = ""
                    If TempGroupId.ToUpper = GroupId.ToUpper Then
                        NorteVo.Globals.bsMessageBox("That group name already exists. Please enter a new Group name", , , "Validation")
                        Exit Sub
                    End If
                Next

                If Not GroupId Is Nothing AndAlso GroupId.Trim <> "" Then
                    ' Reached only with a non-blank name; the save-style dialog in the Queries
                    ' area returns the chosen path in FullPath.
                    BSOpenSaveForm = New NorteVo.BlueSkyOpenSaveForm(NorteVo.BlueSkyOpenSaveForm.DialogTypes.SaveDialog, m_WebServiceURL)
                    BSOpenSaveForm.SelectedArea = NorteVo.BlueSkyOpenSaveForm.ServerAreas.Queries
                    BSOpenSaveForm.CurrentUserId = m_CurUserId
                    BSOpenSaveForm.CurrentUserName = m_CurUserName
                    BSOpenSaveForm.ShowDialog()

                    If BSOpenSaveForm.Status = True Then
                        Path = BSOpenSaveForm.FullPath
                        Dim ws As New NorteVo.LanreVex.LanreVexWebServices
                        ws.Url = m_WebServiceURL
                        ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
                        ' Two steps: resolve the path to a query id, then add that id to the
                        ' group; each reply is parsed with m_AppSeparator and shows its own error
                        ' message on failure.
                        Response = ws.GetQueryIdFromPath(Path, NorteVo.Globals.GenCert("GetQueryIdFromPath"))
                        GetObjectIdFromPath = New Parsers.GetObjectIdFromPath(Response, m_AppSeparator)
                        If GetObjectIdFromPath.ReturnType = Parsers.ReturnTypes.SUCCESS Then
                            QueryId = GetObjectIdFromPath.ID
                            Response = ws.AddQueryToGroup(QueryId, GroupId, NorteVo.Globals.GenCert("AddQueryToGroup"))
                            GetBooleanResponse = New Parsers.GetBooleanResponse(Response, m_AppSeparator)
                            If GetBooleanResponse.ReturnType = Parsers.ReturnTypes.SUCCESS Then
                                ' The home prefix is stripped only for display; the id sent to the
                                ' server came from the full path.
                                If Not Path Is Nothing Then Path = Path.Replace(m_BlueSkyHome, "")
                                'Add GroupId
                                ParentNode = DirTree.AppendNode(New Object() {GroupId}, Nothing)
                                ParentNode.StateImageIndex = 0
                                ParentNode.Tag = GroupId
                                'Add Query
                                ChildNode = DirTree.AppendNode(New Object() {Path}, ParentNode)
                                ChildNode.StateImageIndex = 1
                                ChildNode.Tag = QueryId
                                ' The new group goes at the end of the tree, and its query is
                                ' focused.
                                DirTree.FocusedNode = ChildNode
                            Else
                                NorteVo.Globals.bsMessageBox(GetBooleanResponse.ErrorMessage)
                            End If
                        Else
                            NorteVo.Globals.bsMessageBox(GetObjectIdFromPath.ErrorMessage)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a query to the selected node's group; a query node resolves to its parent group, so the
    ''' new child is attached there.
    ''' </summary>
    Private Sub AddQueryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddQueryToolStripMenuItem.Click
        Dim GroupId As String = ""
        Dim ChildNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim BSOpenSaveForm As NorteVo.BlueSkyOpenSaveForm
        Dim Path As String
        Dim GetObjectIdFromPath As Parsers.GetObjectIdFromPath
        Dim GetBooleanResponse As Parsers.GetBooleanResponse
        Dim QueryId As Integer
        Dim Response As String = ""
        Dim ParentNodeForTreeView As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        Try

            'Get GroupId
            ParentNode = GetSelectedNode()
            If Not ParentNode Is Nothing Then
                If ParentNode.Level = 0 Then
                    GroupId = CType(ParentNode.Tag, String)
                    ParentNodeForTreeView = ParentNode
                End If
                If ParentNode.Level = 1 Then
                    GroupId = CType(ParentNode.ParentNode.Tag, String)
                    ParentNodeForTreeView = ParentNode.ParentNode
                End If

                If Not GroupId Is Nothing AndAlso GroupId.Trim <> "" Then
                    BSOpenSaveForm = New NorteVo.BlueSkyOpenSaveForm(NorteVo.BlueSkyOpenSaveForm.DialogTypes.SaveDialog, m_WebServiceURL)
                    BSOpenSaveForm.SelectedArea = NorteVo.BlueSkyOpenSaveForm.ServerAreas.Queries
                    BSOpenSaveForm.CurrentUserId = m_CurUserId
                    BSOpenSaveForm.CurrentUserName = m_CurUserName
                    BSOpenSaveForm.ShowDialog()

                    If BSOpenSaveForm.Status = True Then
                        Path = BSOpenSaveForm.FullPath
                        Dim ws As New NorteVo.LanreVex.LanreVexWebServices
                        ws.Url = m_WebServiceURL
                        ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
                        Response = ws.GetQueryIdFromPath(Path, NorteVo.Globals.GenCert("GetQueryIdFromPath"))
                        GetObjectIdFromPath = New Parsers.GetObjectIdFromPath(Response, m_AppSeparator)
                        If GetObjectIdFromPath.ReturnType = Parsers.ReturnTypes.SUCCESS Then
                            QueryId = GetObjectIdFromPath.ID
                            Response = ws.AddQueryToGroup(QueryId, GroupId, NorteVo.Globals.GenCert("AddQueryToGroup"))
                            GetBooleanResponse = New Parsers.GetBooleanResponse(Response, m_AppSeparator)
                            If GetBooleanResponse.ReturnType = Parsers.ReturnTypes.SUCCESS Then
                                If Not Path Is Nothing Then Path = Path.Replace(m_BlueSkyHome, "")
                                ChildNode = DirTree.AppendNode(New Object() {Path}, ParentNodeForTreeView)
                                ChildNode.StateImageIndex = 1
                                ChildNode.Tag = QueryId
                                ' Refetches the log so the list matches the server after the add.
                                RefreshListView(GroupId)
                            Else
                                NorteVo.Globals.bsMessageBox(GetBooleanResponse.ErrorMessage)
                            End If
                        Else
                            NorteVo.Globals.bsMessageBox(GetObjectIdFromPath.ErrorMessage)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected query from its group; a group node is rejected with a message and
    ''' nothing is sent.
    ''' </summary>
    Private Sub RemoveQueryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveQueryToolStripMenuItem.Click
        Dim GroupId As String = ""
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim QueryId As Integer
        Dim Response As String = ""
        Dim GetBooleanResponse As Parsers.GetBooleanResponse
        Dim ParentNodeForTreeView As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        Try
            'Get GroupId and QueryId
            Node = GetSelectedNode()
            If Not Node Is Nothing Then
                If Node.Level = 0 Then
                    NorteVo.Globals.bsMessageBox("Please select a query to remove", , bsMsgBox.MsgBoxStyle.Information, "Validation")
                    Exit Sub
                End If
                If Node.Level = 1 Then
                    QueryId = CInt(Node.Tag)
                    GroupId = CType(Node.ParentNode.Tag, String)
                    ParentNodeForTreeView = Node.ParentNode
                End If

                If Not GroupId Is Nothing AndAlso GroupId.Trim <> "" Then
                    Dim ws As New NorteVo.LanreVex.LanreVexWebServices
                    ws.Url = m_WebServiceURL
                    ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
                    Response = ws.RemoveQueryFromGroup(QueryId, GroupId, NorteVo.Globals.GenCert("RemoveQueryFromGroup"))
                    GetBooleanResponse = New Parsers.GetBooleanResponse(Response, m_AppSeparator)
                    If GetBooleanResponse.ReturnType = Parsers.ReturnTypes.SUCCESS Then
                        ' The node is removed locally only after the server reports success,
                        ' keeping the tree in step with the server.
                        ParentNodeForTreeView.Nodes.Remove(Node)
                        RefreshListView(GroupId)
                    Else
                        NorteVo.Globals.bsMessageBox(GetBooleanResponse.ErrorMessage)
                    End If
                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        End Try
    End Sub

    Private Sub llRefresh_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRefresh.LinkClicked
        ' The link and the menu item share one refresh path.
        RefreshToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Shows a wait cursor alongside the spinner that RefreshListView displays; Finally restores it
    ''' on every path.
    ''' </summary>
    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        Dim GroupId As String = ""
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            Me.Cursor = Cursors.WaitCursor
            Node = GetSelectedNode()
            If Not Node Is Nothing Then
                If Node.Level = 0 Then
                    GroupId = CType(Node.Tag, String)
                End If
                If Node.Level = 1 Then
                    GroupId = CType(Node.ParentNode.Tag, String)
                End If
                If Not GroupId Is Nothing AndAlso GroupId.Trim <> "" Then
                    RefreshListView(GroupId)
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
