' Presents a folder tree and a file grid over the files under a working path, either as an
' Explorer view or as an Open, Save or Save As dialog. LoadDirTree builds the tree from a
' BlueSkyDirectoryNode snapshot. Focusing a tree node rebuilds the grid's DataTable from that
' node's Tag, and each grid row carries its own node in a BSDirNode column that the click, key,
' menu, delete and drag handlers read. Callers construct the form, may call SetFileName or set
' DeleteAction, then show it; after it closes they read Status and, when it is True, the path
' properties that btnOK_Click fills just before closing. File deletion is handed to the DeleteFile
' event by default, and in Explorer mode files are opened through the OpenFile event and grid rows
' can be dragged onto tree folders.
Imports System.IO
Imports DevExpress
Imports DevExpress.XtraEditors

Public Class LocalOpenSaveFormV2

    ''' <summary>
    ''' Chooses what btnDelete_Click does with a confirmed file: RaiseAnEvent (the constructor's
    ''' default) leaves the file on disk, raises DeleteFile and drops the grid row, while
    ''' DeleteTheFile removes it from disk and reloads the tree.
    ''' </summary>
    Public Enum DeleteActions
        RaiseAnEvent
        DeleteTheFile
    End Enum
    Public Delegate Sub DeleteFileEventHandler(ByVal SourcePath As String)
    ''' <summary>
    ''' Raised with the file's full path when a file deletion is confirmed and DeleteAction is
    ''' RaiseAnEvent; the form does not touch the file itself in that case.
    ''' </summary>
    Public Event DeleteFile As DeleteFileEventHandler

    Public Delegate Sub OpenFileEventHandler(ByVal SourcePath As String)
    ''' <summary>
    ''' Raised from the Open context-menu item only in Explorer mode, carrying the file's full path;
    ''' the other modes go through GridView1_DoubleClick and btnOK_Click instead.
    ''' </summary>
    Public Event OpenFile As OpenFileEventHandler


    ''' <summary>
    ''' Explorer shows the tree, splitter and footer and enables grid drag-and-drop; Open, Save and
    ''' SaveAs hide the tree and differ only in captions and in btnOK_Click's overwrite check, which
    ''' only Save and SaveAs perform.
    ''' </summary>
    Public Enum DialogTypes
        Explorer
        Open
        Save
        SaveAs
    End Enum

    ''' <summary>
    ''' Grid hit info from the last left-button press on a row in Explorer mode; GridView1_MouseMove
    ''' starts a drag only while this is set and clears it once the drag begins.
    ''' </summary>
    Private downHitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = Nothing

    Private m_WorkingPath As String
    Private m_DialogType As DialogTypes
    Private m_FullPath As String
    Private m_RelativePath As String
    Private m_RelativePathWithFileName As String
    Private m_FileName As String
    Private m_FileNameNoExtension As String
    Private m_Directory As String
    Private m_SystemPath As String
    ''' <summary>
    ''' Snapshot of the working path's folders and files; the tree is built from it and it is passed
    ''' to the folder picker in btnGetFolders_Click.
    ''' </summary>
    Private m_BSDirectory As BlueSkyDirectoryNode
    Private m_FileSearchPattern As String
    Private m_DefaultExtension As String
    Private m_DeleteAction As DeleteActions
    ''' <summary>
    ''' Passed to BlueSkyDirectory both when building the tree and when building each grid table; it
    ''' defaults to "FORECAST" and can be changed through DirectoryName before the form loads.
    ''' </summary>
    Private m_DirectoryName As String
    ''' <summary>
    ''' Table currently bound to the grid; it is replaced on every tree focus change, and
    ''' btnDelete_Click removes a row from it when it delegates a deletion.
    ''' </summary>
    Private m_DataTable As DataTable
    ''' <summary>
    ''' False until btnOK_Click succeeds; Load and Cancel both reset it to False, so a form closed
    ''' any other way reports False.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Set while the delete and new-folder handlers run, so that an Enter key-up reaching the grid
    ''' during their prompts does not trigger GridView1_DoubleClick.
    ''' </summary>
    Private m_IgnoreEnterKey As Boolean
    ''' <summary>
    ''' Folder that was focused in the tree when a grid drag started.
    ''' </summary>
    Private m_DragFromNode As DevExpress.XtraTreeList.Nodes.TreeListNode


    ''' <summary>
    ''' A null or blank search pattern becomes "*" and a null or blank extension becomes ".XML". The
    ''' extension is appended as given, so it must include its leading dot: a default of "csv" would
    ''' turn "plan" into "plancsv".
    ''' </summary>
    Public Sub New(ByVal WorkingPath As String, ByVal DialogType As DialogTypes, ByVal FileSearchPattern As String, ByVal DefaultExtension As String)
        InitializeComponent()
        m_WorkingPath = WorkingPath
        m_DialogType = DialogType
        m_DeleteAction = DeleteActions.RaiseAnEvent
        m_FileSearchPattern = FileSearchPattern
        If m_FileSearchPattern Is Nothing Then m_FileSearchPattern = "*"
        If m_FileSearchPattern.Trim = "" Then m_FileSearchPattern = "*"
        m_DefaultExtension = DefaultExtension
        If m_DefaultExtension Is Nothing Then m_DefaultExtension = ".XML"
        If m_DefaultExtension.Trim = "" Then m_DefaultExtension = ".XML"
        m_DirectoryName = "FORECAST"
        m_IgnoreEnterKey = False
    End Sub

    ''' <summary>
    ''' Sets up the layout for the dialog type, shows the loading circle, and builds the tree, whose
    ''' Finally hides the circle again. The DoEvents call lets the circle paint before the slow
    ''' directory scan.
    ''' </summary>
    Private Sub LocalOpenSaveForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        Dim ScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim ScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height

        m_Status = False

        Me.lblCurrentPath.Text = ""

        Me.ShowLoadingCircle()
        Application.DoEvents()

        If m_DialogType = DialogTypes.Explorer Then
            Me.DirTree.Visible = True
            Me.SplitterControl1.Visible = True

            Me.pnlFileInfo.Visible = False
            Me.pnlHeader.Visible = True
            Me.pnlFooter.Visible = True

            ' The tree takes a third of 80% of the screen width; for example, a 1920-pixel screen
            ' gives 1920 * 0.8 / 3 = 512 pixels.
            Me.DirTree.Width = CInt(Math.Abs(ScreenWidth * 0.8 / 3))
        Else
            Me.DirTree.Visible = False
            Me.SplitterControl1.Visible = False

            Me.pnlFooter.Visible = False

            Select Case m_DialogType
                Case DialogTypes.Open
                    Me.Text = "Open"
                    btnOK.Text = "Open"
                Case DialogTypes.Save
                    Me.Text = "Save"
                    btnOK.Text = "Save"
                Case DialogTypes.SaveAs
                    Me.Text = "Save As"
                    btnOK.Text = "Save"
            End Select

        End If

        m_SystemPath = System.AppDomain.CurrentDomain.BaseDirectory
        ' Ensures a trailing backslash, so "C:\App" becomes "C:\App\" while "C:\App\" is left
        ' unchanged.
        If m_SystemPath(m_SystemPath.Length - 1) <> "\" Then m_SystemPath &= "\"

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
    ''' <summary>
    ''' True only after btnOK_Click has accepted a file name and closed the form; read it before
    ''' using FullPath or the other path properties.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    ''' <summary>
    ''' Assigning this has no effect on the dialog, because btnOK_Click overwrites it with the
    ''' chosen folder plus the typed name.
    ''' </summary>
    Public Property FullPath() As String
        Get
            Return m_FullPath
        End Get
        Set(ByVal value As String)
            m_FullPath = value
        End Set
    End Property
    Public Property DeleteAction() As DeleteActions
        Get
            Return m_DeleteAction
        End Get
        Set(ByVal value As DeleteActions)
            m_DeleteAction = value
        End Set
    End Property
    ''' <summary>
    ''' Directory, FileName and FileNameNoExtension are filled only when btnOK_Click succeeds, and
    ''' stay Nothing after a Cancel.
    ''' </summary>
    Public ReadOnly Property Directory() As String
        Get
            Return m_Directory
        End Get
    End Property
    Public ReadOnly Property FileName() As String
        Get
            Return m_FileName
        End Get
    End Property
    Public ReadOnly Property FileNameNoExtension() As String
        Get
            Return m_FileNameNoExtension
        End Get
    End Property
    Public ReadOnly Property RelativePath() As String
        Get
            Return m_RelativePath
        End Get
    End Property
    Public ReadOnly Property RelativePathWithFileName() As String
        Get
            Return m_RelativePathWithFileName
        End Get
    End Property
    ''' <summary>
    ''' Prefills the file name box, for example with a suggested name before a Save As dialog is
    ''' shown.
    ''' </summary>
    Public Sub SetFileName(ByVal FileName As String)
        Me.txtFileName.Text = FileName
    End Sub
    ''' <summary>
    ''' Keeps a visible loading circle centred over the grid while the form is resized.
    ''' </summary>
    Private Sub BlueSkyOpenSaveForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.ShowLoadingCircleOnFormResize()
    End Sub

    ''' <summary>
    ''' On Enter, text that contains ".XML" in any case, or that has no backslash, is submitted
    ''' through btnOK_Click, which may close the form. ResolveDirectory then runs regardless, so
    ''' "Reports\Q1" moves the tree to that folder without submitting.
    ''' </summary>
    Private Sub txtFileName_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFileName.KeyUp
        If e.KeyCode = Keys.Enter Then
            'DO NOT CONTINUE IF filename is actually part of a directory path
            If InStr(txtFileName.Text.ToUpper, ".XML") > 0 Or InStr(txtFileName.Text.ToUpper, "\") = 0 Then
                Me.btnOK_Click(sender, e)
            End If
            Me.ResolveDirectory()
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Splits typed text such as "folder\file.xml" into a tree folder and a file name. When a
    ''' matching node exists it focuses that folder, which reloads the grid, and leaves only the
    ''' file name in the box. Text without a backslash is left untouched, and the function always
    ''' returns True.
    ''' </summary>
    Private Function ResolveDirectory() As Boolean
        Dim bsd As BlueSkyDirectory
        Dim fname As String
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim status As Boolean = True
        bsd = New BlueSkyDirectory

        fname = txtFileName.Text
        If InStr(fname, "\") <> 0 Then
            Dim Directory As String
            Dim fn As String
            ' Text with a backslash but no ".xml", in any case, is taken as a folder only, and after a
            ' match the file name box is cleared.
            If InStr(fname.ToUpper, ".XML") <> 0 Then
                Directory = bsd.ExtractPath(fname)
            Else
                Directory = fname
            End If
            ' Normalises the folder to a leading backslash and no trailing one; for example,
            ' "Reports\Q1\" becomes "\Reports\Q1" before FindTreeListNodeByRelativePath compares
            ' it with node RelativePath values.
            If Not Directory.StartsWith("\") Then Directory = "\" & Directory
            If Directory.EndsWith("\") Then Directory = Directory.Substring(0, Directory.Length - 1)
            If InStr(fname.ToUpper, ".XML") <> 0 Then
                fn = bsd.ExtractFileName(fname)
            Else
                fn = ""
            End If

            tn = FindTreeListNodeByRelativePath(Directory)
            ' When no node matches, both the tree focus and the typed text are left as they were.
            If tn IsNot Nothing Then
                DirTree.FocusedNode = tn
                txtFileName.Text = fn
            End If
        End If

        Return status
    End Function

    ''' <summary>
    ''' Rescans the working path, rebuilds the tree, expands the root, and binds the grid to the
    ''' root folder's contents. Any failure is shown in a message box and not rethrown. The Finally
    ''' always hides the loading circle, so callers can show it first and rely on this to clear it.
    ''' </summary>
    Private Sub LoadDirTree()
        Dim bsd As BlueSkyDirectory
        Dim e As NorteVo.Parsers.GetDirectoryTree = Nothing
        Dim systemPath As String = ""
        Try
            systemPath = System.AppDomain.CurrentDomain.BaseDirectory
            If systemPath(systemPath.Length - 1) <> "\" Then systemPath &= "\"
            bsd = New BlueSkyDirectory

            ' The scanner's own default pattern is kept unless the caller supplied a pattern other
            ' than "*".
            If m_FileSearchPattern <> "*" Then bsd.SearchPattern = m_FileSearchPattern

            m_BSDirectory = bsd.GetDirectoryTreeNodesAndFiles(m_WorkingPath)
            bsd.LoadTreeFromBSN(Me.DirTree, m_BSDirectory, True, m_DirectoryName)

            If DirTree.Nodes.Count > 0 Then
                DirTree.Nodes(0).Expanded = True
                ' Every tree node's Tag is read as a BlueSkyDirectoryNode here and in the Find
                ' methods, so every node's Tag must hold one.
                m_DataTable = bsd.LoadDataTableFromBSN(CType(DirTree.Nodes(0).Tag, BlueSkyDirectoryNode), m_DirectoryName)
                Me.grd.DataSource = m_DataTable
                GridView1.Focus()
                'Notice that the node root is made of two segment, the first segment being a repeat 
                'of the second. Therefore, we will remove the repeating segment
                If InStr(CType(DirTree.Nodes(0).Tag, BlueSkyDirectoryNode).FullPath, "\\") > 0 Then CType(DirTree.Nodes(0).Tag, BlueSkyDirectoryNode).FullPath = CType(DirTree.Nodes(0).Tag, BlueSkyDirectoryNode).FullPath.Replace("\\", "\")
                Me.lblCurrentPath.Text = CType(DirTree.Nodes(0).Tag, BlueSkyDirectoryNode).RelativePath
            End If

        Catch ex As Exception
            HideLoadingCircle()
            Call Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            HideLoadingCircle()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the first selected node rather than from the event arguments. The
    ''' label shows the node's first column value, and the path line shows the node's relative path.
    ''' </summary>
    Private Sub DirTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles DirTree.FocusedNodeChanged
        Dim bsd As BlueSkyDirectory
        Dim treeNode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedDirectoryNode()
        If treeNode IsNot Nothing Then
            bsd = New BlueSkyDirectory
            m_DataTable = bsd.LoadDataTableFromBSN(CType(treeNode.Tag, BlueSkyDirectoryNode), m_DirectoryName)
            Me.grd.DataSource = m_DataTable
            GridView1.Focus()
            Me.lblDirectoryName.Text = CStr(treeNode(0))
            If treeNode.Tag IsNot Nothing Then
                If TypeOf treeNode.Tag Is BlueSkyDirectoryNode Then
                    Me.lblCurrentPath.Text = CType(treeNode.Tag, BlueSkyDirectoryNode).RelativePath
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the first selected tree node, or Nothing when the selection is empty; most handlers
    ''' treat this as the current folder.
    ''' </summary>
    Private Function GetSelectedDirectoryNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim treeNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        If DirTree.Selection IsNot Nothing AndAlso DirTree.Selection.Count > 0 AndAlso DirTree.Selection(0) IsNot Nothing Then
            treeNode = DirTree.Selection(0)
        End If
        Return treeNode
    End Function

    ''' <summary>
    ''' Places the circle in the middle of the grid and clamps it to the grid's top-left
    ''' corner. With the designer layout (grid at 52,35, 565 by 326; circle 33 by 31): X = 52 +
    ''' 565 / 2 - 33 / 2 = 318; Y = 35 + 326 / 2 - 31 / 2 = 182.5, giving 182.
    ''' </summary>
    Private Function LoadingCircleLocation() As Point
        Dim pnt As New Point()
        pnt.X = CInt(Me.grd.Location.X + Me.grd.Width / 2 - Me.LoadingCircle.Width / 2)
        pnt.Y = CInt(Me.grd.Location.Y + Me.grd.Height / 2 - Me.LoadingCircle.Height / 2)
        If pnt.X < Me.grd.Location.X Then pnt.X = Me.grd.Location.X
        If pnt.Y < Me.grd.Location.Y Then pnt.Y = Me.grd.Location.Y
        Return pnt
    End Function

    ''' <summary>
    ''' Hides and deactivates the circle before moving it, then shows and reactivates it at the
    ''' grid's centre.
    ''' </summary>
    Private Sub ShowLoadingCircle()
        Me.LoadingCircle.Visible = False
        LoadingCircle.Active = False

        'Position the location of the LoadingCircle
        Me.LoadingCircle.Location = LoadingCircleLocation()
        Me.LoadingCircle.Visible = True
        LoadingCircle.Active = True

        'Solves the not loading into MDI child
        Application.DoEvents()

    End Sub
    Private Sub HideLoadingCircle()
        Me.LoadingCircle.Visible = False
        LoadingCircle.Active = False
        'Solves the not loading into MDI child
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Only a circle that is already shown is moved; this never makes the circle visible.
    ''' </summary>
    Private Sub ShowLoadingCircleOnFormResize()
        ' This only moves a circle that is already shown.
        If Not Me.LoadingCircle.Visible Then Exit Sub

        'Position the location of the LoadingCircle
        Me.LoadingCircle.Location = LoadingCircleLocation()
    End Sub
    Private Sub SetupListView()
    End Sub

    ''' <summary>
    ''' Builds the tree and swallows any exception, hiding the loading circle in every case.
    ''' </summary>
    Private Sub InitForm()
        Try
            LoadDirTree()
        Catch ex As Exception
        Finally
            HideLoadingCircle()
        End Try
    End Sub

    ''' <summary>
    ''' Parses a delimited query list into a table with ID, QUERY and LOCATION columns. Empty lines
    ''' are dropped, and because the loop starts at index 1 the first remaining line never becomes a
    ''' row. Fewer than two lines returns Nothing rather than an empty table. Each parsed line needs
    ''' at least six fields.
    ''' </summary>
    Public Function BuildDataTableFromQueryListResults(ByVal QueriesResult As String, ByVal appSep As String, ByVal lineSep As String, ByVal BlueSkyHomePath As String) As DataTable
        Dim arAppSeps() As String = New String(1) {}
        arAppSeps(0) = appSep
        Dim arLineSeps() As String = New String(1) {}
        arLineSeps(0) = lineSep
        Dim arLines() As String
        Dim arFields() As String
        Dim dt As DataTable = Nothing
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim Location As String = ""
        arLines = QueriesResult.Split(arLineSeps, StringSplitOptions.RemoveEmptyEntries)
        If arLines.GetUpperBound(0) > 0 Then
            'format of each line
            'QueryID & d_delim & QueryName & d_delim & QueryType & d_delim & QueryText & d_delim & UserFolder & lineSep
            'NOTE THAT UserFolder will produce the saved location of the query. In this case, we will not be
            'using the userid as the list is supposed to be all termporary queries
            dt = New DataTable("Queries")
            dc = New DataColumn("ID", GetType(System.Int32))
            dt.Columns.Add(dc)
            dc = New DataColumn("QUERY", GetType(System.String))
            dt.Columns.Add(dc)
            dc = New DataColumn("LOCATION", GetType(System.String))
            dt.Columns.Add(dc)
            For cnt As Integer = 1 To arLines.GetUpperBound(0)
                Dim linestring As String
                linestring = arLines(cnt)
                arFields = linestring.Split(arAppSeps, StringSplitOptions.None)
                dr = dt.NewRow
                ' Field 0 is stored in an Int32 column, so a non-numeric ID makes the DataRow
                ' assignment throw.
                dr("ID") = arFields(0)
                dr("QUERY") = arFields(3)
                Location = arFields(5)
                ' Strips the home path from the stored location; for example, a home of "C:\Home"
                ' turns "C:\Home\Temp" into "\Temp".
                Location = Location.Replace(BlueSkyHomePath, "")
                dr("LOCATION") = Location
                dt.Rows.Add(dr)
            Next
        End If
        Return dt
    End Function
    ''' <summary>
    ''' Looks a node up by the snapshot node's FullPath only, so a node from a newer scan still
    ''' matches as long as its path is unchanged.
    ''' </summary>
    Public Function FindTreeListNode(ByVal bsn As BlueSkyDirectoryNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Return FindTreeListNode(bsn.FullPath)
    End Function

    ''' <summary>
    ''' Depth-first search of the whole tree, comparing FullPath without regard to case. It returns
    ''' the first match in pre-order, or Nothing.
    ''' </summary>
    Public Function FindTreeListNode(ByVal FullPath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim foundNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tln In DirTree.Nodes
            If CType(tln.Tag, BlueSkyDirectoryNode).FullPath.ToUpper = FullPath.ToUpper Then
                foundNode = tln
                Exit For
            Else
                foundNode = FindTreeListNode(FullPath, tln)
                If foundNode IsNot Nothing Then
                    Exit For
                End If
            End If
        Next

        Return foundNode

    End Function

    ''' <summary>
    ''' Searches the descendants of ParentNode recursively; ParentNode itself is not compared.
    ''' </summary>
    Public Function FindTreeListNode(ByVal FullPath As String, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim foundNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tln In ParentNode.Nodes
            If CType(tln.Tag, BlueSkyDirectoryNode).FullPath.ToUpper = FullPath.ToUpper Then
                foundNode = tln
                Exit For
            Else
                foundNode = FindTreeListNode(FullPath, tln)
                If foundNode IsNot Nothing Then
                    Exit For
                End If
            End If
        Next

        Return foundNode

    End Function

    ''' <summary>
    ''' Same depth-first, case-insensitive search as FindTreeListNode, but matched on RelativePath,
    ''' so the argument must use the same form as the nodes' RelativePath values.
    ''' </summary>
    Public Function FindTreeListNodeByRelativePath(ByVal RelativePath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim foundNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tln In DirTree.Nodes
            If CType(tln.Tag, BlueSkyDirectoryNode).RelativePath.ToUpper = RelativePath.ToUpper Then
                foundNode = tln
                Exit For
            Else
                foundNode = FindTreeListNodeByRelativePath(RelativePath, tln)
                If foundNode IsNot Nothing Then
                    Exit For
                End If
            End If
        Next

        Return foundNode

    End Function

    Public Function FindTreeListNodeByRelativePath(ByVal RelativePath As String, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim foundNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each tln In ParentNode.Nodes
            If CType(tln.Tag, BlueSkyDirectoryNode).RelativePath.ToUpper = RelativePath.ToUpper Then
                foundNode = tln
                Exit For
            Else
                foundNode = FindTreeListNodeByRelativePath(RelativePath, tln)
                If foundNode IsNot Nothing Then
                    Exit For
                End If
            End If
        Next

        Return foundNode

    End Function

    ''' <summary>
    ''' Makes Open, the separator and Delete visible every time the grid menu opens.
    ''' </summary>
    Private Sub PopupMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupMenu.Opening
        Dim lviSelected As System.Windows.Forms.ListViewItem = Nothing
        Me.OpenToolStripMenuItem.Visible = True
        Me.Sep1ToolStripMenuItem.Visible = True
        Me.DeleteToolStripMenuItem.Visible = True
    End Sub
    ''' <summary>
    ''' Acts on the focused grid row. A folder row moves the tree focus, which reloads the grid
    ''' through DirTree_FocusedNodeChanged. A file row is submitted through the double-click path in
    ''' dialog modes, or raised as OpenFile in Explorer mode. Errors are shown with a "[Click:
    ''' Select]" suffix.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim bsn As BlueSkyDirectoryNode
        Dim dr As DataRow
        Dim fulllPath As String
        Dim lviSelected As System.Windows.Forms.ListViewItem = Nothing
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        bsn = Nothing

        Try

            dr = GridView1.GetDataRow(GridView1.FocusedRowHandle)
            If dr IsNot Nothing Then
                bsn = Nothing
                If Not IsDBNull(dr.Item("BSDirNode")) Then
                    bsn = CType(dr.Item("BSDirNode"), BlueSkyDirectoryNode)
                End If
            End If

            If bsn IsNot Nothing Then
                If bsn.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    tln = FindTreeListNode(bsn)
                    If tln IsNot Nothing Then
                        DirTree.FocusedNode = tln
                    End If
                End If
                If bsn.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                    If m_DialogType <> DialogTypes.Explorer Then
                        GridView1_DoubleClick(sender, e)
                    Else
                        fulllPath = bsn.FullPath
                        RaiseEvent OpenFile(fulllPath)
                    End If
                End If
            End If

        Catch ex As Exception
            Call Globals.bsMessageBox(ex.Message & "[Click: Select]", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        btnDelete_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Sets the Enter-key guard here as well, and clears it in Finally, even though
    ''' btnNewFolder_Click sets and clears it itself.
    ''' </summary>
    Private Sub NewFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFolderToolStripMenuItem.Click
        Try
            m_IgnoreEnterKey = True
            Me.btnNewFolder_Click(sender, e)
        Catch ex As Exception
            Call Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            m_IgnoreEnterKey = False
        End Try

    End Sub

    ''' <summary>
    ''' Records where a possible drag began. Nothing is recorded for a right click, while a modifier
    ''' key is held, or for a press outside a data row, since RowHandle is then negative.
    ''' </summary>
    Private Sub GridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseDown
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        If m_DialogType <> DialogTypes.Explorer Then Exit Sub

        ' Reset previously stored data, because a mouse is clicked 
        ' not over a row or dragging was canceled without calling DragDrop
        downHitInfo = Nothing
        Dim hitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = view.CalcHitInfo(New Point(e.X, e.Y))
        If Control.ModifierKeys <> Keys.None Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left And hitInfo.RowHandle >= 0 Then downHitInfo = hitInfo
    End Sub

    Private Sub GridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseMove
        If m_DialogType <> DialogTypes.Explorer Then Exit Sub

        ' The purpose is to drag a row only when a mouse has moved enough from the mouse down point
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        ' The rectangle is centred on the press point and sized by the system drag size; with a 4
        ' by 4 size and a press at (100, 50) it spans 98 to 102 and 48 to 52, so moving to (103,
        ' 50) starts the drag.
        If e.Button = Windows.Forms.MouseButtons.Left And Not downHitInfo Is Nothing Then

            ' Create a rectangle using the DragSize, with the mouse position being
            ' at the center of the rectangle.
            Dim s As Size = SystemInformation.DragSize
            Dim dragRect As New Rectangle(New Point( _
            downHitInfo.HitPoint.X - s.Width / 2, _
            downHitInfo.HitPoint.Y - s.Height / 2), s)

            Dim p As New Point(e.X, e.Y)
            ' If the mouse moves outside the rectangle, start the drag.
            If Not dragRect.Contains(p) Then

                Dim dr As DataRow
                dr = view.GetDataRow(downHitInfo.RowHandle)
                Dim bsn As BlueSkyDirectoryNode = Nothing
                If dr IsNot Nothing Then
                    bsn = Nothing
                    If Not IsDBNull(dr.Item("BSDirNode")) Then
                        bsn = CType(dr.Item("BSDirNode"), BlueSkyDirectoryNode)
                    End If
                End If

                If bsn IsNot Nothing Then
                    ' Records the current folder before dragging, because DoDragDrop blocks until
                    ' the drop ends.
                    m_DragFromNode = GetSelectedDirectoryNode()
                    ' Begin dragging
                    view.GridControl.DoDragDrop(bsn, DragDropEffects.Move)
                    downHitInfo = Nothing
                    ' Marks the mouse move as handled so the grid does not also process it after
                    ' the drag.
                    DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drop coordinates arrive in screen space and are converted to tree client space before
    ''' hit-testing the target folder node.
    ''' </summary>
    Private Sub DirTree_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DirTree.DragDrop
        Dim mypt As System.Drawing.Point = New Point(e.X, e.Y)
        Dim cpoint As System.Drawing.Point = DirTree.PointToClient(mypt)
        Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo
        hitInfo = DirTree.CalcHitInfo(cpoint)
        Dim bsd As BlueSkyDirectory = New BlueSkyDirectory
        Dim SourceBSN As BlueSkyDirectoryNode
        Dim dir As String
        Dim nodeTLN As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim formats() As String
        Dim filename As String
        Dim sourceUncFullPath As String
        Dim targetFullPath As String
        Dim MovedFilePath As String
        Dim stpWatch As Stopwatch = Nothing
        Dim BlueSkyWS As LanreVex.LanreVexWebServices = Nothing

        Try
            formats = e.Data.GetFormats(True)
            Select Case formats(0)
                Case "NorteVo.BlueSkyDirectoryNode"
                    nodeTLN = hitInfo.Node
                    If nodeTLN IsNot Nothing Then
                        SourceBSN = CType(e.Data.GetData("NorteVo.BlueSkyDirectoryNode"), BlueSkyDirectoryNode)

                        ' The target path is the dropped-on folder plus the source file name; for
                        ' example, "C:\W\A\x.xml" dropped on "C:\W\B" gives "C:\W\B\x.xml", which
                        ' is compared with the source path without regard to case.
                        filename = bsd.ExtractFileName(SourceBSN.FullPath)
                        sourceUncFullPath = SourceBSN.FullPath
                        dir = CType(nodeTLN.Tag, BlueSkyDirectoryNode).FullPath
                        If dir(dir.Length - 1) <> "\" Then dir &= "\"
                        targetFullPath = dir & filename
                        If sourceUncFullPath.ToUpper <> targetFullPath.ToUpper Then
                        End If

                    End If
            End Select

        Catch ex As Exception
            HideLoadingCircle()
            Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            HideLoadingCircle()
        End Try

    End Sub

    ''' <summary>
    ''' Allows a move only when the first data format is the dragged node type; any other drag is
    ''' refused.
    ''' </summary>
    Private Sub DirTree_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DirTree.DragEnter
        Dim formats() As String
        formats = e.Data.GetFormats(True)
        Select Case formats(0)
            Case "NorteVo.BlueSkyDirectoryNode"
                e.Effect = DragDropEffects.Move
            Case Else
                e.Effect = DragDropEffects.None
        End Select
    End Sub

    Private Sub TreeMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TreeMenu.Opening

    End Sub

    Private Sub NewFolderToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFolderToolStripMenuItem1.Click
        btnNewFolder_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Does nothing when no folder is selected or when the selected node is the root (Level 0), and
    ''' acts only on nodes of Directory type.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click
        Dim bsn As BlueSkyDirectoryNode
        Dim treeToDelete As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim dir As String
        dir = ""
        Dim parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        treeToDelete = GetSelectedDirectoryNode()

        If treeToDelete Is Nothing Then Exit Sub
        If treeToDelete.Level = 0 Then Exit Sub
        bsn = CType(treeToDelete.Tag, BlueSkyDirectoryNode)
        If bsn.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
            Try
                parentNode = treeToDelete.ParentNode
                If parentNode IsNot Nothing AndAlso parentNode.Tag IsNot Nothing Then
                    dir = CType(parentNode.Tag, BlueSkyDirectoryNode).FullPath
                End If
            Catch ex As Exception
                Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Finally
                HideLoadingCircle()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Resolves any folder typed into the box, requires a non-blank file name, then joins the
    ''' selected folder's FullPath, a backslash and the typed name. Doubled backslashes are
    ''' collapsed, and the default extension is added when the result has none. Save and SaveAs
    ''' refuse a path that already exists. On success it fills the path properties, sets Status to
    ''' True, and closes the form.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim bsn As BlueSkyDirectoryNode = Nothing
        Dim rn As String = ""
        Dim fileExists As Boolean
        Dim nodeTLN As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim eol As String = vbCrLf
        Dim ext As String = ""

        Call Me.ResolveDirectory()
        If txtFileName.Text.Trim = "" Then
            Globals.bsMessageBox("Please enter a file name", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Validation")
            Exit Sub
        End If

        nodeTLN = Me.GetSelectedDirectoryNode
        ' Assumes a tree node is selected; the folder is the selection, not the row focused in the
        ' grid.
        bsn = CType(nodeTLN.Tag, BlueSkyDirectoryNode)

        If bsn IsNot Nothing Then
            m_FullPath = bsn.FullPath
            If m_FullPath(m_FullPath.Length - 1) <> "\" Then m_FullPath &= "\"
            m_FullPath &= txtFileName.Text
            m_FullPath = m_FullPath.Replace("\\", "\")
            ext = System.IO.Path.GetExtension(m_FullPath)
            If ext Is Nothing Then ext = ""
            If ext.Trim = "" Then
                ' Path.GetExtension returns an empty string for "plan." as well as for "plan", so
                ' both become "plan.XML" under the default extension instead of "plan..XML".
                If m_FullPath.EndsWith(".") Then m_FullPath = m_FullPath.Substring(0, m_FullPath.Length - 1)
                m_FullPath &= m_DefaultExtension
            End If
        End If

        If m_DialogType = DialogTypes.Save Or m_DialogType = DialogTypes.SaveAs Then
            fileExists = System.IO.File.Exists(m_FullPath)
            If fileExists Then
                Globals.bsMessageBox(txtFileName.Text & " already exists.  You cannot overwrite an existing file", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If
        End If

        Try
            ' Failures while splitting the path are ignored, leaving these properties unchanged,
            ' and Status is still set to True.
            m_FileName = System.IO.Path.GetFileName(m_FullPath)
            m_Directory = System.IO.Path.GetDirectoryName(m_FullPath)
            m_FileNameNoExtension = System.IO.Path.GetFileNameWithoutExtension(m_FullPath)
        Catch ex As Exception
        End Try

        m_Status = True
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Delete File OR Directory
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim bsn As BlueSkyDirectoryNode = Nothing
        Dim fulllPath As String = ""
        Dim dir As String
        Dim MovedFilePath As String = ""
        Dim lviSelected As System.Windows.Forms.ListViewItem = Nothing
        Dim tnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        dir = ""
        parentNode = Nothing
        Dim dr As DataRow = Nothing
        Dim fn As String
        dr = Nothing
        fn = ""

        Try
            m_IgnoreEnterKey = True
            dr = GridView1.GetDataRow(GridView1.FocusedRowHandle)

            If dr IsNot Nothing Then
                bsn = Nothing
                If Not IsDBNull(dr.Item("BSDirNode")) Then
                    bsn = CType(dr.Item("BSDirNode"), BlueSkyDirectoryNode)
                End If
            End If

            If bsn IsNot Nothing Then
                dir = ""
                If bsn IsNot Nothing Then
                    Dim fi As New System.IO.FileInfo(bsn.FullPath)
                    ' FileInfo of a folder path still gives its parent, so dir is the folder that
                    ' contained the deleted item.
                    dir = fi.Directory.FullName
                End If

                If bsn.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    Try
                        Try
                            fulllPath = bsn.FullPath
                            If System.IO.Directory.Exists(fulllPath) Then
                                If Globals.bsMessageBox("Delete Folder: " & bsn.Name & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then
                                    ' Directory.Delete without a recursive flag throws on a
                                    ' non-empty folder; the inner Catch reports that, and the tree
                                    ' is left unchanged.
                                    System.IO.Directory.Delete(fulllPath)
                                    Me.LoadDirTree()
                                    If dir Is Nothing Then dir = ""
                                    If dir.Trim <> "" Then
                                        tnode = FindTreeListNode(dir)
                                        DirTree.SetFocusedNode(tnode)
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Call Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                        End Try
                    Catch ex As Exception
                        Call Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                    Finally
                        HideLoadingCircle()
                    End Try

                Else
                    Try
                        fulllPath = bsn.FullPath
                        If System.IO.File.Exists(fulllPath) Then
                            If Globals.bsMessageBox("Delete file: " & System.IO.Path.GetFileName(fulllPath) & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then
                                If m_DeleteAction = DeleteActions.DeleteTheFile Then
                                    System.IO.File.Delete(fulllPath)
                                    Me.LoadDirTree()
                                    If dir Is Nothing Then dir = ""
                                    If dir.Trim <> "" Then
                                        tnode = FindTreeListNode(dir)
                                        DirTree.SetFocusedNode(tnode)
                                    End If
                                Else
                                    ' The grid row is removed even though the file stays on disk;
                                    ' the next LoadDirTree will list it again unless the
                                    ' DeleteFile handler removed it.
                                    RaiseEvent DeleteFile(fulllPath)
                                    If dr IsNot Nothing Then
                                        m_DataTable.Rows.Remove(dr)
                                    End If

                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Call Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                    End Try
                End If
            End If

        Catch ex As Exception
            Call Globals.bsMessageBox(ex.Message & "[btnDelete: Select]", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            m_IgnoreEnterKey = False
        End Try

    End Sub

    ''' <summary>
    ''' Opens the folder picker just below the folder label, 2 pixels under it, converting the
    ''' label's pnlHeader coordinates to screen space. The current folder is preselected in the
    ''' picker. When the picker reports success, the chosen node is focused in the tree and its name
    ''' is shown on the label.
    ''' </summary>
    Private Sub btnGetFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetFolders.Click
        Dim frmGetFolder As SelectFromDirectoryTree
        Dim bsn As BlueSkyDirectoryNode
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim nsn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim screenPoint As Point = New Point()
        Dim pointToParent As Point = New Point()

        frmGetFolder = New SelectFromDirectoryTree(m_BSDirectory, Me.m_DirectoryName)
        tln = GetSelectedDirectoryNode()
        If tln IsNot Nothing Then frmGetFolder.SelectedNode = CType(tln.Tag, BlueSkyDirectoryNode)

        screenPoint.X = lblDirectoryName.Location.X
        screenPoint.Y = lblDirectoryName.Location.Y + lblDirectoryName.Height + 2
        pointToParent = pnlHeader.PointToScreen(screenPoint)
        frmGetFolder.StartPosition = FormStartPosition.Manual
        frmGetFolder.Location = pointToParent
        frmGetFolder.ShowDialog()
        If frmGetFolder.Status Then
            bsn = frmGetFolder.SelectedNode
            If bsn IsNot Nothing Then
                nsn = FindTreeListNode(bsn)
                If nsn IsNot Nothing Then
                    Me.DirTree.FocusedNode = nsn
                    lblDirectoryName.Text = CStr(nsn(0))
                End If
            End If
        End If
        frmGetFolder.Dispose()
    End Sub

    Private Sub lblDirectoryName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDirectoryName.Click
        btnGetFolders_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Moves the tree focus to the parent folder; the root has no parent, so this does nothing
    ''' there.
    ''' </summary>
    Private Sub btnFolderUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolderUp.Click
        Dim nodeTLN As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedDirectoryNode()

        If nodeTLN IsNot Nothing AndAlso nodeTLN.ParentNode IsNot Nothing Then
            Me.DirTree.FocusedNode = nodeTLN.ParentNode
        End If
    End Sub

    ''' <summary>
    ''' Prompts for a name and creates it inside the selected folder, then reloads the tree. An
    ''' existing folder of that name, a cancelled prompt, or no selection leaves everything
    ''' unchanged.
    ''' </summary>
    Private Sub btnNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFolder.Click
        Dim Dir As String = ""
        Dim bsn As BlueSkyDirectoryNode
        Dim enter As EnterFolderName
        Dim nodeTLN As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim prevPath As String = ""

        Try
            m_IgnoreEnterKey = True

            nodeTLN = GetSelectedDirectoryNode()
            If nodeTLN IsNot Nothing AndAlso nodeTLN.Tag IsNot Nothing Then
                bsn = CType(nodeTLN.Tag, BlueSkyDirectoryNode)

                prevPath = ""
                If bsn IsNot Nothing Then
                    ' As with FileInfo in btnDelete_Click, this gives the parent of the selected
                    ' folder, not the folder itself.
                    Dim fi As New System.IO.FileInfo(bsn.FullPath)
                    prevPath = fi.Directory.FullName

                End If


                If bsn IsNot Nothing Then
                    Dir = bsn.FullPath
                    If Dir(Dir.Length - 1) <> "\" Then Dir &= "\"

                    enter = New EnterFolderName
                    enter.ShowDialog()

                    If enter.Status Then
                        Dir &= enter.SelectedFolderName
                        If Not System.IO.Directory.Exists(Dir) Then
                            System.IO.Directory.CreateDirectory(Dir)
                            If prevPath Is Nothing Then prevPath = ""
                            If prevPath.Trim <> "" Then
                                nodeTLN = FindTreeListNode(prevPath)
                                Me.DirTree.SetFocusedNode(nodeTLN)
                            End If
                            LoadDirTree()
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            Call Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            m_IgnoreEnterKey = False
        End Try
    End Sub

    ''' <summary>
    ''' A single click fills the file name box from a file row and clears it for a folder row;
    ''' either way the row's relative path is shown. It does not change the tree focus.
    ''' </summary>
    Private Sub GridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.Click
        Dim bsn As BlueSkyDirectoryNode
        Dim dr As DataRow
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim fileName As String = ""
        tln = Nothing

        Try
            dr = GridView1.GetDataRow(GridView1.FocusedRowHandle)

            If dr IsNot Nothing Then
                bsn = Nothing
                fileName = ""
                If Not IsDBNull(dr.Item("BSDirNode")) Then
                    bsn = CType(dr.Item("BSDirNode"), BlueSkyDirectoryNode)
                End If
                If Not IsDBNull(dr.Item("Name")) Then
                    fileName = CType(dr.Item("Name"), String)
                End If

                If bsn IsNot Nothing Then
                    If bsn.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                        txtFileName.Text = bsn.FileName
                    End If
                    If bsn.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                        txtFileName.Text = ""
                    End If
                    lblCurrentPath.Text = bsn.RelativePath
                End If
            End If

        Catch ex As Exception
            Call Globals.bsMessageBox(ex.Message & "[Click: Select]", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for the grid: Space acts as a click, Enter as a double-click unless the
    ''' guard flag is set, Left as folder-up, and Delete as delete. Exceptions from these handlers
    ''' are swallowed here.
    ''' </summary>
    Private Sub GridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridView1.KeyUp
        Dim eventTemp As System.EventArgs = New System.EventArgs()
        Try
            If e.KeyCode = Keys.Space Then
                GridView1_Click(sender, eventTemp)
            End If
            If e.KeyCode = Keys.Enter AndAlso Not m_IgnoreEnterKey Then
                GridView1_DoubleClick(sender, eventTemp)
            End If
            If e.KeyCode = Keys.Left Then
                btnFolderUp_Click(sender, eventTemp)
            End If
            If e.KeyCode = Keys.Delete Then
                btnDelete_Click(sender, eventTemp)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A folder row opens that folder in the tree; a file row puts its name in the box and submits
    ''' through btnOK_Click. In Save and SaveAs modes that submit refuses the existing file and
    ''' shows the overwrite message, so only Open mode closes the form this way.
    ''' </summary>
    Private Sub GridView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.DoubleClick
        Dim bsn As BlueSkyDirectoryNode
        Dim dr As DataRow
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim fileName As String = ""
        tln = Nothing

        Try
            dr = GridView1.GetDataRow(GridView1.FocusedRowHandle)

            If dr IsNot Nothing Then
                bsn = Nothing
                fileName = ""
                If Not IsDBNull(dr.Item("BSDirNode")) Then
                    bsn = CType(dr.Item("BSDirNode"), BlueSkyDirectoryNode)
                End If
                If Not IsDBNull(dr.Item("Name")) Then
                    fileName = CType(dr.Item("Name"), String)
                End If

                If bsn IsNot Nothing Then
                    If bsn.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                        tln = FindTreeListNode(bsn)
                        If tln IsNot Nothing Then
                            DirTree.FocusedNode = tln
                        End If
                    End If

                    If bsn.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                        txtFileName.Text = bsn.FileName
                        btnOK_Click(sender, e)

                    End If
                End If
            End If

        Catch ex As Exception
            Call Globals.bsMessageBox(ex.Message & "[DblClick: Open]", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
    End Sub

End Class
