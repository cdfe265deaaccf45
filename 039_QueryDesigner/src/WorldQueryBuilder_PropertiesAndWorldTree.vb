' Configures the query builder control when it loads, exposes its settings as properties, and
' brings in worlds and query documents. In wizard mode the load handler fetches the world
' directory through ws. It then prunes worlds missing from WorldsUserCanAccess, then folders left
' empty, and focuses the node matching SelectedWorldPath. In standard mode it loads the world in
' m_CurWorldPath directly. LoadWorld reads a world from disk or through ws into xDoc, fills
' WorldTree, records the binding on xQuery and saves the world again if the server reports a
' different Id. The query loaders replace xQuery and fall back to a new empty document, then
' InitializeFromOpen refreshes every tab from it, loading a locally bound world and rebuilding the
' SQL last.
Option Strict On
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Xml
Imports System.IO
Imports QueryDesigner.QueryToolTips
Imports QueryDesigner.QueryWarnings
Imports QueryDesigner.Documents

Imports CRWizard
Imports NorteVo
Imports NorteVo.Parsers
Imports NorteVo.Extensions
Imports FPParserClassLib
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib

Partial Public Class WorldQueryBuilder
    Inherits System.Windows.Forms.UserControl


#Region "Form Level Code"
    ''' <summary>
    ''' Runs once when the control loads and picks the layout from WizardMode; Standard and Wizard
    ''' are handled by separate If blocks, and the sorting, SQL, progress and path controls are set
    ''' afterwards whichever mode applies.
    ''' </summary>
    Private Sub WorldQueryBuilder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The skin's translation of the system control colour is kept in m_CurrentBackColor and
        ' given to the focused cell and row, so focusing a node in the directory tree does not
        ' paint it in a highlight colour.
        m_CurrentBackColor = DevExpress.Skins.CommonSkins.GetSkin(WorldTree.LookAndFeel).TranslateColor(System.Drawing.SystemColors.Control)
        WorldsDirTree.Appearance.FocusedCell.BackColor = m_CurrentBackColor
        WorldsDirTree.Appearance.FocusedRow.BackColor = m_CurrentBackColor
        SetupColorSchemes()

        Try
            ' Any failure here, including SQLEditor not being that editor type, is swallowed, so
            ' the editor simply keeps its default highlighting.
            CType(SQLEditor, VIS.CodingWindow.TextEditorControl).SetHighlighting("ANSISQL")
        Catch ex As Exception
        End Try

        ' Starts with the first join syntax entry selected.
        cboJoinSyntax.SelectedIndex = 0

        AddHandler SQLEditor.DialogKeyPress, AddressOf SQLEditor_DialogKeyPress

        ' Standard mode opens straight onto the column selection page and loads a world only if
        ' one was supplied before Load ran.
        If WizardMode = QueryBuildModes.Standard Then
            If m_CurWorldPath Is Nothing Then
                m_CurWorldPath = ""
            End If

            ' A blank or whitespace-only path loads nothing, leaving WorldTree empty until a world
            ' is imported or loaded later.
            If (m_CurWorldPath.Trim <> "") Then
                LoadWorld(m_CurWorldPath, m_Location)
            End If

            ' The wizard-only pages are hidden so the user works on the designer tabs directly.
            Me.tpSelectWorld.PageVisible = False
            Me.tpEasyConditions1.PageVisible = False
            Me.tpEasyConditions2.PageVisible = False
            Me.tpPivotData.PageVisible = False
            Me.tpFinished.PageVisible = False
            Me.XtraTabControl1.SelectedTabPage = Me.tpSelectColumns

            Me.lblLogo.BackColor = Color.Transparent

        End If


        ' Wizard mode starts on the world selection page, hides the top panels and restyles the
        ' tabs and grid in white.
        If WizardMode = QueryBuildModes.Wizard Then
            Me.tpSelectWorld.PageVisible = True
            Me.XtraTabControl1.SelectedTabPage = Me.tpSelectWorld

            Me.TopPanel1.Visible = False
            Me.TopPanel2.Visible = False
            Me.TopPanel3.Visible = False
            Me.TopPanel4.Visible = False
            Me.TopPanel5.Visible = False
            Me.TopPanel6.Visible = False
            Me.TopPanel7.Visible = False

            Me.BackColor = Color.White
            Me.XtraTabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            Me.XtraTabControl1.LookAndFeel.UseDefaultLookAndFeel = False
            Me.XtraTabControl1.LookAndFeel.UseWindowsXPTheme = True
            Me.XtraTabControl1.BackColor = Color.White

            Me.tpSelectWorld.BorderStyle = BorderStyle.None
            Me.tpSelectColumns.BorderStyle = BorderStyle.None
            Me.tpCalculatedColumns.BorderStyle = BorderStyle.None
            Me.tpConditions.BorderStyle = BorderStyle.None
            Me.tpSorting.BorderStyle = BorderStyle.None
            Me.tpViewResults.BorderStyle = BorderStyle.None
            Me.tpSQL.BorderStyle = BorderStyle.None
            Me.tpPivotData.BorderStyle = BorderStyle.None
            Me.tpQueryProperties.BorderStyle = BorderStyle.None

            Me.lblLogo.BackColor = Color.White

            Me.ViewGrid.LookAndFeel.UseDefaultLookAndFeel = False
            Me.ViewGrid.LookAndFeel.UseWindowsXPTheme = True
            Me.ViewGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003

            ' The world directory is fetched only in wizard mode, after the styling above, because
            ' only this mode shows the world selection page.
            LoadWorldDirectory()

        End If

        CreateWorldSuperTip()

        '** HIDE THE SORTING TAB **
        If m_HideSortingTab = False Then
            ' The tab's visibility is taken from the HideSortingTab value in effect at the moment
            ' Load runs.
            Me.tpSorting.PageVisible = True
        Else
            Me.tpSorting.PageVisible = False
        End If

        ' The SQL tab is hidden in both modes; txtSelectedWorldPath stays invisible because it
        ' only stores SelectedWorldPath for LoadWorldDirectory and LoadWorld.
        Me.tpSQL.PageVisible = False
        Me.ProgressBar2.Visible = False
        Me.txtSelectedWorldPath.Visible = False

    End Sub

    ''' <summary>
    ''' Disposes ws and clears the field, so a second call, for example from the Disposed handler
    ''' after an explicit call, does nothing.
    ''' </summary>
    Public Sub Cleanup()
        If ws Is Nothing = False Then
            ws.Dispose()
            ws = Nothing
        End If
    End Sub

    Private Sub WorldQueryBuilder_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Cleanup()
    End Sub


#End Region

#Region "Properties"
    ''' <summary>
    ''' The setter only swaps the stored document; unlike LoadDocument it does not call
    ''' InitializeFromOpen, so the tabs keep showing the previous query until they are refreshed.
    ''' </summary>
    Public Property Document() As QueryDesigner.Documents.QueryDocument
        Get
            Return xQuery
        End Get
        Set(ByVal Value As QueryDesigner.Documents.QueryDocument)
            xQuery = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads straight from xQuery, so xQuery must be set before the getter is used; writes go
    ''' through SetQueryName rather than the document.
    ''' </summary>
    Property QueryName() As String
        Get
            Return xQuery.QueryName
        End Get
        Set(ByVal Value As String)
            SetQueryName(Value)
        End Set
    End Property

    Property QueryDescription() As String
        Get
            Return xQuery.Description
        End Get
        Set(ByVal Value As String)
            SetQueryDescription(Value)
        End Set
    End Property

    ''' <summary>
    ''' Lookups into this table use the node's FullPath converted with ToUpper, and a plain
    ''' Hashtable compares keys case-sensitively, so keys must be stored in upper case; a key
    ''' "Reports\Sales" would never match "REPORTS\SALES" and that world would be hidden.
    ''' </summary>
    Property WorldsUserCanAccess() As Hashtable
        Get
            Return m_WorldsUserCanAccess
        End Get
        Set(ByVal Value As Hashtable)
            m_WorldsUserCanAccess = Value
        End Set
    End Property
    Property WebServiceDescriptor() As String
        Get
            Return m_WebServiceDescriptor
        End Get
        Set(ByVal Value As String)
            m_WebServiceDescriptor = Value
        End Set
    End Property
    Property AppSeparator() As String
        Get
            Return m_AppSeparator
        End Get
        Set(ByVal Value As String)
            m_AppSeparator = Value
        End Set
    End Property
    Property UseCompression() As Boolean
        Get
            Return m_UseCompression
        End Get
        Set(ByVal Value As Boolean)
            m_UseCompression = Value
        End Set
    End Property
    Property WorldTreeWidth() As Integer
        Get
            Return WorldTreePanel.Width
        End Get
        Set(ByVal Value As Integer)
            WorldTreePanel.Width = Value
        End Set
    End Property
    Property RunAsUserId() As Integer
        Get
            Return m_RunAsUserId
        End Get
        Set(ByVal Value As Integer)
            m_RunAsUserId = Value
        End Set
    End Property
    Property RunAsUserName() As String
        Get
            Return m_RunAsUserName
        End Get
        Set(ByVal Value As String)
            m_RunAsUserName = Value
        End Set
    End Property
    Public Property RuntimeParameters() As BSParametersCollection
        Get
            Return m_RuntimeParameters
        End Get
        Set(ByVal Value As BSParametersCollection)
            m_RuntimeParameters = Value
        End Set
    End Property
    ''' <summary>
    ''' The value lives only in the checkbox; InitializeFromOpen copies xQuery.IsPublished into it
    ''' when a document is opened.
    ''' </summary>
    Property Published() As Boolean
        Get
            Return chkPublish.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkPublish.Checked = Value
        End Set
    End Property
    Property PostDateFormat() As String
        Get
            Return CStr(cboPostDateFormat.EditValue)
        End Get
        Set(ByVal Value As String)
            cboPostDateFormat.EditValue = Value
        End Set
    End Property
    Property ParentDataset() As Documents.DatasetDocument
        Get
            Return m_ParentDataset
        End Get
        Set(ByVal Value As Documents.DatasetDocument)
            m_ParentDataset = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter shows or hides both the button and its label together, while the getter reports
    ''' the button alone.
    ''' </summary>
    Property ExportOptionsVisible() As Boolean
        Get
            Return btnQueryProperties.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnQueryProperties.Visible = Value
            lblQueryProperties.Visible = Value
        End Set
    End Property
    Property ExcelOptionsBuildPivotTable() As Boolean
        Get
            Return m_BuildPivotTable
        End Get
        Set(ByVal Value As Boolean)
            m_BuildPivotTable = Value
        End Set
    End Property
    Property ExcelOptionsRunViaZENTAVIO() As Boolean
        Get
            Return m_RunViaZENTAVIO
        End Get
        Set(ByVal Value As Boolean)
            m_RunViaZENTAVIO = Value
        End Set
    End Property
    Property ExcelOptionsDownloadZENTAVIOLog() As Boolean
        Get
            Return m_DownloadZENTAVIOLog
        End Get
        Set(ByVal Value As Boolean)
            m_DownloadZENTAVIOLog = Value
        End Set
    End Property
    Property DatasetDescription() As String
        Get
            Return m_DatasetDescription
        End Get
        Set(ByVal Value As String)
            m_DatasetDescription = Value
        End Set
    End Property
    Property HideSortingTab() As Boolean
        Get
            Return m_HideSortingTab
        End Get
        Set(ByVal Value As Boolean)
            m_HideSortingTab = Value
        End Set
    End Property
    Property TabControl() As DevExpress.XtraTab.XtraTabControl
        Get
            Return Me.XtraTabControl1
        End Get
        Set(ByVal Value As DevExpress.XtraTab.XtraTabControl)
            Me.XtraTabControl1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept in a hidden textbox; LoadWorld writes the path there after a service load and
    ''' LoadWorldDirectory reads it to focus the matching node.
    ''' </summary>
    Property SelectedWorldPath() As String
        Get
            Return txtSelectedWorldPath.Text
        End Get
        Set(ByVal Value As String)
            txtSelectedWorldPath.Text = Value
        End Set
    End Property

    Property LastQueryResults() As DataTable
        Get
            Return m_LastQueryResults
        End Get
        Set(ByVal Value As DataTable)
            m_LastQueryResults = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the pivoted table when post-pivoting is ticked and the raw results otherwise, so
    ''' callers get whichever table the final output is based on.
    ''' </summary>
    ReadOnly Property FinalSampleData() As DataTable
        Get
            If Me.chkDoPostPivoting.Checked Then
                Return m_LastPivotedQueryResults
            End If

            Return m_LastQueryResults
        End Get
    End Property
    Property LastPivotedQueryResults() As DataTable
        Get
            Return m_LastPivotedQueryResults
        End Get
        Set(ByVal Value As DataTable)
            m_LastPivotedQueryResults = Value
        End Set
    End Property
    Property ResultsMessageText() As String
        Get
            Return m_ResultsMessageText
        End Get
        Set(ByVal Value As String)
            m_ResultsMessageText = Value
        End Set
    End Property
    Property ShowLOVSelectionType() As Boolean
        Get
            Return chkSingleSelection.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkSingleSelection.Visible = Value
        End Set
    End Property


