' Dialog that lets the current user pick a workbook or query others have shared with them, and
' hands the chosen file's full path back to the caller. On load it pings the web service, reads
' the server's home folder, labels itself for the requested object type and then fills the tree
' from the user's shares. LoadObjectShares splits each shared location into folder segments and
' calls AddNode once per segment. AddNode reuses any node already holding the same accumulated
' key, so locations in the same folder merge under one branch. Double-click or Open sets
' SelectedValue and Status only for file nodes, and the caller reads both after the form closes.
Imports NorteVo
Imports System
Imports System.IO
Imports System.IO.Path
Imports System.Data
Imports System.Threading
Imports System.Xml
Imports System.Collections
Imports QueryDesigner.QD.QDGlobalConstants


Public Class OpenSharedObject
    Inherits DevExpress.XtraEditors.XtraForm
#Region " Public enums "
    ''' <summary>
    ''' Chooses which shares are listed, the root folder caption, the server path prefix stripped
    ''' from each location, and the tree's image list.
    ''' </summary>
    Public Enum SharedObjectTypes
        Workbook = 0
        ExcelAddinDataset = 1
    End Enum
#End Region
#Region "  Private Variables "
    ''' <summary>
    ''' Stays False unless a file node was chosen. Closing after a failed ping, via Cancel or from
    ''' the window's own close box therefore reports no selection.
    ''' </summary>
    Private m_Status As Boolean
    Private m_SelectedValue As String
    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    Private m_CurUserName As String
    ''' <summary>
    ''' Server home folder, made to end in a backslash once Load has read it, so the fixed subfolder
    ''' names can be appended directly.
    ''' </summary>
    Private m_BlueSkyHome As String = ""
    Private m_ObjectType As SharedObjectTypes
#End Region

#Region " Constructor "
    Sub New(ByVal WebServiceURL As String, ByVal CurrentUserName As String, ByVal ObjectType As SharedObjectTypes)
        InitializeComponent()
        m_WebServiceURL = WebServiceURL
        m_Status = False
        m_CurUserName = CurrentUserName
        m_ObjectType = ObjectType
    End Sub

    Private Sub OpenSharedObject_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ws As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim Response As String = ""

        ws = New NorteVo.LanreVex.LanreVexWebServices
        ws.Url = m_WebServiceURL
        ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

#Region " Check that server is running  "
        ' The ping must succeed first: its AppSeparator is needed to parse the home-folder
        ' response, and on failure the form closes before any tree is built.
        Response = ws.Ping(NorteVo.Globals.GenCert("Ping"))
        Dim ping As New Parsers.Ping(Response)
        If ping.ReturnType = NorteVo.Parsers.ReturnTypes.Failure Then
            NorteVo.Globals.bsMessageBox("Server is currently not available", bsMsgBox.Buttons.bsmbOK, bsMsgBox.MsgBoxStyle.OkOnly, "Ping")
            Me.Close()
            Exit Sub
        End If
        m_AppSeparator = ping.AppSeparator
#End Region
#Region " Get server paths "
        Response = ws.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))
        Dim pathObj As New Parsers.GetBlueSkyHomes(Response, m_AppSeparator)
        m_BlueSkyHome = pathObj.BlueSkyHome
        ' Example: a home of C:\BS becomes C:\BS\, so the prefix built later reads
        ' C:\BS\BlueSkyReports\Olap\.
        If Not m_BlueSkyHome(m_BlueSkyHome.Length - 1) = "\" Then m_BlueSkyHome &= "\"
#End Region

        If m_ObjectType = SharedObjectTypes.Workbook Then 'Set the tree's State image list 
            FilesTree.StateImageList = WorkbookImageList
            lblHeader1.Text = "Open Shared Workbook"
            lblHeader2.Text = "Select a shared workbook to open"
        End If
        If m_ObjectType = SharedObjectTypes.ExcelAddinDataset Then 'Set the tree's State image list 
            FilesTree.StateImageList = ExcelAddInDatasetImageList
            lblHeader1.Text = "Open Shared Query"
            lblHeader2.Text = "Select a shared query to open"
        End If

#Region " Populate Tree Control with FavoriteObjects currently shared with me "
        LoadObjectShares(ws)
#End Region

    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property SelectedValue() As String
        Get
            Return m_SelectedValue
        End Get
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
#End Region

