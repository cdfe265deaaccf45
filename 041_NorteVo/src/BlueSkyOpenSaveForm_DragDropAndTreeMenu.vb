' Lets users move server objects by dragging rows from the files grid onto the folder tree, delete
' folders from the tree's context menu, hide file rows they may not access, pick files from the
' shared tree, and set the tab captions for each server area. A drag starts in
' GridView1_MouseMove, is accepted or refused in DirTree_DragEnter, and is carried out in
' DirTree_DragDrop. The drop handler first asks the server for the object's id from its path, then
' asks it to move the object, then reloads the tree. m_CurrentArea decides which server calls run
' and turns most of these features off for PerformanceBooks. The ws object is created on first use
' and then reused by both server-calling handlers, and GetSelectedShareFile leaves the chosen path
' in the form's m_ fields.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports NorteVo.BlueSkyUserRightsService
Imports Microsoft.Win32
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid.Views
Imports NorteVo.FileSystemService

Partial Public Class BlueSkyOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' This routine will handle the beginning of an fies drag from the files grid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub GridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseMove

        ' Drags from the grid can start only in an Explorer dialog; for any other dialog type
        ' mouse moves are ignored here.
        If (Not m_DialogType = DialogTypes.Explorer) Then
            Return
        End If

        Dim view As GridView
        view = CType(sender, GridView)
        ' downHitInfo holds the hit point of an earlier press. It is cleared once a drag starts,
        ' so later moves while the same button is held do not start a second drag.
        If (e.Button = MouseButtons.Left) And (Not (Me.downHitInfo Is Nothing)) Then
            ' Determine whether the mouse has moved from the point 
            ' where the left mouse button was pressed. If it has, 
            ' begin dragging.
            Dim dragSize As Size = SystemInformation.DragSize
            ' Builds the system drag rectangle centred on the press point. For example, with a 4x4
            ' DragSize and a press at (100,50) the rectangle starts at (98,48) and covers x 98 to
            ' 101 and y 48 to 51. A move to (103,50) falls outside it and starts the drag, while
            ' small jitter inside it does not.
            Dim dragRect As New Rectangle(New Point(CInt(downHitInfo.HitPoint.X - dragSize.Width / 2), _
                CInt(downHitInfo.HitPoint.Y - dragSize.Height / 2)), dragSize)
            If Not dragRect.Contains(New Point(e.X, e.Y)) Then
                ' Begin the drag.         
                Dim dataRow As System.Data.DataRow = view.GetDataRow(downHitInfo.RowHandle)
                Dim bsd As BlueSkyDirectoryNode
                bsd = Nothing
                If (Not dataRow Is Nothing) Then
                    bsd = Nothing
                    ' The BSDirNode column can hold DBNull, which cannot be cast to a node, so
                    ' such rows leave bsd as Nothing and no drag starts.
                    If (Not IsDBNull(dataRow("BSDirNode"))) Then
                        bsd = CType(dataRow("BSDirNode"), BlueSkyDirectoryNode)
                    End If
                End If
                If (Not bsd Is Nothing) Then
                    ' Records the folder selected when the drag starts; this handler only stores
                    ' it.
                    m_DragFromNode = GetSelectedDirectoryNode()
                    ' PerformanceBooks and PerformanceBookReports never start a drag. The tree
                    ' handlers also refuse PerformanceBooks drops.
                    If (Not (m_CurrentArea = ServerAreas.PerformanceBooks) And (Not m_CurrentArea = ServerAreas.PerformanceBookReports)) Then
                        view.GridControl.DoDragDrop(bsd, DragDropEffects.Move)
                        downHitInfo = Nothing
                        ' Marking the mouse event handled keeps the grid from also acting on this
                        ' move once the drag has run.
                        DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Handled = True
                    End If

                End If
            End If
        End If
    End Sub


    Private Sub DirTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DirTree.DragDrop

        Dim treeView As TreeList = Me.DirTree
        Dim Pt As Point = New Point(e.X, e.Y)
        ' Drag event coordinates are in screen space, and CalcHitInfo expects tree client
        ' coordinates, so the point is converted first.
        Dim targetPoint As Point = treeView.PointToClient(Pt)
        Dim hitInfo As TreeListHitInfo = DirTree.CalcHitInfo(targetPoint)
        ' This object serves only as the holder of ExtractFileName below.
        Dim bsd As New BlueSkyDirectory()
        Dim sw As Stopwatch
        sw = Nothing

        Dim NewDir, sourceFileName, fileName As String
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Checked again here as well as in DragEnter, so a drop in the PerformanceBooks area never
        ' reaches the server.
        If (m_CurrentArea = ServerAreas.PerformanceBooks) Then Return

        Try

            Dim format As String() = e.Data.GetFormats(True)

            ' GetFormats(True) also lists converted formats, but only the first entry is checked.
            ' Passing an object to DoDragDrop stores it under its type's full name, so a grid drag
            ' shows up here as "NorteVo.BlueSkyDirectoryNode".
            If (format(0) = "NorteVo.BlueSkyDirectoryNode") Then

                ' A drop on empty tree space gives no node, so nothing happens.
                tn = hitInfo.Node
                If (Not tn Is Nothing) Then

                    Dim sourceBSD As BlueSkyDirectoryNode

                    sourceBSD = CType(e.Data.GetData("NorteVo.BlueSkyDirectoryNode"), BlueSkyDirectoryNode)
                    ' The destination path is the target folder's path plus the dragged object's
                    ' file name. For example, "Home\A\rep" dropped on folder "Home\B" gives
                    ' "Home\B\rep".
                    fileName = bsd.ExtractFileName(sourceBSD.FullPath)
                    sourceFileName = sourceBSD.FullPath

                    NewDir = (CType(tn.Tag, BlueSkyDirectoryNode)).FullPath
                    ' Adds a backslash only when one is missing, so folders stored with or without
                    ' a trailing separator both give a single separator.
                    If (Not NewDir.Chars(NewDir.Length - 1) = "\") Then
                        NewDir = NewDir & "\"
                    End If
                    NewDir = NewDir & fileName

                    ' The comparison ignores case. Dropping an object on the folder that already
                    ' holds it gives the same path, so no server call is made.
                    If (Not sourceFileName.ToUpper = NewDir.ToUpper) Then
                        ' The web service object is built on first use with the configured URL and
                        ' timeout, and later calls in this form reuse it.
                        If (ws Is Nothing) Then
                            ws = New LanreVex.LanreVexWebServices()
                            ws.Url = m_WebServiceURL
                            ws.Timeout = Globals.GetWebServiceTimeoutMilliSeconds
                        End If
                        ' Each area block below follows the same steps: look up the id from the
                        ' path, parse the reply, move, parse the move reply, then reload. The area
                        ' tests are separate Ifs, but m_CurrentArea can match only one of them.
                        ' Areas without a block, such as Files or Reports, do nothing after the
                        ' path check.
                        If (m_CurrentArea = ServerAreas.World) Then

                            Dim id As String
                            ShowLoadingCircle()
                            ' The stopwatch times the server round trip, and the elapsed
                            ' milliseconds are shown in both status labels on either branch.
                            sw = New Stopwatch()
                            sw.Start()

                            ' The server returns text; GetObjectIdFromPath splits it with
                            ' m_AppSeparator into a return type, an id and an error message.
                            id = ws.GetWorldIdFromPath(sourceFileName, Globals.GenCert("GetWorldIdFromPath"))
                            Dim gp As New Parsers.GetObjectIdFromPath(id, m_AppSeparator)

                            If (gp.ReturnType = Parsers.ReturnTypes.OK) Then

                                ' id is reused to hold the move reply, which MoveObject parses the
                                ' same way.
                                id = ws.MoveWorld(gp.ID, sourceFileName, NewDir, Globals.GenCert("MoveWorld"))

                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                ' DoEvents lets the labels repaint and the spinner disappear
                                ' before a message box or the tree reload blocks the UI thread.
                                System.Windows.Forms.Application.DoEvents()

                                Dim ds As New Parsers.MoveObject(id, m_AppSeparator)
                                If (ds.ReturnType = Parsers.ReturnTypes.ERROR) Then
                                    Globals.bsMessageBox(ds.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                End If
                                ' The tree is reloaded even when the move reply is an error, so it
                                ' shows what the server now holds.
                                LoadDirTree()    'reload tree
                                Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                                newNode = FindTreeListNode(sourceFileName)
                                DirTree.SetFocusedNode(newNode)
                            Else
                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                System.Windows.Forms.Application.DoEvents()
                                Globals.bsMessageBox(gp.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If
                        ' Same sequence as the World block, using the query lookup and move calls.
                        If (m_CurrentArea = ServerAreas.Queries) Then

                            Dim id As String
                            ShowLoadingCircle()
                            sw = New Stopwatch()
                            sw.Start()

                            id = ws.GetQueryIdFromPath(sourceFileName, Globals.GenCert("GetQueryIdFromPath"))
                            Dim gp As New Parsers.GetObjectIdFromPath(id, m_AppSeparator)

                            If (gp.ReturnType = Parsers.ReturnTypes.OK) Then

                                id = ws.MoveQuery(gp.ID, sourceFileName, NewDir, Globals.GenCert("MoveQuery"))

                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                System.Windows.Forms.Application.DoEvents()


                                Dim ds As New Parsers.MoveObject(id, m_AppSeparator)
                                If (ds.ReturnType = Parsers.ReturnTypes.ERROR) Then
                                    Globals.bsMessageBox(ds.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                End If

                                LoadDirTree()    'reload tree
                                Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                                newNode = FindTreeListNode(sourceFileName)
                                DirTree.SetFocusedNode(newNode)

                            Else
                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                System.Windows.Forms.Application.DoEvents()

                                Globals.bsMessageBox(gp.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If
                        ' Same sequence, but the move call also passes m_CurUserName.
                        If (m_CurrentArea = ServerAreas.OlapReports) Then

                            Dim id As String
                            ShowLoadingCircle()
                            sw = New Stopwatch()
                            sw.Start()

                            id = ws.GetOlapReportIdFromPath(sourceFileName, Globals.GenCert("GetOlapReportIdFromPath"))
                            Dim gp As New Parsers.GetObjectIdFromPath(id, m_AppSeparator)

                            If (gp.ReturnType = Parsers.ReturnTypes.OK) Then

                                id = ws.MoveOlapReport(gp.ID, m_CurUserName, sourceFileName, NewDir, Globals.GenCert("MoveOlapReport"))

                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                System.Windows.Forms.Application.DoEvents()


                                Dim ds As New Parsers.MoveObject(id, m_AppSeparator)
                                If (ds.ReturnType = Parsers.ReturnTypes.ERROR) Then
                                    Globals.bsMessageBox(ds.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                End If

                                LoadDirTree()    'reload tree
                                Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                                newNode = FindTreeListNode(sourceFileName)
                                DirTree.SetFocusedNode(newNode)

                            Else
                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                System.Windows.Forms.Application.DoEvents()

                                Globals.bsMessageBox(gp.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If
                        ' MSOfficeQueries objects are handled through the dataset lookup and move
                        ' calls.
                        If (m_CurrentArea = ServerAreas.MSOfficeQueries) Then

                            Dim id As String
                            ShowLoadingCircle()
                            sw = New Stopwatch()
                            sw.Start()

                            id = ws.GetDatasetIdFromPath(sourceFileName, Globals.GenCert("GetDatasetIdFromPath"))
                            Dim gp As New Parsers.GetObjectIdFromPath(id, m_AppSeparator)

                            If (gp.ReturnType = Parsers.ReturnTypes.OK) Then

                                id = ws.MoveDataset(gp.ID, sourceFileName, NewDir, Globals.GenCert("MoveDataset"))

                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                System.Windows.Forms.Application.DoEvents()


                                Dim ds As New Parsers.MoveObject(id, m_AppSeparator)
                                If (ds.ReturnType = Parsers.ReturnTypes.ERROR) Then
                                    Globals.bsMessageBox(ds.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                End If

                                LoadDirTree()    'reload tree
                                Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                                newNode = FindTreeListNode(sourceFileName)
                                DirTree.SetFocusedNode(newNode)

                            Else
                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                System.Windows.Forms.Application.DoEvents()

                                Globals.bsMessageBox(gp.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If
                        ' Application documents are moved with m_ApplicationName passed alongside
                        ' the paths.
                        If (m_CurrentArea = ServerAreas.Application) Then

                            Dim id As String
                            ShowLoadingCircle()
                            sw = New Stopwatch()
                            sw.Start()

                            id = ws.GetApplicationDocIdFromPath(sourceFileName, Globals.GenCert("GetApplicationDocIdFromPath"))
                            Dim gp As New Parsers.GetObjectIdFromPath(id, m_AppSeparator)

                            If (gp.ReturnType = Parsers.ReturnTypes.OK) Then

                                id = ws.MoveApplicationDoc(gp.ID, m_ApplicationName, sourceFileName, NewDir, Globals.GenCert("MoveApplicationDoc"))

                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                System.Windows.Forms.Application.DoEvents()


                                Dim ds As New Parsers.MoveObject(id, m_AppSeparator)
                                If (ds.ReturnType = Parsers.ReturnTypes.ERROR) Then
                                    Globals.bsMessageBox(ds.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                End If

                                LoadDirTree()    'reload tree
                                Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                                newNode = FindTreeListNode(sourceFileName)
                                DirTree.SetFocusedNode(newNode)

                            Else
                                sw.Stop()
                                HideLoadingCircle()
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                                System.Windows.Forms.Application.DoEvents()

                                Globals.bsMessageBox(gp.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            ' The spinner is hidden here and again in Finally, so HideLoadingCircle runs on every
            ' exit path, including paths that already hid it.
            HideLoadingCircle()
            Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            HideLoadingCircle()
        End Try

    End Sub

    ''' <summary>
    ''' Accepts only drags whose first format is the grid's node type name. Setting None shows the
    ''' no-drop cursor, and WinForms then raises no DragDrop for that target.
    ''' </summary>
    Private Sub DirTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DirTree.DragEnter

        ' Returning early leaves e.Effect at its default, so the tree refuses every drag in the
        ' PerformanceBooks area.
        If (m_CurrentArea = ServerAreas.PerformanceBooks) Then Return
        Dim format As String() = e.Data.GetFormats(True)
        If (format(0) = "NorteVo.BlueSkyDirectoryNode") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' The tree's context menu is suppressed entirely in the PerformanceBooks area.
    ''' </summary>
    Private Sub TreeMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TreeMenu.Opening
        If (m_CurrentArea = ServerAreas.PerformanceBooks) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The menu item reuses the New Folder button's handler, passing its own sender and arguments
    ''' through.
    ''' </summary>
    Private Sub NewFolderToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFolderToolStripMenuItem1.Click
        btnNewFolder_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Deletes the selected folder on the server and then reloads the tree. Root nodes (level 0)
    ''' and file nodes are ignored.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click
        Dim tnTarget, tn2 As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim bsd As BlueSkyDirectoryNode
        tnTarget = Nothing : tn2 = Nothing
        Dim newDir As String
        newDir = ""
        Dim sw As Stopwatch = Nothing
        tnTarget = GetSelectedDirectoryNode()
        If (tnTarget Is Nothing) Then Return
        If (tnTarget.Level = 0) Then Return
        bsd = CType(tnTarget.Tag, BlueSkyDirectoryNode)
        If (bsd.Type = BlueSkyDirectoryNode.NodeTypes.Directory) Then

            Dim rc As String

            Try

                ' The parent's path is read before the request. It is used to refocus the parent
                ' after the reload, and the Application area's call needs it.
                tn2 = tnTarget.ParentNode
                If (Not tn2 Is Nothing) Then
                    If (Not tn2.Tag Is Nothing) Then
                        newDir = (CType(tn2.Tag, BlueSkyDirectoryNode)).FullPath
                    End If
                End If

                If (ws Is Nothing) Then
                    ws = New LanreVex.LanreVexWebServices()
                    ws.Url = m_WebServiceURL
                    ws.Timeout = Globals.GetWebServiceTimeoutMilliSeconds
                End If
                ShowLoadingCircle()
                sw = New Stopwatch()
                sw.Start()

                ' The server call depends on the area. OlapReports and MSOfficeQueries pass the
                ' user name with the relative path. Application passes the parent path and the
                ' folder name. Every other area passes the enum member's name, for example
                ' "Queries", with the relative path.
                If (m_CurrentArea = ServerAreas.OlapReports) Then
                    rc = ws.RemoveFolderInOlapReports(m_CurUserName, bsd.RelativePath, Globals.GenCert("RemoveFolderInOlapReports"))
                Else
                    If (m_CurrentArea = ServerAreas.MSOfficeQueries) Then
                        rc = ws.RemoveFolderInMSOfficeQueries(m_CurUserName, bsd.RelativePath, Globals.GenCert("RemoveFolderInMSOfficeQueries"))
                    Else
                        If (m_CurrentArea = ServerAreas.Application) Then
                            rc = ws.sysRemoveFolder(newDir, bsd.Name, Globals.GenCert("sysRemoveFolder"))
                        Else
                            rc = ws.RemoveFolder(m_CurrentArea.ToString, bsd.RelativePath, Globals.GenCert("RemoveFolder"))
                        End If
                    End If
                End If

                sw.Stop()
                HideLoadingCircle()
                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"

                ' The reply is parsed with m_AppSeparator. On ERROR the message is shown and the
                ' method returns, but Finally still hides the spinner.
                Dim ds As New Parsers.DeleteFolder(rc, m_AppSeparator)

                If (ds.ReturnType = Parsers.ReturnTypes.ERROR) Then
                    Globals.bsMessageBox(ds.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                    Return
                End If

                ' Only an OK reply reloads the tree; any other return type does nothing further.
                If (ds.ReturnType = Parsers.ReturnTypes.OK) Then
                    LoadDirTree()    'reload tree
                    ' newDir stays empty when the parent node has no Tag, and in that case no node
                    ' is refocused.
                    If (newDir Is Nothing) Then newDir = ""
                    If (Not newDir.Trim = "") Then
                        Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                        newNode = FindTreeListNode(newDir)
                        DirTree.SetFocusedNode(newNode)
                    End If
                End If

            Catch ex As Exception
                Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Finally
                ' sw is Nothing if an exception came before it was created, and still running if
                ' one came before the normal Stop.
                If (Not sw Is Nothing) Then sw.Stop()
                HideLoadingCircle()
            End Try

        End If

    End Sub

#Region "Share Routines"
    ''' <summary>
    ''' Removes file rows from m_DataTable that the current user may not open, judged by the access
    ''' list for the current area. Lookups use the upper-cased full path, and Item returning Nothing
    ''' means no access. Directory rows stay. System administrators skip the filter. An area whose
    ''' list is Nothing, or any area other than World, Queries and PerformanceBooks, removes
    ''' nothing.
    ''' </summary>
    Private Sub FilterViewForSecurity()

        Dim bsd As BlueSkyDirectoryNode = Nothing
        Dim lst As New ArrayList
        Dim safePath As String = ""

        Dim dataRow As System.Data.DataRow
        dataRow = Nothing

        If (m_IsUserASysAdmin = True) Then Return
        Try

            If (Not m_DataTable Is Nothing) Then
                For Each dataRow In m_DataTable.Rows
                    If (Not dataRow Is Nothing) Then
                        bsd = Nothing
                        If (Not IsDBNull(dataRow("BSDirNode"))) Then
                            bsd = CType(dataRow("BSDirNode"), BlueSkyDirectoryNode)
                        End If
                    End If
                    If (Not bsd Is Nothing) AndAlso (bsd.Type = BlueSkyDirectoryNode.NodeTypes.File) Then

                        Select Case m_CurrentArea

                            Case ServerAreas.World
                                If Not (m_WorldsDesignerCanAccess Is Nothing) Then
                                    If (m_WorldsDesignerCanAccess.Item(bsd.FullPath.ToUpper) Is Nothing) Then
                                        lst.Add(dataRow)
                                    End If
                                End If

                            Case ServerAreas.Queries
                                If Not (m_QueriesDesignerCanAccess Is Nothing) Then
                                    If (m_QueriesDesignerCanAccess.Item(bsd.FullPath.ToUpper) Is Nothing) Then
                                        lst.Add(dataRow)
                                    End If
                                End If

                            ' Keys in the PerformanceBooks list end with a backslash, so the path
                            ' is normalised first. For example, "Sales\Q1" is looked up as
                            ' "SALES\Q1\".
                            Case ServerAreas.PerformanceBooks
                                safePath = bsd.FullPath
                                If Not (safePath.Chars(safePath.Length - 1) = "\") Then
                                    safePath = safePath & "\"
                                End If
                                If Not (m_PerformanceBooksDesignerCanAccess Is Nothing) Then
                                    If (m_PerformanceBooksDesignerCanAccess.Item(safePath.ToUpper) Is Nothing) Then
                                        lst.Add(dataRow)
                                    End If
                                End If
                            Case Else

                        End Select

                    End If
                Next
            End If

            ' Rows are removed after the scan because removing rows from the collection being
            ' enumerated would invalidate the For Each.
            If (lst.Count > 0) Then
                For Each dataRow In lst
                    m_DataTable.Rows.Remove(dataRow)
                Next
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' A double-click picks the shared file and closes the form; a focus change only records the
    ''' pick.
    ''' </summary>
    Private Sub FilesTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilesTree.DoubleClick
        GetSelectedShareFile(True)
    End Sub
    Private Sub FilesTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles FilesTree.FocusedNodeChanged
        GetSelectedShareFile(False)
    End Sub
    ''' <summary>
    ''' Records the selected shared-tree file in the form's path fields and, when CloseFlag is True,
    ''' closes the form. Folder nodes and empty selections change nothing.
    ''' </summary>
    Private Sub GetSelectedShareFile(ByVal CloseFlag As Boolean)

        Dim level As Integer = 0
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSharedSelectedDirectoryNode()
        If (tn Is Nothing) Then Return
        Dim bsd As BlueSkyDirectoryNode
        bsd = CType(tn.Tag, BlueSkyDirectoryNode)
        If (bsd Is Nothing) Then Return
        If (bsd.Type = BlueSkyDirectoryNode.NodeTypes.File) Then

            m_FullPath = bsd.FullPath
            txtFileName.Text = System.IO.Path.GetFileName(m_FullPath)

            Try

                Dim fi As New FileInfo(m_FullPath)
                m_FileName = fi.Name
                m_Directory = fi.DirectoryName
                ' Replace removes m_BlueSkyHome wherever it occurs. With home "D:\BS" and file
                ' "D:\BS\Team\a.txt", the relative path is "\Team" and the relative path with the
                ' file name is "\Team\a.txt".
                m_RelativePath = fi.DirectoryName.Replace(m_BlueSkyHome, "")
                m_RelativePathWithFileName = m_FullPath.Replace(m_BlueSkyHome, "")
                m_FileNameNoExtension = System.IO.Path.GetFileNameWithoutExtension(m_FullPath)

            Catch ex As Exception
            End Try

            ' The status and the shared-area flag are set even when FileInfo throws. In that case
            ' the fields not yet assigned keep their earlier values.
            m_Status = True
            m_MyOrSharedArea = MyOrSharedAreas.SharedObjects

            If (CloseFlag = True) Then
                Me.Close()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Returns the first selected node of the shared tree, or Nothing when the selection is missing
    ''' or empty.
    ''' </summary>
    Private Function GetSharedSelectedDirectoryNode() As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If Not (Me.FilesTree.Selection Is Nothing) Then
            If (FilesTree.Selection.Count > 0) Then
                If Not (Me.FilesTree.Selection(0) Is Nothing) Then
                    tn = Me.FilesTree.Selection(0)
                End If
            End If
        End If
        Return tn

    End Function

#End Region

#Region "Configure Routines"

    ''' <summary>
    ''' Sets the captions of the two tabs for the current area. MSOfficeQueries and OlapReports also
    ''' swap the shared tree's state icons, and the other areas keep the image list already set.
    ''' Unknown areas fall back to the Files captions.
    ''' </summary>
    Private Sub ConfigureTabNames()

        Try

            Select Case m_CurrentArea
                Case ServerAreas.Files
                    ObjectsTab.Text = "My Files"
                    SharedTab.Text = "Files shared with me"
                Case ServerAreas.MSOfficeQueries
                    ObjectsTab.Text = "My Queries"
                    SharedTab.Text = "Queries shared with me"
                    FilesTree.StateImageList = ExcelAddInDatasetImageList
                Case ServerAreas.OlapReports
                    ObjectsTab.Text = "My Workbooks"
                    SharedTab.Text = "Workbooks shared with me"
                    FilesTree.StateImageList = WorkbookImageList
                Case ServerAreas.PerformanceBookReports
                    ObjectsTab.Text = "My Performance Book reports"
                    SharedTab.Text = "Performance Book reports shared with me"
                Case ServerAreas.PerformanceBooks
                    ObjectsTab.Text = "My Performance Books"
                    SharedTab.Text = "Performance Books shared with me"
                Case ServerAreas.Queries
                    ObjectsTab.Text = "My Queries"
                    SharedTab.Text = "Queries shared with me"
                Case ServerAreas.Reports
                    ObjectsTab.Text = "My Reports"
                    SharedTab.Text = "Reports shared with me"
                Case ServerAreas.World
                    ObjectsTab.Text = "My Worlds"
                    SharedTab.Text = "Worlds shared with me"
                Case Else
                    ObjectsTab.Text = "My Files"
                    SharedTab.Text = "Files shared with me"
            End Select

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