#End Region

#Region "Methods: Document/World Identification Methods"

#Region "Load Tree"
    ''' <summary>
    ''' Asks ws for the world directory, builds the node tree into WorldsDirTree, applies security
    ''' filtering and empty-folder removal, then navigates to the preselected world.
    ''' </summary>
    Private Sub LoadWorldDirectory()

        'THIS SUB RETRIEVES THE WORLD DIRECTORY FROM THE SERVER
        'AND POPULATES THE DOCUMENT DIRECTORY TREE

        Dim bsdForWorlds As BlueSkyDirectory
        Dim dirTreeResponse As GetDirectoryTree = Nothing
        Dim strTree As String
        Dim bd As BlueSkyDirectoryNode
        Dim strSelectedWorldPath As String = ""
        Dim tlNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim FoundFlag As Boolean = False

        Try
            ' If the connection check fails nothing is loaded and no message is shown here.
            If ValidateWebServiceConnection(ws, m_WebServiceDescriptor, NorteVo.Globals.GetWebServiceTimeoutSeconds, True) = True Then

                strTree = ws.GetDirectoryTree("World", False, GenCert("GetDirectoryTree"))
                dirTreeResponse = New GetDirectoryTree(strTree, m_AppSeparator)

                ' On a non-success return type the tree is left unloaded, but the navigation step
                ' below still runs and finds nothing.
                If dirTreeResponse.ReturnType = ReturnTypes.C_OBJECT_SUCCESS Then
                    bsdForWorlds = New BlueSkyDirectory
                    bd = bsdForWorlds.DeserializeFromXMLText(dirTreeResponse.XMLString, m_UseCompression)


                    bsdForWorlds.LoadTreeFromBSN(WorldsDirTree, bd, False, "World")

                    ' Only the root node is expanded; deeper folders open when
                    ' FindWorldInWorldDirTree expands a match's parent.
                    If WorldsDirTree.Nodes.Count > 0 Then
                        WorldsDirTree.Nodes(0).Expanded = True

                        '** STRIP SLASHES OUT OF THIS HERE WHILE WE'RE LOADING **
                        If InStr(CType(WorldsDirTree.Nodes(0).Tag, BlueSkyDirectoryNode).FullPath, "\\") > 0 Then
                            ' Only the root node's FullPath is rewritten, each doubled backslash
                            ' becoming a single one, so "Worlds\\Sales" becomes "Worlds\Sales";
                            ' child node paths are left as loaded.
                            CType(WorldsDirTree.Nodes(0).Tag, BlueSkyDirectoryNode).FullPath = CType(WorldsDirTree.Nodes(0).Tag, BlueSkyDirectoryNode).FullPath.Replace("\\", "\")
                        End If

                        'NOW, FILTER THE TREE TO REMOVE STUFF THE USER DOESN'T HAVE ACCESS TO
                        'AND REMOVE ANY EMPTY FOLDERS
                        FilterWorldDirTreeForSecurity(DirectCast(Nothing, DevExpress.XtraTreeList.Nodes.TreeListNode))
                        ' Security filtering runs first so that folders left with no visible
                        ' worlds after it are then removed as empty.
                        RemoveEmptyFoldersFromTree(DirectCast(Nothing, DevExpress.XtraTreeList.Nodes.TreeListNode))
                    End If

                End If

                'ONCE WE LOAD THE TREE, AUTOMATICALLY NAV TO THE WORLD THAT WE HAVE PASSED IN
                'BECAUSE WE MADE IT INVISIBLE
                If txtSelectedWorldPath.Text.Trim <> "" Then
                    ' FoundFlag starts False and is set by the search once a node's path matches,
                    ' which stops further recursion.
                    FindWorldInWorldDirTree((txtSelectedWorldPath.Text), DirectCast(Nothing, DevExpress.XtraTreeList.Nodes.TreeListNode), FoundFlag)
                End If


            End If

        Catch ex As Exception
            ' Any exception from the request, parsing or tree building is shown to the user and
            ' the method returns, leaving whatever tree was built so far.
            bsMessageBox(ex.Message, , , "Error")
            Exit Sub
        Finally
        End Try

    End Sub


    ''' <summary>
    ''' Walks the directory tree recursively and removes world nodes whose upper-cased path has no
    ''' value in m_WorldsUserCanAccess; Nothing means start from the tree's root collection.
    ''' </summary>
    Private Sub FilterWorldDirTreeForSecurity(ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode)

        Dim ar As New ArrayList
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim pc As ParentChildNode = Nothing

        Try

            ' The two branches differ only in which collection is walked: the tree's root nodes or
            ' ParentNode's children.
            If ParentNode Is Nothing Then


                ar = New ArrayList
                pc = Nothing

                For Each tn In WorldsDirTree.Nodes
                    ' A world is hidden only when its Tag is a BlueSkyDirectoryNode of type File (a world)
                    ' and the Hashtable lookup returns Nothing for its path. Entries whose value
                    ' is Nothing count as no access.
                    If tn.Tag Is Nothing = False AndAlso TypeOf (tn.Tag) Is BlueSkyDirectoryNode AndAlso _
                       CType(tn.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.File AndAlso _
                       m_WorldsUserCanAccess.Item(CType(tn.Tag, BlueSkyDirectoryNode).FullPath.ToUpper) Is Nothing Then
                        ' Matches are collected as ParentChildNode pairs instead of being removed
                        ' at once, because removing from a collection while For Each enumerates it
                        ' would break the enumeration.
                        pc = New ParentChildNode(tn.ParentNode, tn)
                        ar.Add(pc)
                    End If
                    ' Children are filtered by the recursive call before this level's collected
                    ' nodes are removed, so each level cleans its own collection.
                    If tn.Nodes.Count > 0 Then
                        FilterWorldDirTreeForSecurity(tn)
                    End If
                Next

                For Each pc In ar
                    ' A root-level node has no parent, so it must be removed from the tree's own
                    ' Nodes collection.
                    If pc.ParentNode Is Nothing Then
                        Me.WorldsDirTree.Nodes.Remove(pc.ChildNode)
                    Else
                        pc.ParentNode.Nodes.Remove(pc.ChildNode)
                    End If
                Next
            Else

                ar = New ArrayList
                pc = Nothing

                ' Same test and deferred removal as the root branch, applied to this parent's
                ' children.
                For Each tn In ParentNode.Nodes
                    If tn.Tag Is Nothing = False AndAlso TypeOf (tn.Tag) Is BlueSkyDirectoryNode AndAlso _
                       CType(tn.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.File AndAlso _
                       m_WorldsUserCanAccess.Item(CType(tn.Tag, BlueSkyDirectoryNode).FullPath.ToUpper) Is Nothing Then
                        pc = New ParentChildNode(tn.ParentNode, tn)
                        ar.Add(pc)
                    End If
                    If tn.Nodes.Count > 0 Then
                        FilterWorldDirTreeForSecurity(tn)
                    End If
                Next

                For Each pc In ar
                    If pc.ParentNode Is Nothing Then
                        Me.WorldsDirTree.Nodes.Remove(pc.ChildNode)
                    Else
                        pc.ParentNode.Nodes.Remove(pc.ChildNode)
                    End If
                Next
            End If

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Recursively removes directory nodes that have no child nodes, using the same
    ''' collect-then-remove pattern as the security filter; Nothing means start at the root.
    ''' </summary>
    Private Sub RemoveEmptyFoldersFromTree(ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode)

        Dim ar As New ArrayList
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim pc As ParentChildNode = Nothing

        Try

            If ParentNode Is Nothing Then


                ar = New ArrayList
                pc = Nothing

                For Each tn In WorldsDirTree.Nodes
                    ' Only directory nodes with no children at the moment they are checked are
                    ' marked; world nodes and untagged nodes are always kept.
                    If tn.Tag Is Nothing = False AndAlso TypeOf (tn.Tag) Is BlueSkyDirectoryNode AndAlso _
                       CType(tn.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.Directory AndAlso _
                       tn.Nodes.Count = 0 Then
                        pc = New ParentChildNode(tn.ParentNode, tn)
                        ar.Add(pc)
                    End If
                    ' Non-empty folders are descended into so that empty subfolders at any depth
                    ' are found.
                    If tn.Nodes.Count > 0 Then
                        RemoveEmptyFoldersFromTree(tn)
                    End If
                Next

                ' Removal happens after the loop for the same enumeration reason as in the
                ' security filter, with root-level nodes removed from the tree itself.
                For Each pc In ar
                    If pc.ParentNode Is Nothing Then
                        Me.WorldsDirTree.Nodes.Remove(pc.ChildNode)
                    Else
                        pc.ParentNode.Nodes.Remove(pc.ChildNode)
                    End If
                Next
            Else

                ar = New ArrayList
                pc = Nothing

                For Each tn In ParentNode.Nodes
                    If tn.Tag Is Nothing = False AndAlso TypeOf (tn.Tag) Is BlueSkyDirectoryNode AndAlso _
                       CType(tn.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.Directory AndAlso _
                       tn.Nodes.Count = 0 Then
                        pc = New ParentChildNode(tn.ParentNode, tn)
                        ar.Add(pc)
                    End If
                    If tn.Nodes.Count > 0 Then
                        RemoveEmptyFoldersFromTree(tn)
                    End If
                Next

                For Each pc In ar
                    If pc.ParentNode Is Nothing Then
                        Me.WorldsDirTree.Nodes.Remove(pc.ChildNode)
                    Else
                        pc.ParentNode.Nodes.Remove(pc.ChildNode)
                    End If
                Next
            End If

        Catch ex As Exception
        End Try

    End Sub


    Private Sub btnImportWorld_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImportWorld.Click
        ImportWorld()
    End Sub

    ''' <summary>
    ''' Lets the user pick a world file from disk and loads it as a locally bound world; cancelling
    ''' the dialog changes nothing.
    ''' </summary>
    Public Sub ImportWorld()


        Dim docMgr As New Documents.ERDocumentManager
        Dim dlgOpen As New OpenFileDialog

        Try
            dlgOpen.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
            dlgOpen.FilterIndex = 1
            dlgOpen.RestoreDirectory = True
            ' The dialog refuses names of files that do not exist, so LoadWorld is only handed an
            ' existing path.
            dlgOpen.CheckFileExists = True

            If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then


                Dim WorldFilePath As String = dlgOpen.FileName

                ' Local locale makes LoadWorld read the file from disk and bind the query to that
                ' path with SourceId -1.
                LoadWorld(WorldFilePath, QueryDocument.SourceLocale.Local)

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "File Import")
        End Try

    End Sub

    ''' <summary>
    ''' Loads a world into xDoc from disk or through ws, shows it in WorldTree, sets the query's
    ''' source binding and then checks the world Id against the server.
    ''' </summary>
    Public Sub LoadWorld(ByVal WorldPath As String, ByVal Location As QueryDesigner.Documents.QueryDocument.SourceLocale)

        'THIS SUB RETRIEVES A WORLD DOCUMENT FROM EITHER THE LOCAL DISK OR
        'FROM THE WEB AND LOADS IT IN AN xDoc AND DISPLAYS IT IN THE WorldTree
        'ALSO, MAKE SURE THE ID OF THE WDID MATCHES SERVER

        'IF THE LOCATION PARAMETER IS LOCAL, THEN OPEN FROM LOCAL FILE
        'IF IT'S WEBSERVICE, OPEN FROM THE WEB -

        Dim docMgr As New Documents.ERDocumentManager
        Dim rc As SolreVio = Nothing

        Dim strResponse As String = ""
        Dim strXMLText As String = ""
        Dim NewWorldID As Integer = -1
        Dim dwn As GetWorld
        Dim strCompressedXML As String = ""
        Dim Decomp As String = ""


        ' Local paths are read by the document manager's FileImport; no remote call is made in
        ' this branch.
        If Location = QueryDocument.SourceLocale.Local Then
            'USE THE DOCUMENT MANAGER FOR THE FILE IMPORT
            docMgr.FileImport(WorldPath)


        Else

            ' A failed connection check exits before xDoc, WorldTree or xQuery are touched.
            If ValidateWebServiceConnection(ws, m_WebServiceDescriptor, NorteVo.Globals.GetWebServiceTimeoutSeconds, True) = True Then

                strResponse = ws.GetWorld(WorldPath, m_UseCompression, GenCert("GetWorld"))
                ' The display name is the file name without its extension, so a path ending in
                ' "Orders.xml" shows "Orders".
                Me.txtSelectedWorld.Text = Path.GetFileNameWithoutExtension(WorldPath)
                Me.txtSelectedWorldPath.Text = WorldPath
                dwn = New GetWorld(strResponse, m_AppSeparator)

                ' Only a success return type gives usable world XML; any other result shows the
                ' returned error message and exits.
                If dwn.ReturnType = ReturnTypes.C_OBJECT_SUCCESS Then

                    ' With compression on, the returned text is GZip-decompressed before
                    ' deserializing; otherwise it is used as is, so this must match the flag sent
                    ' with the request.
                    If m_UseCompression Then
                        rc = New SolreVio(SolreVio.CompressionTypes.GZip)
                        Decomp = rc.DecompressString(dwn.WorldXML)
                        strCompressedXML = Decomp
                    Else
                        strCompressedXML = dwn.WorldXML
                    End If

                    docMgr.DeserializeFromText(strCompressedXML)

                Else
                    Me.Cursor = Cursors.WaitCursor

                    bsMessageBox(dwn.ErrorMessage, , , "Error")
                    ' The selected world name and path textboxes were already updated above, but
                    ' xDoc and WorldTree still hold the previous world.
                    Exit Sub

                End If

            Else
                Exit Sub

            End If

        End If

        'NOW LOAD THE DOCUMENT TO MEMORY AND UPDATE THE TREE
        xDoc = Nothing
        ' The document manager's result replaces the previous world entirely.
        xDoc = docMgr.Document

        ' InitializeFromOpen on the world must run before LoadTreeFromWTO so the tree is built
        ' from an initialized document.
        xDoc.InitializeFromOpen(Nothing)

        xDoc.LoadTreeFromWTO(WorldTree, True, True, False)

        If WorldTree.Nodes.Count > 0 Then
            WorldTree.Nodes(0).Expanded = True
        End If

        'SOME BAD WORLDS DIDN'T HAVE A WORLD NAME, BECAUSE OF BAD LOGIC IN THE PAST
        'TRY TO TRAP FOR THIS HERE
        If xDoc.WorldName Is Nothing Then
            xDoc.WorldName = "Untitled"
        End If
        ' Nothing is tested first because Trim on Nothing would throw; after that a name made only
        ' of spaces is replaced as well.
        If xDoc.WorldName.Trim = "" Then
            xDoc.WorldName = "Untitled"
        End If
        lblWorldName.Text = xDoc.WorldName


        ' World-level conditions are rebuilt for the newly loaded world so the query does not keep
        ' those from the previous one.
        CreateOrReplaceWorldLevelConditions()

        'SET THE SOURCE FIELDS IN THE XQUERY
        If Location = QueryDocument.SourceLocale.Local Then
            ' A local binding has no server Id, so SourceId is set to -1 and the file path is the
            ' only link back to the world.
            xQuery.SourceBindingLocale = QueryDocument.SourceLocale.Local
            xQuery.SourceId = -1
            xQuery.SourcePath = WorldPath
            xQuery.LastKnownSourceName = xDoc.WorldName
        Else
            ' A service binding records the Id read from the world document itself.
            xQuery.SourceBindingLocale = QueryDocument.SourceLocale.WebService
            xQuery.SourceId = xDoc.Id
            xQuery.SourcePath = WorldPath
            xQuery.LastKnownSourceName = xDoc.WorldName
        End If

        'TO MAKE SURE WORLD ID IS CORRECT
        Try
            Dim worldIdResult As GetObjectIdFromPath
            Dim worldIdResponse As String

            ' This check runs for local loads too; any exception here is swallowed, so the world
            ' stays loaded with its existing Id.
            worldIdResponse = ws.GetWorldIdFromPath(WorldPath, GenCert("GetWorldIdFromPath"))
            worldIdResult = New GetObjectIdFromPath(worldIdResponse, m_AppSeparator)

            If worldIdResult.ReturnType = ReturnTypes.C_OBJECT_SUCCESS Then
                NewWorldID = worldIdResult.ID


                ' When the server Id differs, the document takes the server's Id and synchronizes
                ' its objects so the nested parts carry it too.
                If NewWorldID <> xDoc.Id Then
                    xDoc.Id = NewWorldID
                    xDoc.SyncronizeObjects()

                    strXMLText = xDoc.SerializeToXMLText()
                    ' The document is serialized and passed to SaveWorld with the corrected Id,
                    ' the run-as user and today's short date string.
                    strResponse = ws.SaveWorld(xDoc.Id, WorldPath, strXMLText, False, xDoc.WorldName, xDoc.Description, m_RunAsUserId, Now.ToShortDateString, GenCert("SaveWorld"))
                End If
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Depth-first search of WorldsDirTree for the node whose FullPath equals WorldPath, ignoring
    ''' case; the match's parent is expanded and the match is focused.
    ''' </summary>
    Private Sub FindWorldInWorldDirTree(ByVal WorldPath As String, _
                                        ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode, _
                                        ByRef FoundFlag As Boolean)
        'NEEDED FOR NAV ON STARTUP
        'BECAUSE WE MADE WORLD NAV INVISIBLE

        Dim tn As TreeListNode

        ' FoundFlag is ByRef and shared by every recursive call, so once any call finds the world
        ' the remaining calls return immediately.
        If FoundFlag Then Exit Sub

        If ParentNode Is Nothing Then

            For Each tn In WorldsDirTree.Nodes
                If Not tn.Tag Is Nothing Then
                    If TypeOf (tn.Tag) Is NorteVo.BlueSkyDirectoryNode Then
                        ' Both sides are upper-cased, so "worlds\sales" matches "WORLDS\Sales".
                        If CType(tn.Tag, NorteVo.BlueSkyDirectoryNode).FullPath.ToUpper = WorldPath.ToUpper Then
                            FoundFlag = True
                            If Not tn.ParentNode Is Nothing Then
                                tn.ParentNode.Expanded = True
                                ' DoEvents lets the tree process the expansion before the node is
                                ' focused.
                                System.Windows.Forms.Application.DoEvents()
                            End If
                            WorldsDirTree.SetFocusedNode(tn)
                        End If
                    End If
                End If
                ' After a hit this level's loop keeps comparing the remaining siblings but no
                ' longer descends, so a later sibling with the same path would take the focus.
                If tn.Nodes.Count > 0 And Not FoundFlag Then
                    FindWorldInWorldDirTree(WorldPath, tn, FoundFlag)
                End If
            Next
        Else
            For Each tn In ParentNode.Nodes
                If Not tn.Tag Is Nothing Then
                    If TypeOf (tn.Tag) Is NorteVo.BlueSkyDirectoryNode Then
                        If CType(tn.Tag, NorteVo.BlueSkyDirectoryNode).FullPath.ToUpper = WorldPath.ToUpper Then
                            FoundFlag = True
                            If Not tn.ParentNode Is Nothing Then
                                tn.ParentNode.Expanded = True
                                System.Windows.Forms.Application.DoEvents()
                            End If
                            WorldsDirTree.SetFocusedNode(tn)
                        End If
                    End If
                End If
                If tn.Nodes.Count > 0 And Not FoundFlag Then
                    FindWorldInWorldDirTree(WorldPath, tn, FoundFlag)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes the current query to a file through a QueryDocumentManager.
    ''' </summary>
    Public Sub ExportQuery()
        Dim fw As New Documents.QueryDocumentManager()
        ' The document is synchronized with the designer's state first, so the export reflects
        ' what is on screen.
        SyncronizeObjects()

        fw.Document = Me.xQuery
        fw.FileExport()
        fw.Cleanup()
        fw = Nothing
    End Sub
    ''' <summary>
    ''' Replaces xQuery with the document read from XMLFileName and refreshes the designer from it.
    ''' </summary>
    Public Sub ImportQuery(ByVal XMLFileName As String)
        Dim fw As New Documents.QueryDocumentManager()

        fw.Document = Nothing

        fw.FileImport(XMLFileName)

        Me.xQuery = fw.Document

        ' If the import left no document, a new empty QueryDocument built with m_QueryParent takes
        ' its place, so InitializeFromOpen never sees Nothing.
        If Me.xQuery Is Nothing Then
            Me.xQuery = New Documents.QueryDocument(m_QueryParent)
        End If


        fw.Cleanup()
        fw = Nothing
        ' The designer is refreshed only after the manager is cleaned up, using the document
        ' already taken from it.
        InitializeFromOpen()
    End Sub

    ''' <summary>
    ''' Builds xQuery from query XML text, with the same empty-document fallback and refresh as
    ''' ImportQuery.
    ''' </summary>
    Public Sub LoadDocument(ByVal QueryXML As String)

        Dim qMgr As New Documents.QueryDocumentManager

        qMgr.Document = Nothing

        qMgr.LoadDocument(QueryXML)

        Me.xQuery = qMgr.Document

        If Me.xQuery Is Nothing Then
            Me.xQuery = New Documents.QueryDocument(m_QueryParent)
        End If

        qMgr.Cleanup()
        qMgr = Nothing

        InitializeFromOpen()


    End Sub

    ''' <summary>
    ''' Uses the given document object itself as xQuery, so later changes made in the designer are
    ''' visible through the caller's reference.
    ''' </summary>
    Public Sub LoadDocument(ByVal QueryDoc As QueryDesigner.Documents.QueryDocument)

        Me.xQuery = QueryDoc

        If Me.xQuery Is Nothing Then
            Me.xQuery = New Documents.QueryDocument(m_QueryParent)
        End If

        InitializeFromOpen()

    End Sub


    ''' <summary>
    ''' Pushes every part of xQuery into the designer tabs, binds a locally sourced world and
    ''' rebuilds the SQL; every loader above ends by calling it.
    ''' </summary>
    Public Sub InitializeFromOpen()
        'CALLED ON LOAD OF A DOCUMENT

        Dim strResponse As String
        Dim sMessageEnd As String = vbCrLf

        strResponse = ""

        ' Name, selected fields, calculated columns, conditions and sorts are loaded before the
        ' SQL is rebuilt at the end, which depends on all of them.
        SetQueryName(xQuery.QueryName)

        LoadSelectedFields()
        LoadCalculatedColumns()
        LoadConditions()

        LoadSorts()
        chkPublish.Checked = xQuery.IsPublished
        txtQueryDescription.Text = xQuery.Description

        'CHECK LOV TYPE (DEFAULTS TO NO SINGLE SELECTION)
        Try
            ' m_IsLoading is raised around the checkbox assignment and lowered in Finally, so it
            ' is reset even if the assignment throws.
            m_IsLoading = True
            If xQuery.LOVSelectionType = QueryDesigner.Documents.QueryDocument.LOVSelectionTypes.SingleSelection Then
                chkSingleSelection.Checked = True
            Else
                chkSingleSelection.Checked = False
            End If

        Catch ex As Exception
        Finally
            m_IsLoading = False
        End Try


        ' A missing date format is stored as an empty string so the combo box receives a string
        ' rather than Nothing.
        If xQuery.PostDateFormat Is Nothing Then
            xQuery.PostDateFormat = ""
        End If
        Me.cboPostDateFormat.EditValue = xQuery.PostDateFormat

        ' Only local bindings reload their world here; a service-bound query is not reloaded by
        ' this method.
        If xQuery.SourceBindingLocale = QueryDocument.SourceLocale.Local Then

            If xQuery.SourcePath Is Nothing Then
                xQuery.SourcePath = ""
            End If

            If xQuery.LastKnownSourceName Is Nothing Then
                xQuery.LastKnownSourceName = "Unknown"
            End If

            'CHECK SOURCE CONFIG - BIND TO ACCORDINGLY
            If System.IO.File.Exists(xQuery.SourcePath) Then
                ' Loading the world again also rewrites the query's source fields through
                ' LoadWorld's local branch.
                LoadWorld(xQuery.SourcePath, QueryDocument.SourceLocale.Local)
            Else
                ' An empty or stale SourcePath fails the existence check, so the user is warned
                ' and the query stays unbound to any world.
                strResponse = "Unable to find the Source object that is bound to this query"
                bsMessageBox(strResponse, , , "Warning")

            End If
        End If

        ' Rebuilt last so the SQL reflects every part loaded above, including the world bound in
        ' the local branch.
        Me.RebuildSQL()

    End Sub

#End Region

#End Region
End Class
