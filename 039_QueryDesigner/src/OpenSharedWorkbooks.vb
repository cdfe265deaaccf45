' A dialog that lists the workbooks shared with the current user and returns the one the user
' picks. On load it pings the web service and reads the app separator from the reply. It then uses
' that separator to parse the BlueSky home and builds a tree: a root node, one group node per
' first folder below the home's BlueSkyReports\Olap folder, and a file node per shared LOCATION.
' Double-click or Open sets SelectedValue and Status before closing. The caller reads both after
' the form closes.
Imports System.IO
Imports NorteVo
Imports QueryDesigner.Globals
Imports NorteVo.LanreVex
Imports NorteVo.BlueSkyDirectoryNode
Imports System.ComponentModel
Imports NorteVo.bsMsgBox
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Public Class OpenSharedWorkbooks

    ''' <summary>
    ''' Stays False unless a file node is chosen, so closing by Cancel, by failed ping or by the
    ''' window frame reports no selection.
    ''' </summary>
    Private m_Status As Boolean
    Private m_SelectedValue As String
    Private m_WebServiceURL As String
    ''' <summary>
    ''' Taken from the Ping reply and needed to parse the GetBlueSkyHomes reply, so the ping must
    ''' run first.
    ''' </summary>
    Private m_AppSeparator As String
    Private m_CurUserName As String
    ''' <summary>
    ''' Kept with a trailing backslash so that appending "BlueSkyReports\Olap\" in LoadReportShares
    ''' forms a path prefix.
    ''' </summary>
    Private m_BlueSkyHome As String = ""

    Public Sub New(ByVal WebServiceURL As String, ByVal CurrentUserName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_WebServiceURL = WebServiceURL
        m_Status = False
        m_CurUserName = CurrentUserName

    End Sub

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

    ''' <summary>
    ''' Ping, home lookup and share loading run in this order because each step depends on the one
    ''' before it.
    ''' </summary>
    Private Sub OpenSharedWorkbooks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Return list of workbooks from the parameters sent
        Dim ws As LanreVexWebServices = Nothing
        Dim rtnVal As String = ""

        ws = New LanreVexWebServices()
        ws.Url = m_WebServiceURL
        ws.Timeout = GetWebServiceTimeoutMilliSeconds()

        'First test if the service is available(Should use GenCert)
        rtnVal = ws.Ping(GenCert("Ping"))
        Dim ping As New NorteVo.Parsers.Ping(rtnVal)
        If ping.ReturnType = NorteVo.Parsers.ReturnTypes.Err Then
            bsMessageBox("Server is currently not available", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
            ' Closing from Load leaves m_Status False and the tree empty.
            Me.Close()
            Exit Sub
        End If
        m_AppSeparator = ping.AppSeparator

        'Get the BlueSky Home
        rtnVal = ws.GetBlueSkyHomes(GenCert("GetBlueSkyHomes"))
        Dim bshome As New NorteVo.Parsers.GetBlueSkyHomes(rtnVal, m_AppSeparator)
        m_BlueSkyHome = bshome.BlueSkyHome
        ' With a home of C:\BS this gives C:\BS\; a home already ending in a backslash is left as
        ' it is.
        If m_BlueSkyHome(m_BlueSkyHome.Length - 1) <> "\" Then m_BlueSkyHome = m_BlueSkyHome & "\"

        'Get Shared Workbooks
        LoadReportShares(ws)

    End Sub

    ''' <summary>
    ''' Only the first selected node counts. It returns Nothing when the tree has no selection.
    ''' </summary>
    Private Function GetSelectedDirectoryNode() As TreeListNode
        Dim node As TreeListNode = Nothing

        If FilesTree.Selection IsNot Nothing AndAlso FilesTree.Selection.Count > 0 AndAlso FilesTree.Selection(0) IsNot Nothing Then

            node = FilesTree.Selection(0)

        End If

        Return node

    End Function

    Private Sub FilesTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilesTree.DoubleClick

        Dim treeNode As TreeListNode = GetSelectedDirectoryNode()
        Dim bsNode As BlueSkyDirectoryNode = Nothing
        ' Only file nodes carry a BlueSkyDirectoryNode in Tag. Root and group nodes have no Tag,
        ' so double-clicking them does nothing.
        If treeNode IsNot Nothing Then bsNode = treeNode.Tag

        If bsNode IsNot Nothing Then

            If bsNode.Type = NodeTypes.File Then
                m_SelectedValue = bsNode.FullPath
                m_Status = True
                Me.Close()
            End If
        End If

    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim treeNode As TreeListNode = GetSelectedDirectoryNode()
        Dim bsNode As BlueSkyDirectoryNode = Nothing
        If treeNode IsNot Nothing Then bsNode = treeNode.Tag

        ' Without this check, Open on a group node or with nothing selected would close with no
        ' path, so the user is warned and the dialog stays open.
        If bsNode IsNot Nothing AndAlso bsNode.Type = NodeTypes.File Then
            m_SelectedValue = bsNode.FullPath
        Else
            NorteVo.Globals.bsMessageBox("Please select a workbook file", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Exit Sub
        End If
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fetches the shares for m_CurUserName and adds nodes to FilesTree. It expects m_BlueSkyHome
    ''' to be set already.
    ''' </summary>
    Private Sub LoadReportShares(ByVal ws As LanreVexWebServices)

        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim ds As DataSet = Nothing
        Dim dFullPath As String = ""
        Dim metamap As BlueSkyDirectoryNode = Nothing
        Dim currtn As TreeListNode = Nothing
        Dim relativePath As String = ""
        Dim currentGroup As String = ""
        Dim group As String = ""
        Dim fi As FileInfo = Nothing
        Dim fname As String = ""
        Dim foldernode As TreeListNode = Nothing
        Dim groupnode As TreeListNode = Nothing
        Dim folders As SortedList = Nothing
        Dim sfolders() As String

        'Get the reports from database 
        ds = ws.GetOlapReportSharesBySharedWith(m_CurUserName, GenCert("GetOlapReportSharesBySharedWith"))

        'Get the distinct list of folders
        If ds IsNot Nothing AndAlso _
             ds.Tables.Count > 0 AndAlso ds.Tables(0).TableName = "OLAPREPORTSHARES" Then
            ' Only a first table named OLAPREPORTSHARES is read. Any other reply still yields the
            ' root node with no children.
            dt = ds.Tables(0)

            'Create folders list
            folders = New SortedList
            For Each dr In dt.Rows
                If IsDBNull(dr("LOCATION")) = False Then
                    dFullPath = dr("LOCATION")
                    If dFullPath.Trim <> "" Then
                        ' A LOCATION that appears in several rows is kept only once.
                        folders(dFullPath) = dFullPath
                    End If
                End If
            Next
        End If

        'Add the parent Shared Report Node
        foldernode = FilesTree.AppendNode(New Object() {"Shared Workbooks"}, Nothing)
        foldernode.StateImageIndex = 0
        foldernode.Expanded = True

        'Now loop and create nodes
        If folders IsNot Nothing AndAlso folders.Count > 0 Then
            ' SortedList hands back the locations in key order. That puts paths sharing a first
            ' folder next to each other, which the group check below relies on.
            For Each dFullPath In folders.Values
                ' Given home C:\BS\, the location C:\BS\BlueSkyReports\Olap\Sales\q1.xlsx loses
                ' its prefix and becomes Sales\q1.xlsx.
                relativePath = StringReplace(dFullPath, m_BlueSkyHome & "BlueSkyReports\Olap\", "", StringComparison.InvariantCultureIgnoreCase)
                sfolders = relativePath.Split("\"c)
                ' Splitting gives {"Sales","q1.xlsx"} with upper bound 1, so the file is kept. A
                ' file lying directly in the Olap folder has upper bound 0 and is skipped.
                If sfolders.GetUpperBound(0) > 0 Then
                    group = sfolders(0)
                    If group Is Nothing Then group = ""
                    If group.Trim <> "" Then
                        fi = New FileInfo(dFullPath)
                        fname = fi.Name
                        metamap = New BlueSkyDirectoryNode
                        metamap.FullPath = fi.FullName
                        metamap.Extension = fi.Extension
                        metamap.FileName = fname
                        ' For q1.xlsx the extension .xlsx is removed, so the node shows q1.
                        metamap.Name = fname.Replace(fi.Extension, "")
                        metamap.RelativePath = "\" & relativePath
                        metamap.Type = NodeTypes.File

                        ' A new group node starts whenever the first folder differs from the
                        ' previous one, ignoring case and surrounding spaces. Because currentGroup
                        ' starts empty, the first kept location always opens a group.
                        If currentGroup.ToUpper.Trim <> group.ToUpper.Trim Then
                            groupnode = FilesTree.AppendNode(New Object() {group}, foldernode)
                            groupnode.StateImageIndex = 0
                            groupnode.Expanded = False
                            currentGroup = group
                        End If

                        If groupnode IsNot Nothing Then
                            currtn = FilesTree.AppendNode(New Object() {metamap.Name}, groupnode)
                            currtn.StateImageIndex = 2
                            currtn.Expanded = False
                            ' The file's path data is stored in Tag, and both selection handlers
                            ' read it back from there.
                            currtn.Tag = metamap
                        End If
                    End If
                End If
            Next
        End If

        If foldernode IsNot Nothing Then
            foldernode.Expanded = True
            ' Lets the form repaint the finished tree before Load returns.
            Application.DoEvents()
        End If

    End Sub

End Class