#Region " Methods"
    ''' <summary>
    ''' Returns the first selected node, or Nothing when the selection is missing, empty or holds a
    ''' null entry; both open paths check for Nothing before reading the tag.
    ''' </summary>
    Private Function GetSelectedDirectoryNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        If Not FilesTree.Selection Is Nothing AndAlso FilesTree.Selection.Count > 0 AndAlso Not FilesTree.Selection(0) Is Nothing Then
            Node = FilesTree.Selection(0)
        End If
        Return Node
    End Function
    Private Sub FilesTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilesTree.DoubleClick
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedDirectoryNode()
        If Node Is Nothing Then Exit Sub
        ' Folder nodes carry a tag too but are typed Directory, so only double-clicking a file
        ' node closes the dialog with a result.
        Dim dr As BlueSkyDirectoryNode = CType(Node.Tag, BlueSkyDirectoryNode)
        If Not dr Is Nothing Then
            If dr.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                m_SelectedValue = dr.FullPath
                m_Status = True
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works in two passes: it first gathers non-blank LOCATION values from the expected table into
    ''' a sorted list, then turns each location into a chain of nodes under a single root.
    ''' </summary>
    Private Sub LoadObjectShares(ByRef ws As NorteVo.LanreVex.LanreVexWebServices)
        Dim row As DataRow = Nothing
        Dim ds1 As DataSet = Nothing
        Dim fName As String = ""
        Dim strLocation As String = ""
        Dim strDir As String = ""
        Dim pNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim bwn As BlueSkyDirectoryNode = Nothing
        Dim FileObj As System.IO.FileInfo = Nothing
        Dim KeyValue As String = ""
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim strLine As String = ""
        Dim FirstNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim RootFolder As String = ""
        Dim FilePath As String = ""
        Dim KeybaseValue As String = ""
        Dim PreviousNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim FolderSplitObject() As String = {"\"}
        Dim strShareLines As String = ""
        Dim dt As DataTable = Nothing
        Dim SortList As SortedList = New SortedList

#Region " Load type from DB "
        If m_ObjectType = SharedObjectTypes.Workbook Then
            RootFolder = "Workbooks"
            ds1 = ws.GetOlapReportSharesBySharedWith(m_CurUserName, NorteVo.Globals.GenCert("GetOlapReportSharesBySharedWith"))
            ' A null dataset, no tables or a differently named first table adds nothing, leaving
            ' only the root node.
            If Not ds1 Is Nothing AndAlso ds1.Tables.Count > 0 AndAlso ds1.Tables(0).TableName = "OLAPREPORTSHARES" Then
                dt = ds1.Tables(0)
                For Each row In dt.Rows
                    If Not IsDBNull(row.Item("LOCATION")) Then
                        strLocation = CType(row.Item("LOCATION"), String)
                        If strLocation.Trim <> "" Then
                            ' Keys are full locations, so the tree is built in sorted order. The
                            ' same location listed twice is kept once.
                            SortList(strLocation) = strLocation
                        End If
                    End If
                Next
            End If
        End If
        If m_ObjectType = SharedObjectTypes.ExcelAddinDataset Then
            RootFolder = "Queries"
            ds1 = ws.GetDatasetSharesBySharedWith(m_CurUserName, NorteVo.Globals.GenCert("GetDatasetSharesBySharedWith"))
            If Not ds1 Is Nothing AndAlso ds1.Tables.Count > 0 AndAlso ds1.Tables(0).TableName = "DATASETSHARES" Then
                dt = ds1.Tables(0)
                For Each row In dt.Rows
                    If Not IsDBNull(row.Item("LOCATION")) Then
                        strLocation = CType(row.Item("LOCATION"), String)
                        If strLocation.Trim <> "" Then
                            SortList(strLocation) = strLocation
                        End If
                    End If
                Next
            End If
        End If
#End Region

        ' The root has an empty key and no tag, so selecting it and pressing Open gives the
        ' validation message.
        FirstNode = FilesTree.AppendNode(New Object() {RootFolder, ""}, Nothing)
        FirstNode.StateImageIndex = 0
        FirstNode.Expanded = True

        ' SortList stays empty unless the server returned the expected table.
        For Each strLocation In SortList.Values
            PreviousNode = FirstNode
            KeybaseValue = ""
            If m_ObjectType = SharedObjectTypes.Workbook Then
                ' The prefix is passed with an empty replacement and case-insensitive comparison.
                ' Example: with home C:\BS\ and location C:\BS\BlueSkyReports\Olap\Sales\Q1.xml,
                ' strLine is Sales\Q1.xml, giving segments Sales and Q1.xml.
                strLine = Globals.StringReplace(strLocation, m_BlueSkyHome & "BlueSkyReports\Olap\", "", StringComparison.InvariantCultureIgnoreCase)
            End If
            If m_ObjectType = SharedObjectTypes.ExcelAddinDataset Then
                strLine = Globals.StringReplace(strLocation, m_BlueSkyHome & "Datasets\MsOffice\", "", StringComparison.InvariantCultureIgnoreCase)
            End If
            ' RemoveEmptyEntries drops the blank pieces left by leading, trailing or doubled
            ' backslashes.
            For Each strShareLines In strLine.Split(FolderSplitObject, StringSplitOptions.RemoveEmptyEntries)
                FilePath = strShareLines
                If FilePath Is Nothing Then FilePath = ""
                If FilePath.Trim <> "" Then
                    ' Every segment's tag, folders included, is built from the whole location, so
                    ' FullPath is always the file's path and only Type tells a folder from a file.
                    FileObj = New System.IO.FileInfo(strLocation)
                    fName = FileObj.Name
                    bwn = New BlueSkyDirectoryNode
                    bwn.FullPath = FileObj.FullName
                    bwn.Extension = FileObj.Extension
                    bwn.FileName = fName
                    bwn.Name = fName.Replace(FileObj.Extension, "")
                    bwn.RelativePath = "\" & strDir
                    'Check to see if file is XML. If so, set node type to file
                    If InStr(FilePath.ToUpper, ".XML") > 0 Then
                        bwn.Type = BlueSkyDirectoryNode.NodeTypes.File
                    Else
                        bwn.Type = BlueSkyDirectoryNode.NodeTypes.Directory
                    End If

                    ' Keys accumulate the segments, for example \Sales and then \Sales\Q1.xml. The
                    ' node returned becomes the parent of the next segment.
                    KeybaseValue = KeybaseValue & "\" & FilePath
                    PreviousNode = AddNode(FilesTree, FilePath, bwn, KeybaseValue, PreviousNode)
                End If
            Next
        Next
        If Not FirstNode Is Nothing Then
            FirstNode.Expanded = True
            ' DoEvents lets pending window messages, such as repainting the expanded tree, run
            ' before Load returns.
            Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Looks up the KeyValue column, which holds the second value given to AppendNode. An existing
    ''' node with that key is returned as is, with its tag and icon untouched, so a second file
    ''' under Sales reuses the Sales node. Otherwise a new child of node is appended; it gets state
    ''' image 2 for names containing .XML and 0 otherwise, from the list chosen in Load.
    ''' </summary>
    Private Function AddNode(ByRef Tree As DevExpress.XtraTreeList.TreeList, ByVal NodeText As String, _
                             ByVal TagValue As Object, ByVal KeyValue As String, ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        nd = Tree.FindNodeByFieldValue("KeyValue", KeyValue)

        If nd Is Nothing Then
            nd = Tree.AppendNode(New Object() {NodeText, KeyValue}, node)
            nd.Tag = TagValue
            'Check to see if file is XML. If so, assign special icon
            If InStr(NodeText.ToUpper, ".XML") > 0 Then
                nd.StateImageIndex = 2
            Else
                nd.StateImageIndex = 0
            End If
        End If
        Return nd

    End Function

    Private Sub btnOpen_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedDirectoryNode()
        Dim dr As BlueSkyDirectoryNode = Nothing
        If Not Node Is Nothing Then dr = CType(Node.Tag, BlueSkyDirectoryNode)
        ' Unlike double-click, a folder or empty selection here shows a message and keeps the
        ' dialog open.
        If Not dr Is Nothing AndAlso dr.Type = BlueSkyDirectoryNode.NodeTypes.File Then
            m_SelectedValue = dr.FullPath
        Else
            NorteVo.Globals.bsMessageBox("Please select a file", bsMsgBox.Buttons.bsmbOK, bsMsgBox.MsgBoxStyle.OkOnly, "Validation")
            Exit Sub
        End If
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnCancel.Click
        ' SelectedValue is left Nothing here, since it is only set on the paths that close on a
        ' file.
        m_Status = False
        Me.Close()
    End Sub

#End Region

End Class
