' Handles keyboard and mouse actions on the file grid and the folder navigation controls of an
' open/save dialog built over a BlueSkyDirectoryNode tree. Grid keys are routed to the click,
' double-click, folder-up and delete handlers. Double-clicking a directory row moves DirTree focus
' to that folder, and double-clicking a file row fills the file name and runs the OK path. New
' folders are created through a web service method chosen by m_CurrentArea, then added to both the
' node model and DirTree. The shared flags m_IgnoreEnterKey, m_ItemJustDeleted and
' m_FolderJustAdded keep an Enter key that follows a delete or folder creation from opening the
' focused row.
Imports DevExpress.XtraGrid.Views
Imports System.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.Data
Imports System.Drawing.Design
Imports DevExpress.XtraEditors.Repository
Imports System.Windows.Forms
Imports System.Diagnostics
Imports NorteVo.BlueSkyBucket
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports NorteVo.Parsers

Partial Public Class BlueSkyOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Each key is tested on its own. The outer Catch discards any exception, so a failure in a
    ''' called handler shows no message unless that handler reports it itself.
    ''' </summary>
    Private Sub GridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridView1.KeyUp

        Dim evt As New System.EventArgs
        Try

            If e.KeyCode = Keys.Space Then
                GridView1_Click(sender, evt)
            End If

            If e.KeyCode = Keys.Enter Then
                If Not m_IgnoreEnterKey Then
                    ' A pending delete or folder-creation flag consumes exactly one Enter. Both
                    ' flags are cleared and the row is not opened, so the next Enter opens
                    ' normally.
                    If m_ItemJustDeleted Or m_FolderJustAdded Then
                        m_ItemJustDeleted = False
                        m_FolderJustAdded = False
                    Else
                        GridView1_DoubleClick(sender, evt)
                    End If
                End If
            End If

            If e.KeyCode = Keys.Left Then
                btnFolderUp_Click(sender, evt)
            End If

            If e.KeyCode = Keys.Delete Then
                Try
                    ' m_IgnoreEnterKey stays True for the whole delete, and Finally restores it
                    ' even when btnDelete_Click throws.
                    m_IgnoreEnterKey = True
                    btnDelete_Click(sender, evt)
                Catch ex As Exception
                    Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                Finally
                    m_IgnoreEnterKey = False
                End Try

            End If

        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' In Explorer mode, a double-click only delegates to the Open menu action. Otherwise the
    ''' focused row's BSDirNode decides the result, and a row whose BSDirNode is DBNull does
    ''' nothing.
    ''' </summary>
    Private Sub GridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.DoubleClick
        Dim BSDir As BlueSkyDirectoryNode
        Dim row As DataRow
        Dim msg As String = ""
        Dim TLN As TreeListNode = Nothing


        If m_DialogType = DialogTypes.Explorer Then
            OpenToolStripMenuItem_Click(sender, e)
            Return
        End If

        Try

            row = GridView1.GetDataRow(GridView1.FocusedRowHandle)

            ' If no data row matches the focused handle, the handler ends without a message.
            If row Is Nothing Then Return

            BSDir = Nothing
            msg = ""

            If Not IsDBNull(row("BSDirNode")) Then BSDir = row("BSDirNode")
            If Not IsDBNull(row("Name")) Then msg = CStr(row("Name"))

            If Not (BSDir Is Nothing) Then

                If BSDir.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    ' FindTreeListNode maps the model node back to its tree node, and navigation
                    ' happens only by moving tree focus. If no tree node matches, the double-click
                    ' has no effect.
                    TLN = FindTreeListNode(BSDir)
                    If TLN IsNot Nothing Then
                        DirTree.FocusedNode = TLN
                    End If

                End If

                If BSDir.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                    txtFileName.Text = BSDir.FileName
                    btnOK_Click(sender, e)
                End If

            End If


        Catch ex As Exception
            Globals.bsMessageBox(ex.Message & "[DblClick: Open]", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

    End Sub

    ''' <summary>
    ''' Opens a folder picker over the same m_BSDirectory, preselected with the current folder. If
    ''' the picker reports success, the chosen folder becomes the focused tree node and the label
    ''' text.
    ''' </summary>
    Private Sub btnGetFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetFolders.Click

        Dim Folder As BlueSkyDirectoryNode
        Dim TLN As TreeListNode = Nothing
        Dim PtLoc As New Point
        Dim NewPtLoc As New Point
        Dim form As New SelectFromDirectoryTree(m_BSDirectory, m_CurrentArea.ToString)


        TLN = GetSelectedDirectoryNode()
        If TLN IsNot Nothing Then
            form.SelectedNode = CType(TLN.Tag, BlueSkyDirectoryNode)
        End If

        PtLoc.X = lblDirectoryName.Location.X
        ' With the label at (10, 20) and 16 pixels tall, the picker opens at panel point (10, 38).
        ' That point is converted to screen coordinates so the picker drops just below the label.
        PtLoc.Y = lblDirectoryName.Location.Y + lblDirectoryName.Height + 2

        NewPtLoc = pnlHeader.PointToScreen(PtLoc)
        form.StartPosition = FormStartPosition.Manual
        form.Location = NewPtLoc
        form.ShowDialog()

        ' A false Status, such as a cancel, leaves navigation unchanged.
        If form.Status Then
            Folder = form.SelectedNode
            If Folder IsNot Nothing Then
                TLN = FindTreeListNode(Folder)
                If TLN IsNot Nothing Then
                    DirTree.FocusedNode = TLN
                    lblDirectoryName.Text = CStr(TLN.Item(0))
                End If
            End If
        End If

        form.Dispose()

    End Sub
    Private Sub lblDirectoryName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDirectoryName.Click

        btnGetFolders_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Also reached by the Left arrow in the grid. At a root node ParentNode is Nothing, so nothing
    ''' happens.
    ''' </summary>
    Private Sub btnFolderUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolderUp.Click
        Dim SelectedNode As TreeListNode
        SelectedNode = GetSelectedDirectoryNode()
        If SelectedNode IsNot Nothing Then
            If SelectedNode.ParentNode IsNot Nothing Then
                DirTree.FocusedNode = SelectedNode.ParentNode
            End If
        End If
    End Sub

    Private Sub btnNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFolder.Click
        ' Folder creation is disabled in the PerformanceBooks area.
        If m_CurrentArea = ServerAreas.PerformanceBooks Then
            Return
        End If

        Try
            ' The outer Finally resets this flag on every exit, including the early return for an
            ' invalid name.
            m_IgnoreEnterKey = True
            Dim ENFN As New EnterFolderName
            Dim FolderName As String = ""
            Dim basePath As String = ""

            ENFN.ShowDialog()

            If ENFN.Status Then

                FolderName = ENFN.SelectedFolderName
                If FolderName Is Nothing Then FolderName = ""
                ' Names that are Nothing or only whitespace are rejected before any server call.
                ' Other names are sent exactly as entered, without trimming.
                If FolderName.Trim = "" Then
                    Globals.bsMessageBox("Invalid folder name", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")

                    m_IgnoreEnterKey = False
                    Return
                End If


                Dim RetStr As String
                Dim CF As CreateFolder

                Dim TLN As TreeListNode

                TLN = GetSelectedDirectoryNode()
                If TLN IsNot Nothing Then

                    Dim BSDir2 As BlueSkyDirectoryNode
                    Dim RelativePath As String = ""

                    Try
                        Dim oldBase As String
                        Dim oldPath As String = ""
                        Dim newPath As String = ""
                        Dim NewBSDir As BlueSkyDirectoryNode
                        Dim NewTLN As TreeListNode


                        ' basePath is the full path of the first root node, and stripping it gives
                        ' the path relative to the area. For example, base R:\Root and selected
                        ' R:\Root\Sub give RelativePath \Sub.
                        basePath = CType(DirTree.Nodes(0).Tag, BlueSkyDirectoryNode).FullPath
                        BSDir2 = CType(TLN.Tag, BlueSkyDirectoryNode)

                        RelativePath = BSDir2.FullPath.Replace(basePath, "")

                        ' oldBase keeps the unaltered path for the later tree lookup. oldPath gets
                        ' a trailing backslash so that R:\Root\Sub plus New becomes
                        ' R:\Root\Sub\New.
                        oldBase = BSDir2.FullPath
                        oldPath = BSDir2.FullPath

                        If oldPath.Chars(oldPath.Length - 1) <> "\" Then
                            oldPath = oldPath & "\"
                        End If

                        newPath = oldPath & FolderName

                        ' The service proxy is created once, on first use, and reused by later
                        ' calls.
                        If ws Is Nothing Then
                            ws = New LanreVex.LanreVexWebServices
                            ws.Url = Me.m_WebServiceURL
                            ws.Timeout = Globals.GetWebServiceTimeoutMilliSeconds()
                        End If

                        ShowLoadingCircle()

                        Dim sw As Stopwatch = New Stopwatch
                        sw.Start()
                        ' The OLAP and Office query areas send the user name and relative path.
                        ' Application sends the absolute oldPath, and any other area sends its own
                        ' name and the relative path. Each call carries a GenCert value keyed by
                        ' the service method name.
                        If m_CurrentArea = ServerAreas.OlapReports Then

                            RetStr = ws.CreateFolderInOlapReports(m_CurUserName, RelativePath, FolderName, Globals.GenCert("CreateFolderInOlapReports"))

                        ElseIf m_CurrentArea = ServerAreas.MSOfficeQueries Then

                            RetStr = ws.CreateFolderInMSOfficeQueries(m_CurUserName, RelativePath, FolderName, Globals.GenCert("CreateFolderInMSOfficeQueries"))

                        ElseIf m_CurrentArea = ServerAreas.Application Then
                            RetStr = ws.sysCreateFolder(oldPath, FolderName, Globals.GenCert("sysCreateFolder"))
                        Else

                            RetStr = ws.CreateFolder(m_CurrentArea.ToString, RelativePath, FolderName, Globals.GenCert("CreateFolder"))

                        End If
                        sw.Stop()
                        ' HideLoadingCircle also runs in Finally, so the indicator is hidden even
                        ' if the call throws.
                        HideLoadingCircle()

                        lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"
                        lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString & " ms"

                        ' CreateFolder parses the server reply using m_AppSeparator. Only
                        ' ReturnType OK changes the local tree.
                        CF = New CreateFolder(RetStr, m_AppSeparator)

                        If CF.ReturnType = ReturnTypes.OK Then

                            ' When the parent's tree node is found, the new folder is added
                            ' locally without a server reload. Otherwise LoadDirTree rebuilds the
                            ' tree and the new path is looked up there.
                            TLN = FindTreeListNode(oldBase)
                            If TLN IsNot Nothing Then
                                NewTLN = DirTree.AppendNode(New Object() {FolderName}, TLN)

                                NewBSDir = New BlueSkyDirectoryNode
                                NewBSDir.Name = FolderName
                                NewBSDir.FullPath = newPath
                                NewBSDir.DateStamp = Now
                                NewBSDir.Extension = ""
                                NewBSDir.Type = BlueSkyDirectoryNode.NodeTypes.Directory
                                ' Derived the same way as RelativePath above, so R:\Root\Sub\New
                                ' becomes \Sub\New.
                                NewBSDir.RelativePath = newPath.Replace(basePath, "")
                                NewBSDir.FileName = FolderName
                                BSDir2.Nodes.Add(NewBSDir)

                                NewTLN.Tag = NewBSDir
                                NewTLN.StateImageIndex = 0


                                DirTree.FocusedNode = NewTLN

                            Else
                                LoadDirTree()

                                NewTLN = FindTreeListNode(newPath)
                                If NewTLN IsNot Nothing Then
                                    DirTree.FocusedNode = NewTLN
                                End If
                            End If

                            ' Makes the next Enter in the grid get swallowed instead of opening
                            ' the newly focused folder's row.
                            m_FolderJustAdded = True

                        Else
                            Globals.bsMessageBox(CF.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                        End If
                    Catch ex As Exception
                        Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                    Finally
                        HideLoadingCircle()
                    End Try

                End If

            End If

        Catch ex As Exception

            Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")

        Finally

            m_IgnoreEnterKey = False

        End Try


    End Sub


End Class
