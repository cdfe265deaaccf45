' Loads the server's directory tree into the form's tree list and fills the grid with the focused
' folder's items, showing a busy indicator while it works. InitForm drives the first load. It
' shows the indicator and reads the start-in area from the default settings, so m_CurrentArea is
' set before LoadDirTree uses it. LoadDirTree then chooses a web service call by area, parses and
' deserializes the reply, builds the tree and binds the root folder's items. Later focus changes
' in the tree rebind the grid the same way. Both paths share m_DataTable and the grid binding, and
' call FilterViewForSecurity after each rebind.
Option Explicit On
Option Strict On
Imports System.Net.Mail
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns



Partial Public Class BlueSkyOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns nothing; its results are left in m_BSDirectory, DirTree, m_DataTable and the labels.
    ''' Any exception is caught here, reported to the user and traced, so it never reaches InitForm.
    ''' </summary>
    Private Sub LoadDirTree()
        Dim Dir As BlueSkyDirectory
        Dim ParseGetDirectoryTree As Parsers.GetDirectoryTree = Nothing
        Dim DirTreeXML As String
        Dim TempDirectoryName As String = ""
        Try
            If (ws Is Nothing) Then
                ws = New LanreVex.LanreVexWebServices
                ws.Url = m_WebServiceURL
                ws.Timeout = Globals.GetWebServiceTimeoutMilliSeconds()
            End If

            TempDirectoryName = System.AppDomain.CurrentDomain.BaseDirectory

            If Not (TempDirectoryName.Chars(TempDirectoryName.Length - 1) = "\"c) Then
                TempDirectoryName &= "\"c
            End If

            Globals.TraceLog("BSOSLoad", "In LoadDirTree, Calling GetDirectoryTree")
            ' The stopwatch spans only the service call chosen below, so the elapsed time shown in
            ' both labels excludes parsing and tree building.
            Dim sw As System.Diagnostics.Stopwatch = New Stopwatch()
            sw.Start()
            ' The area chooses the call. OlapReports and MSOfficeQueries pass the current user
            ' name. Application passes the path from BuildApplicationPath. Every other area passes
            ' its enum name and the compression flag. The first three send False in the second
            ' argument.
            If (m_CurrentArea = ServerAreas.OlapReports) Then
                DirTreeXML = ws.GetOlapReportsDirectoryTree(m_CurUserName, False, Globals.GenCert("GetOlapReportsDirectoryTree"))
            ElseIf m_CurrentArea = ServerAreas.MSOfficeQueries Then
                DirTreeXML = ws.GetMSOfficeQueriesDirectoryTree(m_CurUserName, False, Globals.GenCert("GetMSOfficeQueriesDirectoryTree"))
            ElseIf (m_CurrentArea = ServerAreas.Application) Then
                DirTreeXML = ws.sysGetDirectoryTree(BuildApplicationPath(), False, Globals.GenCert("sysGetDirectoryTree"))
            Else
                DirTreeXML = ws.GetDirectoryTree(m_CurrentArea.ToString(), m_UseCompression, Globals.GenCert("GetDirectoryTree"))
            End If
            sw.Stop()
            Globals.TraceLog("BSOSLoad", "Returned from: GetDirectoryTree: " & vbCrLf & DirTreeXML)
            Globals.TraceLog("BSOSLoad", "Last server access time: " & sw.ElapsedMilliseconds.ToString & " ms")
            Me.lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
            Me.lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"

            ' The parser checks the raw reply. Only an OK return type goes on to build the tree;
            ' any other result leaves the tree, grid and labels as they were, with no message
            ' shown.
            ParseGetDirectoryTree = New Parsers.GetDirectoryTree(DirTreeXML, m_AppSeparator)

            If (ParseGetDirectoryTree.ReturnType = Parsers.ReturnTypes.OK) Then
                Dir = New BlueSkyDirectory
                m_BSDirectory = Dir.DeserializeFromXMLText(ParseGetDirectoryTree.XMLString, m_UseCompression)
                If (Not m_BSDirectory Is Nothing) AndAlso (Not m_BSDirectory.Nodes Is Nothing) Then
                    Globals.TraceLog("BSOSLoad", (m_BSDirectory.Nodes.Count).ToString & " nodes returned")
                End If
                ' After the tree is filled, the first top-level node is treated as the root. Its
                ' Tag must hold a BlueSkyDirectoryNode, otherwise the DirectCast below throws and
                ' the Catch reports it.
                Dir.LoadTreeFromBSN(DirTree, m_BSDirectory, True, m_CurrentArea.ToString)
                If DirTree.Nodes.Count > 0 Then
                    Dim CurNode As TreeListNode = DirTree.Nodes(0)
                    CurNode.Expanded = True
                    ' On first load the grid shows the root folder's contents, matching what the
                    ' focus-change handler does for any other node.
                    m_DataTable = Dir.LoadDataTableFromBSN(DirectCast(CurNode.Tag, BlueSkyDirectoryNode), m_CurrentArea.ToString)
                    grd.DataSource = m_DataTable
                    GridView1.Focus()

                    ' Collapses doubled backslashes in the root's FullPath, for example "a\\b"
                    ' becomes "a\b". It runs after the data table was built from that node, so
                    ' only later readers of FullPath see the collapsed form.
                    If (InStr(DirectCast(CurNode.Tag, BlueSkyDirectoryNode).FullPath, "\\")) > 0 Then
                        DirectCast(CurNode.Tag, BlueSkyDirectoryNode).FullPath = DirectCast(CurNode.Tag, BlueSkyDirectoryNode).FullPath.Replace("\\", "\")
                    End If

                    ' These two row counts bracket FilterViewForSecurity, so the trace shows its
                    ' effect on m_DataTable.
                    If Not (m_DataTable Is Nothing) Then
                        Globals.TraceLog("BSOSLoad", m_DataTable.Rows.Count.ToString & " Items in DataTable before filtering for security")
                    End If

                    FilterViewForSecurity()

                    If Not (m_DataTable Is Nothing) Then
                        Globals.TraceLog("BSOSLoad", m_DataTable.Rows.Count.ToString & " Items in DataTable after filtering for security")
                    End If

                    Globals.TraceLog("BSOSLoad", "User Information: [" & m_CurUserId.ToString & "]  Name: " & m_CurUserName & "  -  SysAdmin = " & m_IsUserASysAdmin.ToString)
                    Me.lblCurrentPath.Text = DirectCast(CurNode.Tag, BlueSkyDirectoryNode).RelativePath
                End If
            End If
        Catch ex As Exception
            ' Hides the indicator before the modal message box, so it does not keep spinning
            ' behind the dialog.
            HideLoadingCircle()
            Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Globals.TraceLog("BSOSLoad", "EXCEPTION: " & ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Uses the first selected node rather than the event's node. Each focus change builds a fresh
    ''' table from that node's BlueSkyDirectoryNode, rebinds the grid, and reapplies the security
    ''' filter, because the filter must follow every rebind.
    ''' </summary>
    Private Sub DirTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles DirTree.FocusedNodeChanged
        Dim Dir As BlueSkyDirectory
        Dim node As TreeListNode = GetSelectedDirectoryNode()
        If Not node Is Nothing Then
            Dir = New BlueSkyDirectory

            m_DataTable = Dir.LoadDataTableFromBSN(DirectCast(node.Tag, BlueSkyDirectoryNode), m_CurrentArea.ToString)
            grd.DataSource = m_DataTable

            grd.Focus()

            FilterViewForSecurity()

            ' The directory label takes the value of the node's first column.
            Me.lblDirectoryName.Text = CType(node(0), String)

            If Not (node.Tag Is Nothing) AndAlso TypeOf (node.Tag) Is BlueSkyDirectoryNode Then
                Me.lblCurrentPath.Text = DirectCast(node.Tag, BlueSkyDirectoryNode).RelativePath
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns Nothing when the selection is missing, empty, or its first entry is Nothing, so
    ''' callers must check the result before using Tag.
    ''' </summary>
    Private Function GetSelectedDirectoryNode() As TreeListNode
        Dim node As TreeListNode = Nothing
        If (Not Me.DirTree.Selection Is Nothing) AndAlso Me.DirTree.Selection.Count > 0 AndAlso (Not Me.DirTree.Selection(0) Is Nothing) Then
            node = Me.DirTree.Selection(0)
        End If
        Return node
    End Function

    ''' <summary>
    ''' Where the loading circle goes: centred on the grid. Example: grid X=200, Width=400 and
    ''' circle Width=80 give 200 + 400/2 - 80/2 = 360.
    ''' </summary>
    Private Function LoadingCircleLocation() As Point
        Dim p As New Point
        p.X = CInt((Me.grd.Location.X + (Me.grd.Width / 2)) - (LoadingCircle.Width / 2))
        p.Y = CInt((Me.grd.Location.Y + (Me.grd.Height / 2)) - (LoadingCircle.Height / 2))
        ' Clamps the circle to the grid's top-left when it is larger than the grid. Example: grid
        ' X=200, Width=60, circle Width=80 gives 200+30-40=190, which is raised to 200.
        If p.X < Me.grd.Location.X Then p.X = Me.grd.Location.X
        If p.Y < Me.grd.Location.Y Then p.Y = Me.grd.Location.Y
        Return p
    End Function

    ''' <summary>
    ''' The circle is hidden and deactivated while it moves, then shown again. DoEvents lets the
    ''' form paint it before the caller starts blocking work such as the synchronous service call.
    ''' </summary>
    Private Sub ShowLoadingCircle()
        LoadingCircle.Visible = False
        LoadingCircle.Active = False
        LoadingCircle.Location = LoadingCircleLocation()
        LoadingCircle.Visible = True
        LoadingCircle.Active = True
        Application.DoEvents()
    End Sub

    Private Sub HideLoadingCircle()
        LoadingCircle.Visible = False
        LoadingCircle.Active = False
        ' Processes pending messages so the hidden circle is repainted away at once.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Only repositions a visible circle, so resizing the form never makes it appear.
    ''' </summary>
    Private Sub ShowLoadingCircleOnFormResize()
        If LoadingCircle.Visible = False Then
            Exit Sub
        End If
        LoadingCircle.Location = LoadingCircleLocation()
    End Sub

    Private Sub SetupListView()

    End Sub

    Private Sub InitForm()
        Dim ex As Exception
        Try
            ' m_InInitForm stays True for the whole initial load and is cleared in Finally
            ' whatever happens.
            Me.m_InInitForm = True
            Globals.TraceLog("BSOSLoad", "Local work: In InitForm")
            ShowLoadingCircle()
            ' Must run before LoadDirTree, because it sets m_CurrentArea, which decides the
            ' service call.
            SetupPersonalizedSettings()
            Globals.TraceLog("BSOSLoad", "Local work: In InitForm, done calling SetupPersonalizedSettings")
            Globals.TraceLog("BSOSLoad", "Local work: In InitForm, Calling LoadDirTree")
            LoadDirTree()
            Globals.TraceLog("BSOSLoad", "Returned from: In InitForm, Calling LoadDirTree")
        Catch ex
        Finally
            Me.m_InInitForm = False
            ' Runs even if LoadDirTree already hid the circle in its own Catch; hiding twice has
            ' no further effect.
            HideLoadingCircle()
        End Try
    End Sub

    Private Sub SetupPersonalizedSettings()
        Dim cfg As MyAppConfig = Nothing
        ' All three buttons start visible. Only a matched start-in value below can hide any of
        ' them.
        Me.btnNewFolder.Visible = True
        Me.btnDelete.Visible = True
        Me.btnFolderUp.Visible = True
        Try
            cfg = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            ' The saved start-in area applies only to Explorer and Open dialogs. For other dialog
            ' types, or an unset or unmatched value, m_CurrentArea keeps whatever it already held.
            If (Me.m_DialogType = DialogTypes.Explorer) Or (Me.m_DialogType = DialogTypes.Open) Then
                If Not (cfg.ConfigSettings.ExplorerStartIn Is Nothing) Then
                    Select Case cfg.ConfigSettings.ExplorerStartIn
                        Case "WORLD"
                            m_CurrentArea = ServerAreas.World
                            Me.btnNewFolder.Visible = True
                            Me.btnDelete.Visible = True
                            Me.btnFolderUp.Visible = True
                        Case "QUERY"
                            m_CurrentArea = ServerAreas.Queries
                            Me.btnNewFolder.Visible = True
                            Me.btnDelete.Visible = True
                            Me.btnFolderUp.Visible = True
                        ' PerformanceBooks hides New Folder, Delete and Folder Up.
                        Case "PERFORMANCEBOOKS"
                            m_CurrentArea = ServerAreas.PerformanceBooks
                            Me.btnNewFolder.Visible = False
                            Me.btnDelete.Visible = False
                            Me.btnFolderUp.Visible = False
                        Case "PERFORMANCEBOOKREPORTS"
                            If (Me.m_DialogType = DialogTypes.Open) Then
                                m_CurrentArea = ServerAreas.PerformanceBooks
                            End If
                            m_CurrentArea = ServerAreas.PerformanceBookReports
                            ' PerformanceBookReports keeps New Folder and Folder Up visible but
                            ' hides Delete.
                            Me.btnNewFolder.Visible = True
                            Me.btnFolderUp.Visible = True
                            Me.btnDelete.Visible = False
                        Case "REPORTS"
                            m_CurrentArea = ServerAreas.Reports
                            Me.btnNewFolder.Visible = True
                            Me.btnDelete.Visible = True
                            Me.btnFolderUp.Visible = True
                        Case "OLAPREPORTS"
                            m_CurrentArea = ServerAreas.OlapReports
                            Me.btnNewFolder.Visible = True
                            Me.btnDelete.Visible = True
                            Me.btnFolderUp.Visible = True
                        Case "MSOFFICEQUERIES"
                            m_CurrentArea = ServerAreas.MSOfficeQueries
                            Me.btnNewFolder.Visible = True
                            Me.btnDelete.Visible = True
                            Me.btnFolderUp.Visible = True
                        Case "APPLICATION"
                            m_CurrentArea = ServerAreas.Application
                            Me.btnNewFolder.Visible = True
                            Me.btnDelete.Visible = True
                            Me.btnFolderUp.Visible = True
                        Case "UPLOADEDFILES"
                            m_CurrentArea = ServerAreas.Files
                            If (Me.m_DialogType = DialogTypes.Open) Then
                                m_CurrentArea = ServerAreas.PerformanceBooks
                            End If
                            Me.btnNewFolder.Visible = True
                            Me.btnDelete.Visible = True
                            Me.btnFolderUp.Visible = True
                    End Select
                End If
            End If
        Catch ex As Exception
        Finally
            ' cfg is Nothing when its constructor failed, so this check guards Cleanup, which
            ' otherwise runs whether reading the settings succeeded or not.
            If Not cfg Is Nothing Then
                cfg.Cleanup()
                cfg = Nothing
            End If
        End Try
    End Sub

End Class
