''' <summary>
''' Presents a folder tree and file list so the user can pick a file to open, or a name to save
''' under, or browse in an Explorer mode that can also raise the OpenFile and DeleteFile events. The
''' constructor stores the working root, the mode, the search pattern and the default extension.
''' Load lays out the form for the mode and calls LoadDirTree, which builds BlueSkyDirectoryNode
''' objects and fills DirTree and objListView from them. Each tree node and list item carries its
''' BlueSkyDirectoryNode in Tag, and every handler reads paths from there; the selected tree node is
''' the current folder even when the tree is hidden. btnOK_Click composes the chosen full path,
''' fills the result properties and sets Status to True before closing, so callers should read
''' FullPath, FileName and the related properties only when Status is True.
''' </summary>
Public Class LocalOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Root folder scanned by LoadDirTree; every tree node and file path shown comes from beneath
    ''' it.
    ''' </summary>
    Private m_WorkingPath As String
    Private m_DialogType As DialogTypes
    ''' <summary>
    ''' Built by btnOK_Click from the selected folder plus txtFileName; a value set through the
    ''' FullPath property is overwritten when OK succeeds.
    ''' </summary>
    Private m_FullPath As String
    Private m_RelativePath As String
    Private m_RelativePathWithFileName As String
    Private m_FileName As String
    Private m_FileNameNoExtension As String
    Private m_Directory As String
    Private m_SystemPath As String
    Private m_BSDirectory As BlueSkyDirectoryNode            'This is the top level node of the project directory
    ''' <summary>
    ''' "*" means no filter, and in that case LoadDirTree leaves the BlueSkyDirectory search pattern
    ''' at its own default.
    ''' </summary>
    Private m_FileSearchPattern As String
    Private m_DefaultExtension As String
    ''' <summary>
    ''' Decides in btnDelete_Click whether a file is removed from disk or only reported through the
    ''' DeleteFile event.
    ''' </summary>
    Private m_DeleteAction As DeleteActions
    Private m_DirectoryName As String
    ''' <summary>
    ''' True only after btnOK_Click completes; Load and btnCancel_Click both reset it to False.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Tree node that was selected when a list drag began, recorded by objListView_ItemDrag.
    ''' </summary>
    Private m_DragFromNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Public Enum DialogTypes
        Explorer
        Open
        Save
        SaveAs
    End Enum
    Public Enum DeleteActions
        RaiseAnEvent
        DeleteTheFile
    End Enum
    ''' <summary>
    ''' Raised only in Explorer mode from the Open menu item, carrying the file's full path; the
    ''' dialog stays open.
    ''' </summary>
    Public Event OpenFile(ByVal SourcePath As String)
    ''' <summary>
    ''' Raised instead of deleting when DeleteAction is RaiseAnEvent; the handler owns the actual
    ''' removal from disk.
    ''' </summary>
    Public Event DeleteFile(ByVal SourcePath As String)
    Public Sub New(ByVal WorkingPath As String, ByVal DialogType As DialogTypes, ByVal FileSearchPattern As String, ByVal DefaultExtension As String)
        InitializeComponent()
        m_WorkingPath = WorkingPath
        m_DialogType = DialogType
        m_DeleteAction = DeleteActions.RaiseAnEvent
        m_FileSearchPattern = FileSearchPattern
        ' Nothing and blank patterns both collapse to "*", which LoadDirTree treats as no filter.
        If m_FileSearchPattern Is Nothing Then m_FileSearchPattern = "*"
        If m_FileSearchPattern.Trim = "" Then m_FileSearchPattern = "*"
        m_DefaultExtension = DefaultExtension
        ' A name typed without an extension gets this appended in btnOK_Click, so an empty value
        ' would leave such names bare; blank falls back to ".XML".
        If m_DefaultExtension Is Nothing Then m_DefaultExtension = ".XML"
        If m_DefaultExtension.Trim = "" Then m_DefaultExtension = ".XML"
        ' Passed to every tree and list load and to the folder picker; callers can change it
        ' through DirectoryName before the form is shown.
        m_DirectoryName = "FORECAST"
    End Sub
    Private Sub LocalOpenSaveForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Questions As String = ""
        Dim iWidth As Integer
        Dim iHeight As Integer

        iWidth = Screen.PrimaryScreen.Bounds.Width
        iHeight = Screen.PrimaryScreen.Bounds.Height

        ' Cleared on every load so a reused form does not report an earlier OK.
        m_Status = False
        lblCurrentPath.Text = ""
        ' The spinner is shown and DoEvents pumps messages so it paints before the directory scan
        ' blocks the UI thread.
        ShowLoadingCircle()
        Application.DoEvents()

        ' Open, Save and Save As hide the tree, but LoadDirTree still fills it and its selection
        ' remains the current folder that btnOK_Click reads.
        If m_DialogType <> DialogTypes.Explorer Then
            DirTree.Visible = False
            SplitterControl1.Visible = False
            pnlFooter.Visible = False
            Select Case m_DialogType
                Case DialogTypes.Open
                    Me.Text = "Open"
                    btnOK.Text = "Open"
                Case DialogTypes.Save
                    Me.Text = "Save"
                    btnOK.Text = "Save"
                Case DialogTypes.SaveAs
                    Me.Text = "Save As"
                    ' Save As differs from Save only in the caption; both refuse existing files in
                    ' btnOK_Click.
                    btnOK.Text = "Save"
            End Select
        Else
            DirTree.Visible = True
            SplitterControl1.Visible = True
            pnlFileInfo.Visible = False
            pnlHeader.Visible = True
            pnlFooter.Visible = True

            ' The tree takes a third of 80% of the primary screen width; on a 1920-pixel screen
            ' that is 1920 * 0.8 / 3 = 512 pixels.
            DirTree.Width = CInt(Math.Abs(iWidth * 0.8 / 3))


        End If


        m_SystemPath = AppDomain.CurrentDomain.BaseDirectory
        ' A trailing backslash is guaranteed so names can be appended directly.
        If m_SystemPath.Chars(m_SystemPath.Length - 1) <> "\" Then m_SystemPath += "\"
        ' Runs after the layout is set so the spinner and list sizes are final when the data
        ' arrives.
        LoadDirTree()

    End Sub
    Public Property DirectoryName() As String
        Get
            Return m_DirectoryName
        End Get
        Set(ByVal value As String)
            m_DirectoryName = value
        End Set
    End Property
    Public ReadOnly Property Status() As Boolean
        Get
            Return (m_Status)
        End Get
    End Property
    Public Property FullPath() As String
        Get
            Return (m_FullPath)
        End Get
        Set(ByVal value As String)
            m_FullPath = value
        End Set
    End Property
    Public Property DeleteAction() As DeleteActions
        Get
            Return (m_DeleteAction)
        End Get
        Set(ByVal value As DeleteActions)
            m_DeleteAction = value
        End Set
    End Property
    ''' <summary>
    ''' Folder part of the full path, filled by btnOK_Click through Path.GetDirectoryName.
    ''' </summary>
    Public ReadOnly Property Directory() As String
        Get
            Return (m_Directory)
        End Get
    End Property
    Public ReadOnly Property FileName() As String
        Get
            Return (m_FileName)
        End Get
    End Property
    Public ReadOnly Property FileNameNoExtension() As String
        Get
            Return (m_FileNameNoExtension)
        End Get
    End Property
    Public ReadOnly Property RelativePath() As String
        Get
            Return (m_RelativePath)
        End Get
    End Property
    Public ReadOnly Property RelativePathWithFileName() As String
        Get
            Return (m_RelativePathWithFileName)
        End Get
    End Property
    ''' <summary>
    ''' Pre-fills the name box; call it before showing the form to suggest a name.
    ''' </summary>
    Public Sub SetFileName(ByVal FileName As String)
        txtFileName.Text = FileName
    End Sub
    Private Sub BlueSkyOpenSaveForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the spinner centred on the list while it is visible.
        ShowLoadingCircleOnFormResize()
    End Sub
    Private Sub txtFileName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFileName.KeyUp
        ' Enter accepts the dialog when the text names an .XML file or holds no backslash; in
        ' every case ResolveDirectory then tries to treat the text as a folder path.
        If e.KeyCode = Keys.Enter Then
            If InStr(txtFileName.Text.ToUpper, ".XML") > 0 Or InStr(txtFileName.Text.ToUpper, "\") = 0 Then
                btnOK_Click(sender, e)
            End If
            ResolveDirectory()
        End If
    End Sub
    ''' <summary>
    ''' Interprets txtFileName as a relative folder path, optionally ending in an .XML file name,
    ''' and jumps the tree to that folder. It returns True in every path, so callers cannot tell
    ''' whether a folder was found.
    ''' </summary>
    Private Function ResolveDirectory() As Boolean
        Dim bd As New BlueSkyDirectory
        Dim DirectoryName As String
        Dim DirectoryNew As String
        Dim FileNameNew As String
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim bResolved As Boolean = True

        DirectoryName = txtFileName.Text
        ' Text without a backslash is taken as a plain file name and left untouched.
        If InStr(DirectoryName, "\") <> 0 Then
            'This is, hopefully, a directory
            If InStr(DirectoryName.ToUpper, ".XML") <> 0 Then
                DirectoryNew = bd.ExtractPath(DirectoryName)
            Else
                DirectoryNew = DirectoryName
            End If
            ' Paths are normalised to a leading backslash and no trailing one before matching, so
            ' "FORECAST\2020\" becomes "\FORECAST\2020"; tree RelativePath values are compared to
            ' this form case-insensitively.
            If Not DirectoryNew.StartsWith("\") Then DirectoryNew = "\" + DirectoryNew
            If DirectoryNew.EndsWith("\") Then DirectoryNew = DirectoryNew.Substring(0, DirectoryNew.Length - 1)
            ' The .XML test is case-insensitive, so "\sub\plan.xml" splits into a folder part and
            ' a file name, while a path with no .XML clears the box after a successful jump.
            If InStr(DirectoryName.ToUpper, ".XML") <> 0 Then
                FileNameNew = bd.ExtractFileName(DirectoryName)
            Else
                FileNameNew = ""
            End If
            tn = FindTreeListNodeByRelativePath(DirectoryNew)
            ' When no folder matches, the text stays as typed and focus does not move.
            If Not tn Is Nothing Then
                DirTree.FocusedNode = tn
                txtFileName.Text = FileNameNew
            End If
        End If
        Return (bResolved)
    End Function
    ''' <summary>
    ''' Scans m_WorkingPath into a BlueSkyDirectoryNode tree, loads it into DirTree and shows the
    ''' root's contents in objListView. Folder creation and deletion call it again, so the tree
    ''' reflects the disk after each change.
    ''' </summary>
    Private Sub LoadDirTree()
        Dim bsd As BlueSkyDirectory
        Dim bfg As NorteVo.Parsers.GetDirectoryTree = Nothing
        Dim SystemPath As String

        SystemPath = ""

        Try

            SystemPath = AppDomain.CurrentDomain.BaseDirectory
            If SystemPath.Chars(SystemPath.Length - 1) <> "\" Then SystemPath += "\"

            bsd = New BlueSkyDirectory
            ' Only a real filter is passed on; otherwise BlueSkyDirectory keeps its own default
            ' pattern.
            If m_FileSearchPattern <> "*" Then
                bsd.SearchPattern = m_FileSearchPattern

            End If
            m_BSDirectory = bsd.GetDirectoryTreeNodesAndFiles(m_WorkingPath)

            bsd.LoadTreeFromBSN(DirTree, m_BSDirectory, True, m_DirectoryName)
            ' An empty result leaves the list and path label unchanged.
            If DirTree.Nodes.Count > 0 Then
                DirTree.Nodes.Item(0).Expanded = True
                bsd.LoadListViewFromBSN(objListView, CType(DirTree.Nodes.Item(0).Tag, BlueSkyDirectoryNode), m_DirectoryName)
                ' Doubled backslashes in the root's full path are collapsed so later full-path
                ' comparisons in FindTreeListNode can match.
                If InStr(CType(DirTree.Nodes.Item(0).Tag, BlueSkyDirectoryNode).FullPath, "\\") > 0 Then
                    CType(DirTree.Nodes.Item(0).Tag, BlueSkyDirectoryNode).FullPath = CType(DirTree.Nodes.Item(0).Tag, BlueSkyDirectoryNode).FullPath.Replace("\\", "\")
                End If

                lblCurrentPath.Text = CType(DirTree.Nodes.Item(0).Tag, BlueSkyDirectoryNode).RelativePath
            End If

        Catch ex As Exception
            ' The spinner is hidden before the message box so it does not keep spinning behind the
            ' modal prompt; Finally hides it again harmlessly.
            HideLoadingCircle()
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            HideLoadingCircle()
        End Try


    End Sub
    ''' <summary>
    ''' Keeps the list, the folder label and the path label in step with the tree; it reads the
    ''' current selection rather than the event arguments.
    ''' </summary>
    Private Sub DirTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles DirTree.FocusedNodeChanged
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim bsd As BlueSkyDirectory

        tn = GetSelectedDirectoryNode()

        If Not tn Is Nothing Then
            bsd = New BlueSkyDirectory
            bsd.LoadListViewFromBSN(objListView, CType(tn.Tag, BlueSkyDirectoryNode), m_DirectoryName)
            ' Column 0 of the tree node holds the folder's display name.
            lblDirectoryName.Text = CStr(tn.Item(0))
            ' The Tag is checked here only for the label; the list load above already cast it.
            If Not tn.Tag Is Nothing Then
                If TypeOf tn.Tag Is BlueSkyDirectoryNode Then
                    lblCurrentPath.Text = CType(tn.Tag, BlueSkyDirectoryNode).RelativePath
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Returns the first selected tree node, or Nothing when the selection is missing or empty;
    ''' every handler that needs the current folder goes through this.
    ''' </summary>
    Private Function GetSelectedDirectoryNode() As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim treeNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If Not DirTree.Selection Is Nothing Then
            If DirTree.Selection.Count > 0 Then
                If Not DirTree.Selection(0) Is Nothing Then
                    treeNode = DirTree.Selection(0)
                End If

            End If

        End If

        Return (treeNode)

    End Function
    ''' <summary>
    ''' This centres the spinner on the list. With the list at X 52, width 565 and a 33-pixel
    ''' spinner: 52 + 282.5 - 16.5 = 318. It is then clamped so it never sits left of or above
    ''' the list.
    ''' </summary>
    Private Function LoadingCircleLocation() As Point
        Dim ptCenter As New Point
        ' Division is floating point and CInt rounds, so half-pixel centres round to the nearest
        ' even value.
        ptCenter.X = CInt((objListView.Location.X + (objListView.Width / 2)) - (LoadingCircle.Width / 2))
        ptCenter.Y = CInt((objListView.Location.Y + (objListView.Height / 2)) - (LoadingCircle.Height / 2))
        If ptCenter.X < objListView.Location.X Then ptCenter.X = objListView.Location.X
        If ptCenter.Y < objListView.Location.Y Then ptCenter.Y = objListView.Location.Y
        Return ptCenter
    End Function
    Private Sub ShowLoadingCircle()
        ' The spinner is hidden and stopped before it is moved, so it is never drawn at its old
        ' position.
        LoadingCircle.Visible = False
        LoadingCircle.Active = False

        LoadingCircle.Location = LoadingCircleLocation()
        LoadingCircle.Visible = True
        LoadingCircle.Active = True
        ' Pumps messages so the spinner is visible before the caller starts blocking work.
        Application.DoEvents()
    End Sub
    Private Sub HideLoadingCircle()

        LoadingCircle.Visible = False
        LoadingCircle.Active = False
        Application.DoEvents()

    End Sub
    Private Sub ShowLoadingCircleOnFormResize()
        ' Nothing is moved while the spinner is hidden; ShowLoadingCircle recomputes the location
        ' when it next appears.
        If LoadingCircle.Visible = False Then Exit Sub

        LoadingCircle.Location = LoadingCircleLocation()
    End Sub
    Private Sub SetupListView()

        objListView.View = View.Details
        objListView.LabelEdit = False
        objListView.AllowColumnReorder = False
        objListView.CheckBoxes = False
        objListView.FullRowSelect = True
        objListView.GridLines = False
        objListView.Sorting = SortOrder.None

    End Sub
    Private Sub InitForm()

        Dim ex As Exception

        Try
            LoadDirTree()
        Catch ex
            Exit Sub
        Finally
            HideLoadingCircle()
        End Try


    End Sub
    Private Sub btnListViewDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListViewDetails.Click
        objListView.View = View.Details
        Application.DoEvents()
    End Sub
    Private Sub ListViewIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewIcons.Click
        objListView.View = View.LargeIcon
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' A single click on a file copies its name into the box; for any item the path label shows
    ''' that item's relative path. Every list item's Tag must be a BlueSkyDirectoryNode.
    ''' </summary>
    Private Sub ListView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles objListView.Click
        Dim lvi As ListViewItem = Nothing
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If objListView.Items.Count > 0 Then
            If objListView.SelectedItems.Count > 0 Then
                If Not objListView.SelectedItems(0) Is Nothing Then
                    lvi = objListView.SelectedItems(0)
                    If CType(lvi.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.File Then
                        txtFileName.Text = CType(lvi.Tag, BlueSkyDirectoryNode).FileName
                    End If
                    lblCurrentPath.Text = CType(lvi.Tag, BlueSkyDirectoryNode).RelativePath
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Double-clicking a folder moves tree focus to it, which through FocusedNodeChanged refreshes
    ''' the list; double-clicking a file fills the name and runs the OK logic, which may close the
    ''' dialog.
    ''' </summary>
    Private Sub ListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles objListView.DoubleClick
        Dim lvi As ListViewItem = Nothing
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If objListView.Items.Count > 0 Then
            If objListView.SelectedItems.Count > 0 Then
                If Not objListView.SelectedItems(0) Is Nothing Then
                    lvi = objListView.SelectedItems(0)
                    If CType(lvi.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                        tn = FindTreeListNode(CType(lvi.Tag, BlueSkyDirectoryNode))
                        If Not tn Is Nothing Then
                            DirTree.FocusedNode = tn
                        End If
                    End If
                    If CType(lvi.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.File Then
                        txtFileName.Text = CType(lvi.Tag, BlueSkyDirectoryNode).FileName
                        btnOK_Click(sender, e)
                    End If

                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Opens the folder picker as a drop-down under the folder label, pre-selected on the current
    ''' folder, and moves the tree to whatever folder is chosen.
    ''' </summary>
    Private Sub btnGetFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetFolders.Click
        Dim selectDirectory As SelectFromDirectoryTree
        Dim bsn As BlueSkyDirectoryNode
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim sp1 As New Point
        Dim sp2 As New Point

        selectDirectory = New SelectFromDirectoryTree(m_BSDirectory, m_DirectoryName)
        tn = GetSelectedDirectoryNode()
        If Not tn Is Nothing Then
            selectDirectory.SelectedNode = CType(tn.Tag, BlueSkyDirectoryNode)
        End If
        sp1.X = lblDirectoryName.Location.X
        ' Places the picker 2 pixels below the label; the point is converted to screen coordinates
        ' through pnlHeader because the picker is a separate top-level form.
        sp1.Y = lblDirectoryName.Location.Y + lblDirectoryName.Height + 2
        sp2 = pnlHeader.PointToScreen(sp1)
        selectDirectory.StartPosition = FormStartPosition.Manual
        selectDirectory.Location = sp2
        selectDirectory.ShowDialog()
        ' The choice is applied only when the picker reports success; the returned node is mapped
        ' back to this tree by full path.
        If selectDirectory.Status Then
            bsn = selectDirectory.SelectedNode
            If Not bsn Is Nothing Then
                newNode = FindTreeListNode(bsn)
                If Not newNode Is Nothing Then
                    DirTree.FocusedNode = newNode
                    lblDirectoryName.Text = CStr(newNode.Item(0))
                End If
            End If
        End If

        ' The picker is disposed here because ShowDialog does not dispose the form it shows.
        selectDirectory.Dispose()

    End Sub
    Private Sub lblDirectoryName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDirectoryName.Click
        btnGetFolders_Click(sender, e)
    End Sub
    Private Sub btnFolderUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolderUp.Click
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        tn = GetSelectedDirectoryNode()
        If Not tn Is Nothing Then
            ' The root has no parent, so Up does nothing there.
            If Not tn.ParentNode Is Nothing Then
                DirTree.FocusedNode = tn.ParentNode
            End If
        End If

    End Sub
    ''' <summary>
    ''' Asks for a name and creates that folder inside the selected folder, then reloads the tree
    ''' and focuses the selected folder's parent. Errors from the dialog or the file system are
    ''' shown in a message box.
    ''' </summary>
    Private Sub btnNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFolder.Click
        Dim SourcePath As String = ""
        Dim bsn As BlueSkyDirectoryNode
        Dim NewFolderName As EnterFolderName
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim stringParentFolderFullPath As String = ""
        Dim ex As Exception

        Try
            tn = GetSelectedDirectoryNode()

            If Not tn Is Nothing Then
                If Not tn.Tag Is Nothing Then
                    bsn = DirectCast(tn.Tag, BlueSkyDirectoryNode)
                    stringParentFolderFullPath = ""
                    If Not bsn Is Nothing Then
                        Dim fInfo As IO.FileInfo
                        fInfo = New IO.FileInfo(bsn.FullPath)
                        ' FileInfo on a folder path yields its containing directory, so for
                        ' "C:\Work\FORECAST\2020" this is "C:\Work\FORECAST"; it is captured
                        ' before the reload.
                        stringParentFolderFullPath = fInfo.Directory.FullName
                    End If
                    If Not bsn Is Nothing Then
                        SourcePath = bsn.FullPath
                        If SourcePath.Chars(SourcePath.Length - 1) <> "\" Then SourcePath += "\"
                        NewFolderName = New EnterFolderName
                        NewFolderName.ShowDialog()
                        ' If the name dialog is cancelled, SourcePath stays the existing selected
                        ' folder, so the Exists test below skips creation.
                        If NewFolderName.Status Then
                            SourcePath += NewFolderName.SelectedFolderName
                        End If
                        If Not IO.Directory.Exists(SourcePath) Then
                            IO.Directory.CreateDirectory(SourcePath)
                            ' The tree is rebuilt, so the parent node is found again by full path
                            ' before focusing it.
                            LoadDirTree()
                            If stringParentFolderFullPath Is Nothing Then stringParentFolderFullPath = ""
                            If stringParentFolderFullPath.Trim <> "" Then
                                tn = FindTreeListNode(stringParentFolderFullPath)
                                DirTree.SetFocusedNode(tn)

                            End If

                        End If

                    End If

                End If
            End If
        Catch ex
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the selected list item after a Yes/No prompt. Folders are removed with
    ''' IO.Directory.Delete, which throws for a folder that is not empty, and that error is shown in
    ''' a message box. Files are either deleted and the tree reloaded, or reported through
    ''' DeleteFile, as set by DeleteAction.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim bsn As BlueSkyDirectoryNode
        Dim drReturned As System.Data.DataRow
        Dim FilePath As String
        Dim FolderPath As String
        Dim fName As String
        Dim lvi As ListViewItem = Nothing
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim stringFolderParentPath As String
        Dim osf As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        FilePath = ""
        FolderPath = ""
        Dim ExampleDirectory As String = ""
        stringFolderParentPath = ""
        drReturned = Nothing
        fName = ""

        If objListView.Items.Count > 0 Then
            If objListView.SelectedItems.Count > 0 Then
                If Not objListView.SelectedItems(0) Is Nothing Then
                    lvi = objListView.SelectedItems(0)

                    bsn = CType(lvi.Tag, BlueSkyDirectoryNode)

                    stringFolderParentPath = ""
                    If Not bsn Is Nothing Then
                        Dim fInfo As IO.FileInfo
                        fInfo = New IO.FileInfo(bsn.FullPath)
                        ' For a file this is its folder and for a folder its parent; after a
                        ' reload that folder is re-found by full path and focused.
                        stringFolderParentPath = fInfo.Directory.FullName
                    End If

                    If bsn.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                        Try
                            Try
                                FolderPath = CType(lvi.Tag, BlueSkyDirectoryNode).FullPath
                                ' Items already gone from disk are skipped without a prompt.
                                If IO.Directory.Exists(FolderPath) Then
                                    If bsMessageBox("Delete Folder: " + lvi.Text + "?", _
                                    bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then

                                        IO.Directory.Delete(FolderPath)

                                        LoadDirTree()
                                        If stringFolderParentPath Is Nothing Then stringFolderParentPath = ""
                                        If stringFolderParentPath.Trim <> "" Then
                                            tn = FindTreeListNode(stringFolderParentPath)
                                            DirTree.SetFocusedNode(tn)
                                        End If

                                    End If
                                End If
                            Catch ex As Exception
                                bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End Try

                        Catch ex1 As Exception
                            bsMessageBox(ex1.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                        Finally
                            HideLoadingCircle()
                        End Try
                    Else
                        Try
                            FilePath = CType(lvi.Tag, BlueSkyDirectoryNode).FullPath
                            If System.IO.File.Exists(FilePath) Then
                                If bsMessageBox("Delete file: " + System.IO.Path.GetFileName(FilePath) + "?", _
                           bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then

                                    If m_DeleteAction = DeleteActions.DeleteTheFile Then
                                        System.IO.File.Delete(FilePath)
                                        LoadDirTree()
                                        If stringFolderParentPath Is Nothing Then stringFolderParentPath = ""
                                        If stringFolderParentPath.Trim <> "" Then
                                            tn = FindTreeListNode(stringFolderParentPath)
                                            DirTree.SetFocusedNode(tn)
                                        End If
                                    Else
                                        ' Only the list row is removed here; the tree and the file
                                        ' on disk are left to the event's handler.
                                        RaiseEvent DeleteFile(FilePath)
                                        objListView.Items.Remove(lvi)

                                    End If

                                End If
                            End If
                        Catch ex2 As Exception
                            bsMessageBox(ex2.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                        End Try

                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns a delimited result text into a DataTable with ID, QUERY and LOCATION columns. Lines
    ''' are split on lineSep with empty lines dropped; the first remaining line is skipped, and with
    ''' fewer than two lines the result is Nothing.
    ''' </summary>
    Public Function BuildDataTableFromQueryListResults(ByVal QueriesResult As String, ByVal appSep As String, ByVal lineSep As String, ByVal BlueSkyHomePath As String) As System.Data.DataTable
        Dim aSeps() As String = New String(1) {}
        Dim aLineSeps() As String = New String(1) {}
        Dim qdt As System.Data.DataTable = Nothing
        Dim aValues() As String     'These are fields created in a delimited list
        Dim i As Integer
        Dim sScenarioLine As String
        Dim queryValues() As String
        Dim dc As System.Data.DataColumn
        Dim dr As System.Data.DataRow
        Dim FileNameOnly As String = ""

        aSeps(0) = appSep
        aLineSeps(0) = lineSep
        queryValues = QueriesResult.Split(aLineSeps, StringSplitOptions.RemoveEmptyEntries)

        If queryValues.GetUpperBound(0) > 0 Then
            qdt = New System.Data.DataTable("Queries")
            dc = New System.Data.DataColumn("ID", GetType(Integer))
            qdt.Columns.Add(dc)
            dc = New System.Data.DataColumn("QUERY", GetType(String))
            qdt.Columns.Add(dc)
            dc = New System.Data.DataColumn("LOCATION", GetType(String))
            qdt.Columns.Add(dc)
            For i = 1 To queryValues.GetUpperBound(0)
                sScenarioLine = queryValues(i)
                ' Empty fields are kept so positions stay fixed: field 0 is the ID, field 3 the
                ' query and field 5 the location. A line with fewer than six fields throws, and a
                ' non-numeric field 0 fails when stored in the Integer column.
                aValues = sScenarioLine.Split(aSeps, StringSplitOptions.None)
                dr = qdt.NewRow
                dr.Item("ID") = aValues(0)
                dr.Item("QUERY") = aValues(3)
                FileNameOnly = aValues(5)
                ' Strips the home path wherever it occurs; with home "C:\Home\" and field 5
                ' "C:\Home\q\a.xml" the location becomes "q\a.xml".
                FileNameOnly = FileNameOnly.Replace(BlueSkyHomePath, "")
                dr.Item("LOCATION") = FileNameOnly
                qdt.Rows.Add(dr)
            Next

        End If

        Return (qdt)

    End Function
    Public Function FindTreeListNode(ByVal bsn As BlueSkyDirectoryNode) As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Matches on full path only, so a node object from another tree or the folder picker maps
        ' to the node for the same folder here.
        Return FindTreeListNode(bsn.FullPath)

    End Function
    ''' <summary>
    ''' Depth-first search, parent before children, over the whole tree for a node whose Tag has
    ''' this full path, compared case-insensitively. The first match wins; the result is Nothing
    ''' when none matches.
    ''' </summary>
    Public Function FindTreeListNode(ByVal FullPath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim selectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tn In DirTree.Nodes
            If CType(tn.Tag, BlueSkyDirectoryNode).FullPath.ToUpper = FullPath.ToUpper Then
                selectedNode = tn
                Exit For
            Else
                selectedNode = FindTreeListNode(FullPath, tn)
                If Not selectedNode Is Nothing Then Exit For
            End If
        Next

        Return (selectedNode)

    End Function
    ''' <summary>
    ''' Recursive step of the full-path search, limited to ParentNode's descendants.
    ''' </summary>
    Public Function FindTreeListNode(ByVal FullPath As String, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim selectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tn In ParentNode.Nodes
            If CType(tn.Tag, BlueSkyDirectoryNode).FullPath.ToUpper = FullPath.ToUpper Then
                selectedNode = tn
                Exit For
            Else
                selectedNode = FindTreeListNode(FullPath, tn)
                If Not selectedNode Is Nothing Then Exit For
            End If
        Next

        Return (selectedNode)

    End Function
    ''' <summary>
    ''' Same depth-first search as FindTreeListNode, but comparing RelativePath, the form
    ''' ResolveDirectory produces, such as "\FORECAST\2020".
    ''' </summary>
    Public Function FindTreeListNodeByRelativePath(ByVal RelativePath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim selectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tn In DirTree.Nodes
            If CType(tn.Tag, BlueSkyDirectoryNode).RelativePath.ToUpper = RelativePath.ToUpper Then
                selectedNode = tn
                Exit For
            Else
                selectedNode = FindTreeListNodeByRelativePath(RelativePath, tn)
                If Not selectedNode Is Nothing Then Exit For
            End If
        Next

        Return (selectedNode)

    End Function
    Public Function FindTreeListNodeByRelativePath(ByVal RelativePath As String, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim selectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tn In ParentNode.Nodes
            If CType(tn.Tag, BlueSkyDirectoryNode).RelativePath.ToUpper = RelativePath.ToUpper Then
                selectedNode = tn
                Exit For
            Else
                selectedNode = FindTreeListNodeByRelativePath(RelativePath, tn)
                If Not selectedNode Is Nothing Then Exit For
            End If
        Next

        Return (selectedNode)

    End Function
    ''' <summary>
    ''' Open, the separator and Delete are shown only when a list item is selected; when the list is
    ''' empty their visibility is left as it was.
    ''' </summary>
    Private Sub PopupMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupMenu.Opening
        Dim lvi As ListViewItem = Nothing

        If objListView.Items.Count > 0 Then
            If objListView.SelectedItems.Count > 0 Then
                OpenToolStripMenuItem.Visible = True
                Sep1ToolStripMenuItem.Visible = True
                DeleteToolStripMenuItem.Visible = True
            Else
                OpenToolStripMenuItem.Visible = False
                Sep1ToolStripMenuItem.Visible = False
                DeleteToolStripMenuItem.Visible = False

            End If
        End If
    End Sub
    ''' <summary>
    ''' Folders open by moving the tree to them. Files follow the double-click path in the dialog
    ''' modes but raise OpenFile in Explorer mode, where there is no OK result.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim FullPath As String
        Dim lvi As ListViewItem = Nothing
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If objListView.Items.Count > 0 Then
            If objListView.SelectedItems.Count > 0 Then
                If Not objListView.SelectedItems(0) Is Nothing Then
                    lvi = objListView.SelectedItems(0)
                    If CType(lvi.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                        tn = FindTreeListNode(CType(lvi.Tag, BlueSkyDirectoryNode))
                        If Not tn Is Nothing Then
                            DirTree.FocusedNode = tn
                        End If
                    End If
                    If CType(lvi.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.File Then
                        If m_DialogType <> DialogTypes.Explorer Then
                            ListView_DoubleClick(sender, e)
                        Else
                            FullPath = CType(lvi.Tag, BlueSkyDirectoryNode).FullPath

                            RaiseEvent OpenFile(FullPath)
                        End If
                    End If

                End If
            End If
        End If

    End Sub
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        btnDelete_Click(sender, e)
    End Sub
    Private Sub NewFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFolderToolStripMenuItem.Click
        btnNewFolder_Click(sender, e)
    End Sub
    ''' <summary>
    ''' The drag payload is the BlueSkyDirectoryNode object itself. The data object files it under
    ''' the type's full name, "NorteVo.BlueSkyDirectoryNode", which is the string DragEnter and
    ''' DragDrop test for. Renaming the class or the namespace stops drops from being accepted.
    ''' </summary>
    Private Sub objListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles objListView.ItemDrag

        ' Only left-button drags start; with no selected item the indexer throws, the exception is
        ' caught and no drag begins.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim bsn As BlueSkyDirectoryNode
            Try
                Dim lvi As ListViewItem = objListView.SelectedItems.Item(0)

                bsn = DirectCast(lvi.Tag, BlueSkyDirectoryNode)
                m_DragFromNode = GetSelectedDirectoryNode()
                DirectCast(sender, Windows.Forms.ListView).DoDragDrop(bsn, DragDropEffects.Move)

            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub DirTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DirTree.DragDrop
        Dim pointControlCoordinatesInClientCoordinates As Point
        Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo
        Dim bsn As BlueSkyDirectoryNode
        Dim TargetPath As String
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' e.X and e.Y are screen coordinates, so they are converted to the tree's client space
        ' before the hit test finds the folder under the pointer.
        pointControlCoordinatesInClientCoordinates = DirTree.PointToClient(New Point(e.X, e.Y))
        hitInfo = DirTree.CalcHitInfo(pointControlCoordinatesInClientCoordinates)

        Dim bs As BlueSkyDirectory = New BlueSkyDirectory
        Dim webServices As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim stopWatch As System.Diagnostics.Stopwatch = Nothing

        Try

            Dim dragFormats() As String
            Dim fileName As String
            Dim sourceUncFullPath As String
            Dim targetFullPath As String

            dragFormats = e.Data.GetFormats(True)
            ' Only the first offered format is checked, matching DragEnter.
            If dragFormats(0) = "NorteVo.BlueSkyDirectoryNode" Then
                tn = hitInfo.Node
                If Not tn Is Nothing Then
                    bsn = CType(e.Data.GetData("NorteVo.BlueSkyDirectoryNode"), BlueSkyDirectoryNode)
                    fileName = bs.ExtractFileName(bsn.FullPath)
                    sourceUncFullPath = bsn.FullPath
                    TargetPath = DirectCast(tn.Tag, BlueSkyDirectoryNode).FullPath
                    ' The target is the folder under the pointer plus the dragged item's file
                    ' name, so dropping "a.xml" on "C:\Work\Sub" gives "C:\Work\Sub\a.xml".
                    If TargetPath.Chars(TargetPath.Length - 1) <> "\" Then TargetPath += "\"
                    targetFullPath = TargetPath + fileName
                    ' The comparison is case-insensitive, so a drop onto the folder that already
                    ' holds the item gives equal paths.
                    If sourceUncFullPath.ToUpper <> targetFullPath.ToUpper Then

                    End If
                End If

            End If

        Catch ex As Exception
            HideLoadingCircle()
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            HideLoadingCircle()
        End Try

    End Sub
    ''' <summary>
    ''' Accepts only drags whose first format is the BlueSkyDirectoryNode payload; with None the
    ''' tree does not accept the drop.
    ''' </summary>
    Private Sub DirTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DirTree.DragEnter
        Dim dragFormats() As String

        dragFormats = e.Data.GetFormats(True)
        If dragFormats(0) = "NorteVo.BlueSkyDirectoryNode" Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub
    Private Sub TreeMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TreeMenu.Opening

    End Sub
    Private Sub NewFolderToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFolderToolStripMenuItem1.Click
        btnNewFolder_Click(sender, e)
    End Sub
    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click
        Dim bsn As BlueSkyDirectoryNode
        Dim osn As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim stringFolderParentPath As String = ""
        Dim osf As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        osn = GetSelectedDirectoryNode()
        If osn Is Nothing Then Exit Sub
        ' Level 0 is the root folder, which this menu never handles.
        If osn.Level = 0 Then Exit Sub

        bsn = CType(osn.Tag, BlueSkyDirectoryNode)

        If bsn.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
            Try
                osf = osn.ParentNode
                If Not osf Is Nothing Then
                    If Not osf.Tag Is Nothing Then
                        stringFolderParentPath = DirectCast(osf.Tag, BlueSkyDirectoryNode).FullPath
                    End If
                End If

            Catch ex As Exception
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Finally
                HideLoadingCircle()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Resolves any typed folder path, then builds the full path from the selected folder and the
    ''' name. Save and Save As refuse an existing file; on success the result properties are filled,
    ''' Status becomes True and the form closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim bsn As BlueSkyDirectoryNode = Nothing
        Dim relativeName As String = ""
        Dim sCrLf As String = vbCrLf
        Dim ext As String = ""
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Runs first so a typed path such as "\sub\plan.xml" moves the selection and leaves only
        ' "plan.xml" in the box before the path is built.
        ResolveDirectory()

        If txtFileName.Text.Trim = "" Then
            bsMessageBox("Please enter a file name", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Validation")
            Exit Sub
        End If

        tn = GetSelectedDirectoryNode()
        bsn = CType(tn.Tag, BlueSkyDirectoryNode)

        If Not bsn Is Nothing Then
            m_FullPath = bsn.FullPath
            If m_FullPath.Chars(m_FullPath.Length - 1) <> "\" Then m_FullPath += "\"
            ' With folder "C:\Work\FORECAST" and name "plan" this gives "C:\Work\FORECAST\plan".
            m_FullPath += txtFileName.Text

            m_FullPath = m_FullPath.Replace("\\", "\")

            ext = System.IO.Path.GetExtension(m_FullPath)
            If ext Is Nothing Then ext = ""
            ' Names without an extension get the default; a trailing dot has no extension, so
            ' "plan." becomes "plan" plus ".XML".
            If ext.Trim = "" Then
                If m_FullPath.EndsWith(".") Then m_FullPath = m_FullPath.Substring(0, m_FullPath.Length - 1)
                m_FullPath += m_DefaultExtension
            End If
        End If

        ' Open does not check that the file exists; only the save modes test it, and they reject
        ' existing files rather than asking to overwrite.
        If m_DialogType = DialogTypes.Save Or m_DialogType = DialogTypes.SaveAs Then
            Dim bExists As Boolean

            bExists = System.IO.File.Exists(m_FullPath)
            If bExists Then
                bsMessageBox(txtFileName.Text + " already exists.  You cannot overwrite an existing file", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If
        End If

        ' Path parsing errors are caught so the dialog still closes; the affected properties then
        ' keep their earlier values.
        Try
            m_FileName = System.IO.Path.GetFileName(m_FullPath)
            m_Directory = System.IO.Path.GetDirectoryName(m_FullPath)
            m_FileNameNoExtension = System.IO.Path.GetFileNameWithoutExtension(m_FullPath)
        Catch ex As Exception

        End Try

        m_Status = True
        Me.Close()

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Callers detect cancellation through Status being False; the result properties are not
        ' cleared.
        m_Status = False
        Me.Close()
    End Sub

End Class
