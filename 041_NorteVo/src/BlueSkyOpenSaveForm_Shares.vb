' Shows what other users have shared with the current user, as a folder tree in the open/save
' dialog. When the Shared tab is selected, the server's share list for the current area is
' fetched, cleared of duplicates and split into one tree node per path segment, each tagged with a
' directory-node descriptor. A background worker fills a path-to-description hashtable, which the
' tooltip handler reads when the mouse is over file nodes in the tree or image cells in the grid.
' The share, clear-cache and favorites actions take the focused grid row or shared-tree node, and
' act only when it is a file, by raising an event or opening a dialog with its full path.
Option Strict Off
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Text
Imports System.IO

Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Result
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.ViewInfo

Imports DevExpress.Utils.Menu
Imports DevExpress.Utils

Partial Public Class BlueSkyOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " DataMembers "


#End Region

#Region " Controls "

#End Region

#Region " ShareEvent "

#End Region

#Region " ClearCacheEvent "

#End Region

#Region " LoadObjectShares "

    ''' <summary>
    ''' Builds the shared tree at most once per fill of FilesTree. It picks the web-service call for
    ''' the current area, gathers the non-blank LOCATION values, adds a root node labelled with the
    ''' category, then strips the area's root folder from each location and adds one node per
    ''' backslash-separated segment through AddNode.
    ''' </summary>
    Private Sub LoadObjectShares()
        Dim CurDataRow As DataRow = Nothing
        Dim CurRowValue As String = ""
        Dim nodeNew As TreeListNode = Nothing
        Dim dirDescriptor As BlueSkyDirectoryNode = Nothing
        Dim CurRelativePath As String = ""
        Dim dsShares As DataSet = Nothing
        Dim CurDirectoryName As String = ""
        Dim CurArea As String = ""
        Dim CurFile As IO.FileInfo = Nothing
        Dim CurFullPath As String = ""
        Dim CurFileName As String = ""
        Dim CurDirFileName As String = ""
        Dim tmpNode As TreeListNode = Nothing
        Dim CurExtension As String = ""
        Dim CurShareFullPath As String = ""
        Dim topNode As TreeListNode = Nothing
        Dim CurKey As String = ""
        Dim ReportCategory As String = ""
        Dim newTreeNode As TreeListNode = Nothing
        Dim CurKeyValue As String = ""
        Dim CurDirName As String = ""
        Dim delimStr As String = "\"
        Dim delimiter() As String = {delimStr}
        Dim parts() As String
        Dim CurFullFileName As String = ""
        Dim CurSelectedString As String = ""
        Dim sharedCollection As SortedList
        Dim srcTable As DataTable = Nothing

        CurKeyValue = ""
        CurDataRow = Nothing
        topNode = Nothing
        dirDescriptor = Nothing
        sharedCollection = New SortedList
        CurRelativePath = ""
        CurFullPath = ""
        CurFile = Nothing
        CurFileName = ""
        CurDirFileName = ""
        tmpNode = Nothing
        CurShareFullPath = ""
        newTreeNode = Nothing
        CurKey = ""
        CurArea = ""
        CurSelectedString = ""
        ' The early exit comes before any server call, so going back to the Shared tab keeps the
        ' tree built earlier and does not query the server again.
        If Not FilesTree.Nodes Is Nothing Then
            If FilesTree.Nodes.Count > 0 Then
                Exit Sub
            End If
        End If

        'to catch base directory of a non-Shared tree
        CurFullFileName = m_BlueSkyHome
        ' Forces a trailing backslash so the area subfolder can be appended directly, e.g.
        ' "C:\Home" becomes "C:\Home\" and the OLAP prefix becomes "C:\Home\BlueSkyReports\Olap\".
        If Not CurFullFileName.Substring(CurFullFileName.Length - 1) = "\" Then
            CurFullFileName += "\"
        End If


        ' The three area blocks are independent. For an area matching none of them, the collection
        ' stays empty and ReportCategory stays "", so the tree gets only a blank root node.
        If m_CurrentArea = ServerAreas.OlapReports Then
            ReportCategory = "Workbooks"
            dsShares = ws.GetOlapReportSharesBySharedWith(m_CurUserName, GenCert("GetOlapReportSharesBySharedWith"))
            If Not dsShares Is Nothing Then
                If dsShares.Tables.Count > 0 Then
                    ' Only a first table with exactly this name is read. A result under any other
                    ' table name leaves the collection empty, and the tree shows just its root.
                    If dsShares.Tables(0).TableName = "OLAPREPORTSHARES" Then
                        srcTable = dsShares.Tables(0)

                        ' A LOCATION listed twice is kept once. Rows come out sorted by path,
                        ' which fixes sibling order in the tree.
                        For Each CurDataRow In srcTable.Rows
                            If Not IsDBNull(CurDataRow("LOCATION")) Then
                                CurRowValue = CurDataRow("LOCATION")
                                If CurRowValue.Trim <> "" Then
                                    ' Assigning by key instead of calling Add means a repeated
                                    ' location overwrites its own entry instead of raising a
                                    ' duplicate-key exception.
                                    sharedCollection(CurRowValue) = CurRowValue
                                End If

                            End If
                        Next
                    End If
                End If
            End If
        End If

        If m_CurrentArea = ServerAreas.MSOfficeQueries Then
            ReportCategory = "Queries"
            dsShares = ws.GetDatasetSharesBySharedWith(m_CurUserName, GenCert("GetDatasetSharesBySharedWith"))
            If Not dsShares Is Nothing Then
                If dsShares.Tables.Count > 0 Then
                    If dsShares.Tables(0).TableName = "DATASETSHARES" Then
                        srcTable = dsShares.Tables(0)
                        For Each CurDataRow In srcTable.Rows
                            If Not IsDBNull(CurDataRow("LOCATION")) Then
                                CurRowValue = CurDataRow("LOCATION")
                                If CurRowValue.Trim <> "" Then
                                    sharedCollection(CurRowValue) = CurRowValue
                                End If

                            End If
                        Next
                    End If
                End If
            End If
        End If
        If m_CurrentArea = ServerAreas.Application Then
            ReportCategory = "Application Shares"
            dsShares = ws.GetApplicationDocSharesBySharedWith(m_CurUserName, m_ApplicationName, GenCert("GetApplicationDocSharesBySharedWith"))
            If Not dsShares Is Nothing Then
                If dsShares.Tables.Count > 0 Then
                    If dsShares.Tables(0).TableName = "APPLICATIONDOCSHARES" Then
                        srcTable = dsShares.Tables(0)
                        For Each CurDataRow In srcTable.Rows
                            If Not IsDBNull(CurDataRow("LOCATION")) Then
                                CurRowValue = CurDataRow("LOCATION")
                                If CurRowValue.Trim <> "" Then
                                    sharedCollection(CurRowValue) = CurRowValue
                                End If

                            End If
                        Next
                    End If
                End If
            End If
        End If

        FilesTree.Nodes.Clear()
        ' The root stores the category in the first column and an empty key in the second. Child
        ' keys built below always start with a backslash, so AddNode's key lookup never mistakes a
        ' child for the root.
        topNode = FilesTree.AppendNode(New Object() {ReportCategory, ""}, Nothing)
        topNode.StateImageIndex = 0
        topNode.Expanded = True

        For Each CurRowValue In sharedCollection.Values
            ' The parent and the cumulative key are reset for each location, so every path is
            ' walked from the root down.
            tmpNode = topNode
            CurKey = ""
            If m_CurrentArea = ServerAreas.OlapReports Then
                ' The area root is removed without regard to case. For example, with home
                ' "C:\Home\" the location "c:\home\BlueSkyReports\Olap\Sales\Q1.xml" becomes
                ' "Sales\Q1.xml". A location outside that root keeps its full text, so its drive
                ' and folders become tree levels.
                CurSelectedString = StringReplace(CurRowValue, CurFullFileName + "BlueSkyReports\Olap\", "", StringComparison.InvariantCultureIgnoreCase)
            End If
            If m_CurrentArea = ServerAreas.MSOfficeQueries Then
                CurSelectedString = StringReplace(CurRowValue, CurFullFileName + "Datasets\MsOffice\", "", StringComparison.InvariantCultureIgnoreCase)
            End If
            If m_CurrentArea = ServerAreas.Application Then
                ' BuildApplicationRootPath leaves out the per-user folder. If a location lies
                ' under a user folder, that folder name therefore stays in the relative path as a
                ' tree level.
                CurSelectedString = StringReplace(CurRowValue, BuildApplicationRootPath(), "", StringComparison.InvariantCultureIgnoreCase)
            End If
            ' Empty entries from leading or doubled backslashes are dropped, so "Sales\Q1.xml"
            ' gives exactly two parts, "Sales" and "Q1.xml".
            parts = CurSelectedString.Split(delimiter, StringSplitOptions.RemoveEmptyEntries)
            For Each CurDirName In parts
                CurDirectoryName = CurDirName
                If CurDirectoryName Is Nothing Then
                    CurDirectoryName = ""
                End If
                If Not CurDirectoryName.Trim = "" Then
                    ' The descriptor for every segment, folders included, takes FullPath, FileName
                    ' and Extension from the whole location, not from the segment. The tooltip and
                    ' the menu handlers read FullPath only for nodes typed File.
                    CurFile = New IO.FileInfo(CurRowValue)
                    CurDirFileName = CurFile.Name
                    dirDescriptor = New BlueSkyDirectoryNode
                    dirDescriptor.FullPath = CurFile.FullName
                    dirDescriptor.Extension = CurFile.Extension
                    dirDescriptor.FileName = CurDirFileName
                    ' Name is the file name with its extension text removed, e.g. "Q1.xml" becomes
                    ' "Q1". The favorites handler later passes this as the document id.
                    dirDescriptor.Name = CurDirFileName.Replace(CurFile.Extension, "")
                    dirDescriptor.RelativePath = "\" + CurRelativePath
                    ' A segment is typed File when its text contains ".XML" anywhere, in any case.
                    ' So "Sales" is a Directory and "Q1.xml" is a File. AddNode uses the same test
                    ' to choose the icon.
                    If InStr(CurDirectoryName.ToUpper, ".XML") > 0 Then
                        dirDescriptor.Type = BlueSkyDirectoryNode.NodeTypes.File
                    Else
                        dirDescriptor.Type = BlueSkyDirectoryNode.NodeTypes.Directory
                    End If


                    ' The key grows one segment at a time, e.g. "\Sales" and then "\Sales\Q1.xml".
                    ' Two shares in the same folder therefore produce the same "\Sales" key and
                    ' reuse one folder node.
                    CurKey = CurKey + "\" + CurDirectoryName
                    ' AddNode returns the existing node when the key is already present.
                    ' Descending into it keeps shared parent folders from being duplicated.
                    newTreeNode = AddNode(FilesTree, CurDirectoryName, dirDescriptor, CurKey, tmpNode)
                    tmpNode = newTreeNode
                End If
            Next
        Next


        If Not topNode Is Nothing Then
            topNode.Expanded = True
            ' Lets pending UI messages run so the expanded tree repaints before the tab-change
            ' handler returns.
            Application.DoEvents()
        End If
    End Sub
#End Region

#Region " AddNode "

    ''' <summary>
    ''' Find-or-create step for the shared tree. It looks for a node anywhere in Tree whose
    ''' "KeyValue" field equals KeyValue. If one exists, it is returned unchanged: the text, tag and
    ''' parent arguments are ignored, so the first descriptor stored for a key stays. If none
    ''' exists, a child of node is appended with the text and key as its column values, its Tag is
    ''' set and an icon is chosen.
    ''' </summary>
    Private Function AddNode(ByRef Tree As TreeList, _
                             ByVal NodeText As String, _
                             ByVal TagValue As Object, _
                             ByVal KeyValue As String, _
                             ByVal node As TreeListNode) As TreeListNode


        Dim CurrentNode As TreeListNode = Nothing

        CurrentNode = Tree.FindNodeByFieldValue("KeyValue", KeyValue)
        If CurrentNode Is Nothing Then

            CurrentNode = Tree.AppendNode(New Object() {NodeText, KeyValue}, node)
            CurrentNode.Tag = TagValue
            ' State image 2 marks names containing ".XML", in any case; every other node, like the
            ' root, uses image 0.
            If InStr(NodeText.ToUpper, ".XML") > 0 Then
                CurrentNode.StateImageIndex = 2
            Else
                CurrentNode.StateImageIndex = 0
            End If

        End If
        Return CurrentNode

    End Function
#End Region

#Region " StringReplace "

#Region " StringReplace - Overloaded method defined to minimize memory usage "

    ''' <summary>
    ''' Replaces every non-overlapping match of pattern, scanning left to right with the given
    ''' comparison, and appends the unchanged text between matches. Trace with "aXbXc", pattern "x",
    ''' replacement "-" and a case-ignoring comparison: a match at 1 appends "a-" and moves to 2; a
    ''' match at 3 appends "b-" and moves to 4; no further match, so "c" is appended, giving
    ''' "a-b-c". A null original returns Nothing.
    ''' </summary>
    Public Function StringReplace(ByVal original As String, _
                                  ByVal pattern As String, _
                                  ByVal replacement As String, _
                                  ByVal comparisonType As StringComparison) As String
        If original Is Nothing Then
            Return Nothing
        End If

        ' An empty pattern would match at idxLast on every pass without moving forward, so the
        ' original is returned unchanged before the loop starts.
        If String.IsNullOrEmpty(pattern) Then
            Return original
        End If

        Dim lenPattern As Integer = pattern.Length

        Dim idxPattern As Integer = -1
        Dim idxLast As Integer = 0

        Dim result As New StringBuilder

        Try
            While True
                idxPattern = original.IndexOf(pattern, idxLast, comparisonType)

                If idxPattern < 0 Then
                    ' Appends the rest of the string after the last match. When there is no match
                    ' at all, this copies the whole original.
                    result.Append(original, idxLast, original.Length - idxLast)

                    Exit While
                End If

                result.Append(original, idxLast, idxPattern - idxLast)
                result.Append(replacement)

                ' Moving past the whole match keeps the inserted replacement from being searched
                ' again and keeps matches from overlapping.
                idxLast = idxPattern + lenPattern
            End While
        Catch ex As System.Exception
            ' Any exception in the loop discards the partial result, and the original string is
            ' returned unchanged.
            result = New StringBuilder
            result.Append(original)
        End Try

        Return result.ToString()

    End Function
#End Region
#End Region

#Region " Events "

#Region " Tabs_SelectedPageChanged "

    ''' <summary>
    ''' The Shared tab is recognised by caption text. It turns off the folder-navigation and delete
    ''' controls, clears the file name and builds the shared tree. Any other tab turns those
    ''' controls back on. Exceptions, including failed web-service calls from LoadObjectShares, are
    ''' shown in a message box instead of being raised further.
    ''' </summary>
    Private Sub Tabs_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles Tabs.SelectedPageChanged

        Try


            If e.Page.Text = SharedTab.Text Then

                Me.lblDirectoryName.Enabled = False
                Me.btnGetFolders.Enabled = False
                Me.btnFolderUp.Enabled = False
                Me.btnNewFolder.Enabled = False
                Me.btnDelete.Enabled = False
                Me.txtFileName.Text = ""
                'get shared files dir tree and bind to filestree

                LoadObjectShares()

            Else

                Me.lblDirectoryName.Enabled = True
                Me.btnGetFolders.Enabled = True
                Me.btnFolderUp.Enabled = True
                Me.btnNewFolder.Enabled = True
                Me.btnDelete.Enabled = True
                Me.txtFileName.Text = ""

            End If


        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")

        End Try
    End Sub
#End Region

#Region " bw_DoWork "


    ''' <summary>
    ''' Runs on the background worker and fills m_MetadataHT with LOCATION to DESCRIPTION pairs. The
    ''' application area is queried with "APP:" plus the application name, and other areas with the
    ''' area's enum name. A new table is assigned first, so the tooltip handler can find no
    ''' description until loading finishes.
    ''' </summary>
    Private Sub bw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        Dim CurDataRow As DataRow = Nothing
        Dim CurLocation As String = ""
        Dim CurDescription As String = ""


        m_MetadataHT = New Hashtable

        If m_CurrentArea = ServerAreas.Application Then
            m_MetadataDS = ws.GetMetadataDescriptions("APP:" & m_ApplicationName, m_CurUserName, GenCert("GetMetadataDescriptions"))
        Else
            m_MetadataDS = ws.GetMetadataDescriptions(m_CurrentArea.ToString, m_CurUserName, GenCert("GetMetadataDescriptions"))

        End If


        If Not m_MetadataDS Is Nothing Then
            ' Only a single-table result is read. Tables named ERRORS or EMPTYDATASET are
            ' recognised but take no action, so the hashtable stays empty.
            If m_MetadataDS.Tables.Count = 1 Then
                If m_MetadataDS.Tables(0).TableName = "METADATA" Then

                    For Each CurDataRow In m_MetadataDS.Tables(0).Rows
                        CurLocation = ""
                        CurDescription = ""
                        If Not IsDBNull(CurDataRow("LOCATION")) Then
                            CurLocation = CurDataRow("LOCATION")
                        End If
                        If Not IsDBNull(CurDataRow("DESCRIPTION")) Then
                            CurDescription = CurDataRow("DESCRIPTION")
                        End If
                        If Not CurLocation Is Nothing Then
                            If Not CurLocation.Trim = "" Then
                                If Not CurDescription.Trim = "" Then
                                    ' Hashtable.Add throws on a duplicate key, so this check keeps
                                    ' the first description for a location and skips later ones.
                                    ' Keys are matched exactly and with case, so a tooltip lookup
                                    ' needs the same path text.
                                    If m_MetadataHT(CurLocation) Is Nothing Then
                                        m_MetadataHT.Add(CurLocation, CurDescription)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                If m_MetadataDS.Tables(0).TableName = "ERRORS" Then
                End If

                If m_MetadataDS.Tables(0).TableName = "EMPTYDATASET" Then
                End If
            End If
        End If
    End Sub
#End Region

#Region " bw_RunWorkerCompleted "

    ''' <summary>
    ''' RunWorkerCompleted is raised only after DoWork returns, so m_MetadataLoadingComplete becomes
    ''' True only once the hashtable has been fully built.
    ''' </summary>
    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted
        m_MetadataLoadingComplete = True
        Me.lblArrow.Visible = False
        Application.DoEvents()
    End Sub
#End Region

#Region " ToolTipController1_GetActiveObjectInfo "

    ''' <summary>
    ''' Supplies tooltips for FilesTree nodes and for the grid's image column. The default tooltip
    ''' text is the node caption or the image item's description. When a file's full path has a
    ''' non-blank description in m_MetadataHT, a two-item SuperToolTip with a title and that
    ''' description is attached instead. The Finally block assigns e.Info on every exit, including
    ''' the early Returns, so the last value of info is what is shown.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo

        ' Controls other than grids and tree lists return before the Try, so e.Info is left
        ' untouched for them.
        If Not TypeOf e.SelectedControl Is GridControl And Not TypeOf e.SelectedControl Is TreeList Then Return
        Dim dirNode As BlueSkyDirectoryNode
        Dim CurDataRow As DataRow
        Dim info As DevExpress.Utils.ToolTipControlInfo = Nothing
        Dim DirectoryElement As String = ""
        Dim CurDescription As String = ""
        Dim treeInfo As TreeListCellToolTipInfo
        Dim st As New SuperToolTip



        Try
            ' Only the tree named FilesTree gets tooltips. Any other TreeList skips both branches,
            ' so Finally sets e.Info to Nothing and no tooltip appears.
            If TypeOf e.SelectedControl Is TreeList AndAlso DirectCast(e.SelectedControl, TreeList).Name = "FilesTree" Then
                Dim treeHitInfo As TreeListHitInfo = DirectCast(e.SelectedControl, TreeList).CalcHitInfo(e.ControlMousePosition)

                DirectoryElement = ""
                If Not treeHitInfo Is Nothing AndAlso Not treeHitInfo.Node Is Nothing Then
                    treeInfo = New TreeListCellToolTipInfo(treeHitInfo.Node, treeHitInfo.Column, Nothing)
                    ' The tooltip's object is the hit node and column, and its default text is the
                    ' node's first column value, which is its caption.
                    info = New DevExpress.Utils.ToolTipControlInfo(treeInfo, treeHitInfo.Node(0))
                    If Not treeHitInfo.Node.Tag Is Nothing AndAlso TypeOf treeHitInfo.Node.Tag Is BlueSkyDirectoryNode Then
                        dirNode = DirectCast(treeHitInfo.Node.Tag, BlueSkyDirectoryNode)
                        If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                            DirectoryElement = dirNode.FullPath
                        End If
                    End If
                End If
                If DirectoryElement Is Nothing Then
                    DirectoryElement = ""
                End If

                If Not DirectoryElement.Trim = "" Then
                    Dim stTitleItem As New ToolTipTitleItem
                    Dim stItem As ToolTipItem = Nothing
                    stTitleItem.Text = "BlueSky Enterprise"
                    CurDescription = m_MetadataHT(DirectoryElement)
                    If CurDescription Is Nothing Then
                        CurDescription = ""
                    End If
                    If Not CurDescription.Trim = "" Then
                        stItem = New ToolTipItem
                        stItem.Text = CurDescription
                        st.Items.Add(stTitleItem)
                        st.Items.Add(stItem)
                        info.SuperTip = st
                        Return
                    End If
                Else
                    ' Folder nodes and nodes without a descriptor clear info, so they show no
                    ' tooltip at all.
                    info = Nothing
                End If
            End If


            If TypeOf e.SelectedControl Is GridControl Then


                ' GetViewAt returns the view under the mouse. If that is not a GridView, the
                ' handler exits and Finally applies the current info, which is still Nothing.
                Dim view1 As GridView = TryCast(grd.GetViewAt(e.ControlMousePosition), GridView)

                If view1 Is Nothing Then Exit Sub
                Dim gridHitInfo As GridHitInfo = view1.CalcHitInfo(e.ControlMousePosition)
                If gridHitInfo.HitTest = GridHitTest.RowCell AndAlso _
                    gridHitInfo.Column.Name = "gcImgIndex" Then

                    Dim imageIndex As Object = view1.GetRowCellValue(gridHitInfo.RowHandle, gridHitInfo.Column)

                    ' The object key joins the row handle and field name, e.g. row 3 in field "F"
                    ' gives "3F". Moving to another cell changes the key, so the tooltip is
                    ' refreshed. The text is the description of the image item for the cell's
                    ' value.
                    info = New DevExpress.Utils.ToolTipControlInfo(gridHitInfo.RowHandle.ToString & gridHitInfo.Column.FieldName, imgEdit.Items.GetItem(imageIndex).Description)
                    DirectoryElement = ""
                    ' The row's BSDirNode column holds the descriptor for that grid entry. Only
                    ' File descriptors lead to a metadata lookup.
                    CurDataRow = Me.GridView1.GetDataRow(gridHitInfo.RowHandle)
                    If Not CurDataRow Is Nothing Then
                        dirNode = Nothing
                        If Not IsDBNull(CurDataRow("BSDirNode")) Then
                            dirNode = CurDataRow("BSDirNode")
                        End If
                        If Not dirNode Is Nothing Then
                            If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                                DirectoryElement = dirNode.FullPath
                            End If
                        End If
                    End If
                    If DirectoryElement Is Nothing Then
                        DirectoryElement = ""
                    End If

                    If Not DirectoryElement.Trim = "" Then
                        Dim stTitleItem As New ToolTipTitleItem
                        Dim stItem As ToolTipItem = Nothing
                        stTitleItem.Text = "BlueSky Enterprise"

                        CurDescription = m_MetadataHT(DirectoryElement)
                        If CurDescription Is Nothing Then
                            CurDescription = ""
                        End If
                        If Not CurDescription.Trim = "" Then
                            stItem = New ToolTipItem
                            stItem.Text = CurDescription
                            st.Items.Add(stTitleItem)
                            st.Items.Add(stItem)
                            info.SuperTip = st
                            Return
                        End If

                        e.Info = info
                    Else
                        e.Info = info
                    End If
                End If
            End If

        Finally
            e.Info = info
        End Try

    End Sub
#End Region

#Region " ShareToolStripMenuItem_Click "

    Private Sub ShareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShareToolStripMenuItem.Click
        ShareObject()
    End Sub
#End Region

#Region " btnShare_Click "

    Private Sub btnShare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShare.Click
        ShareObject()
    End Sub
#End Region

#Region " ShareObject "

    ''' <summary>
    ''' Works only in the Explorer dialog type. For the focused grid row, a Directory entry moves
    ''' DirTree focus to its matching node, and a File entry raises ShareEvent with the full path as
    ''' id together with the current area. The share itself is done by whatever handles ShareEvent.
    ''' </summary>
    Private Sub ShareObject()
        Dim dirNode As BlueSkyDirectoryNode
        Dim Id As String
        Dim tmpNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim CurDataRow As DataRow = Nothing

        If Me.m_DialogType <> DialogTypes.Explorer Then
            Exit Sub
        End If

        CurDataRow = Nothing
        dirNode = Nothing

        ' If no data row comes back for the focused handle, dirNode stays Nothing and the method
        ' does nothing.
        CurDataRow = Me.GridView1.GetDataRow(Me.GridView1.FocusedRowHandle)
        If Not CurDataRow Is Nothing Then
            dirNode = Nothing
            If Not IsDBNull(CurDataRow("BSDirNode")) Then
                dirNode = CurDataRow("BSDirNode")
            End If
        End If

        If Not dirNode Is Nothing Then
            'make sure DirTree selected node is the node for the file selected in datagrid
            If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                tmpNode = FindTreeListNode(dirNode)
                If Not tmpNode Is Nothing Then
                    'set current tree node to tree node associated with datagrid row
                    Me.DirTree.FocusedNode = tmpNode
                End If
            End If

            If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                Id = dirNode.FullPath
                RaiseEvent ShareEvent(Id, Me.m_CurrentArea)
            End If

        End If

    End Sub


#End Region

#Region " ClearCacheToolStripMenuItem_Click "

    ''' <summary>
    ''' Works only in the OLAP reports area and follows the same row-to-descriptor steps as
    ''' ShareObject. It raises ClearCacheEvent for file rows with False as the last argument. The
    ''' shared-tree handler below passes True, which is the only difference between what the two
    ''' handlers raise.
    ''' </summary>
    Private Sub ClearCacheToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCacheToolStripMenuItem.Click
        Dim dirNode As BlueSkyDirectoryNode
        Dim CurDataRow As DataRow = Nothing
        Dim CurPath As String
        Dim tmpNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If Me.m_CurrentArea <> ServerAreas.OlapReports Then
            Exit Sub
        End If

        CurDataRow = Nothing
        dirNode = Nothing

        CurDataRow = Me.GridView1.GetDataRow(Me.GridView1.FocusedRowHandle)
        If Not CurDataRow Is Nothing Then
            dirNode = Nothing
            If Not IsDBNull(CurDataRow("BSDirNode")) Then
                dirNode = CurDataRow("BSDirNode")
            End If
        End If

        If Not dirNode Is Nothing Then
            'make sure DirTree selected node is the node for the file selected in datagrid
            If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                tmpNode = FindTreeListNode(dirNode)
                If Not tmpNode Is Nothing Then
                    'set current tree node to tree node associated with datagrid row
                    Me.DirTree.FocusedNode = tmpNode
                End If
            End If

            If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                CurPath = dirNode.FullPath
                RaiseEvent ClearCacheEvent(Me, CurPath, False)
            End If

        End If
    End Sub

    Private Sub mnuSharedClearCache_Click(sender As Object, e As EventArgs) Handles mnuSharedClearCache.Click
        Dim dirNode As BlueSkyDirectoryNode
        Dim CurPath As String
        Dim CurrentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim intRes As Integer = 0

        If Me.m_CurrentArea <> ServerAreas.OlapReports Then
            Exit Sub
        End If

        ' The node comes from GetSharedSelectedDirectoryNode, and its Tag is converted to a
        ' descriptor at run time under Option Strict Off.
        CurrentNode = GetSharedSelectedDirectoryNode()
        dirNode = CurrentNode.Tag
        If Not dirNode Is Nothing Then

            If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                CurPath = dirNode.FullPath
                RaiseEvent ClearCacheEvent(Me, CurPath, True)
            End If

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Opening handler for the shared tree's context menu. In the OLAP area it cancels the menu
    ''' when the selected node is a Directory, so the menu opens for file nodes and for nodes
    ''' without a descriptor, such as the root. Any exception is swallowed and the menu opens as
    ''' usual.
    ''' </summary>
    Private Sub mnuSharedReportsTree_Opening(sender As Object, e As CancelEventArgs) Handles mnuSharedReportsTree.Opening
        Dim dirNode As BlueSkyDirectoryNode
        Dim CurrentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim intRes As Integer = 0
        Try

            If Me.m_CurrentArea <> ServerAreas.OlapReports Then
                Exit Sub
            End If

            CurrentNode = GetSharedSelectedDirectoryNode()

            dirNode = CurrentNode.Tag

            If Not dirNode Is Nothing Then

                If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    e.Cancel = True
                End If

            End If

        Catch Ex As Exception
        End Try
    End Sub

#End Region

#Region " AddToFavoritesToolStripMenuItem_Click "

    ''' <summary>
    ''' Opens the favorites dialog modally for the focused grid row when it is a file. It passes the
    ''' server, the user, the file name without its extension as the document id, the full path,
    ''' purpose "OWNER" and the fixed values "Default", 0 and "". Directory rows only move DirTree
    ''' focus.
    ''' </summary>
    Private Sub AddToFavoritesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToFavoritesToolStripMenuItem.Click
        Dim dirNode As BlueSkyDirectoryNode
        Dim FavForm As FavoriteReportsForm
        Dim CurDataRow As DataRow = Nothing
        Dim CurPath As String
        Dim tmpNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim DocID As String = ""
        Dim CurPurpose As String = ""

        ' A null server name is turned into "" so Trim cannot throw, and a blank name ends the
        ' handler without any message.
        If m_CurrentServerName Is Nothing Then
            m_CurrentServerName = ""
        End If
        If m_CurrentServerName.Trim = "" Then
            Exit Sub
        End If

        CurDataRow = Nothing
        dirNode = Nothing

        CurDataRow = Me.GridView1.GetDataRow(Me.GridView1.FocusedRowHandle)
        If Not CurDataRow Is Nothing Then
            dirNode = Nothing
            If Not IsDBNull(CurDataRow("BSDirNode")) Then
                dirNode = CurDataRow("BSDirNode")
            End If
        End If

        If Not dirNode Is Nothing Then
            'make sure DirTree selected node is the node for the file selected in datagrid
            If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                tmpNode = FindTreeListNode(dirNode)
                If Not tmpNode Is Nothing Then
                    'set current tree node to tree node associated with datagrid row
                    Me.DirTree.FocusedNode = tmpNode
                End If
            End If

            If dirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                CurPath = dirNode.FullPath
                DocID = dirNode.Name
                Try
                    CurPurpose = "OWNER"
                    FavForm = New FavoriteReportsForm(m_CurrentServerName, m_CurUserName, DocID, CurPath, CurPurpose, "Default", 0, "")
                    FavForm.ShowDialog()
                Catch ex As Exception
                    bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                Finally
                    FavForm = Nothing
                End Try
            End If
        End If

    End Sub
#End Region

#Region " Functions "

    Private Function BuildApplicationPath() As String
        Dim CurCommandLine As String = ""
        Dim AppPath As String = ""
        AppPath = m_BlueSkyHome
        If Not AppPath.Substring(AppPath.Length - 1) = "\" Then
            AppPath = AppPath + "\"
        End If
        AppPath = AppPath + "Applications\" + m_ApplicationName + "\"
        Select Case m_ApplicationArea
            Case ApplicationAreas.BlueSkyReportsOlap
                AppPath = AppPath + "BlueSkyReports\Olap\"
            Case ApplicationAreas.BlueSkyReportsStatic
                AppPath = AppPath + "BlueSkyReports\Static\"
            Case ApplicationAreas.Conf
                AppPath = AppPath + "conf\"
            Case ApplicationAreas.ExcelTemplates
                AppPath = AppPath + "ExcelTemplates\"
            Case ApplicationAreas.Files
                AppPath = AppPath + "Files\"
            Case ApplicationAreas.Temp
                AppPath = AppPath + "Temp\"
            Case ApplicationAreas.Worlds
                AppPath = AppPath + "Worlds\"
        End Select
        If m_ApplicationIsUserSpecific Then
            AppPath = AppPath + m_CurUserName + "\"
        End If

        Return AppPath
    End Function

    ''' <summary>
    ''' Same path as BuildApplicationPath but without the user folder. LoadObjectShares strips this
    ''' prefix from shared locations in the application area.
    ''' </summary>
    Private Function BuildApplicationRootPath() As String
        Dim CurCommandLine As String = ""
        Dim AppPath As String = ""
        AppPath = m_BlueSkyHome
        If Not AppPath.Substring(AppPath.Length - 1) = "\" Then
            AppPath = AppPath + "\"
        End If
        AppPath = AppPath + "Applications\" + m_ApplicationName + "\"
        Select Case m_ApplicationArea
            Case ApplicationAreas.BlueSkyReportsOlap
                AppPath = AppPath + "BlueSkyReports\Olap\"
            Case ApplicationAreas.BlueSkyReportsStatic
                AppPath = AppPath + "BlueSkyReports\Static\"
            Case ApplicationAreas.Conf
                AppPath = AppPath + "conf\"
            Case ApplicationAreas.ExcelTemplates
                AppPath = AppPath + "ExcelTemplates\"
            Case ApplicationAreas.Files
                AppPath = AppPath + "Files\"
            Case ApplicationAreas.Temp
                AppPath = AppPath + "Temp\"
            Case ApplicationAreas.Worlds
                AppPath = AppPath + "Worlds\"
        End Select
        Return AppPath
    End Function
#End Region
End Class
