' Shows a user's favorite reports as a two-level tree of folder nodes and report nodes, and lets
' the user open, edit, remove, rename, reorder and drag them between folders. LoadTheTree rebuilds
' every node from a freshly opened MyFavoriteReportsFile and records the server and user names.
' The context-menu and drag handlers reuse those names to open the file again, apply one change,
' call Cleanup, and usually call LoadTheTree again with a name to refocus. A node's
' StateImageIndex and Tag tell folders from reports: folders carry FOLDER_INDEX and a Nothing Tag,
' while reports carry the object returned by Clone.
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList

Public Class FavoritesTree
    ''' <summary>
    ''' These must match the image order in ImageList1.
    ''' </summary>
    Public Const FOLDER_INDEX As Integer = 0
    Public Const REPORT_INDEX As Integer = 1
    Public Const SHAREDREPORT_INDEX As Integer = 2

    ''' <summary>
    ''' Set by LoadTheTree; every later menu and drag action passes these two names to
    ''' MyFavoriteReportsFile, so LoadTheTree must run before any of them.
    ''' </summary>
    Private m_ServerName As String
    Private m_UserName As String
    Private m_HighlightColor As Color
    ''' <summary>
    ''' Raised by the Open menu and by double-click; the second argument is the report's
    ''' OwnershipType string.
    ''' </summary>
    Public Event OpenEvent(ByVal ReportPath As String, ByVal Type As String)

    ''' <summary>
    ''' The focus, selection and hide-selection backgrounds all get the skin's ControlDark color, so
    ''' a selected row looks the same whether or not the tree has focus.
    ''' </summary>
    Public Sub New()
        Call InitializeComponent()
        m_ServerName = ""
        m_UserName = ""
        m_HighlightColor = DevExpress.Skins.CommonSkins.GetSkin(FavTree.LookAndFeel).TranslateColor(System.Drawing.SystemColors.ControlDark)
        FavTree.Appearance.FocusedCell.BackColor = m_HighlightColor
        FavTree.Appearance.FocusedCell.BackColor2 = m_HighlightColor
        FavTree.Appearance.FocusedRow.BackColor = m_HighlightColor
        FavTree.Appearance.FocusedRow.BackColor2 = m_HighlightColor
        FavTree.Appearance.SelectedRow.BackColor = m_HighlightColor
        FavTree.Appearance.SelectedRow.BackColor2 = m_HighlightColor
        FavTree.Appearance.HideSelectionRow.BackColor = m_HighlightColor
        FavTree.Appearance.HideSelectionRow.BackColor2 = m_HighlightColor
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the whole tree, then focuses the node whose "Favorites" value equals
    ''' FocusNode, or the first report when FocusNode is Nothing or blank.
    ''' </summary>
    Public Sub LoadTheTree(ByVal ServerName As String, ByVal UserName As String, ByVal FocusNode As String, ByVal ExpandFocusNode As Boolean)
        Dim rpt As MyFavoriteReportsFile = Nothing
        Dim fav As FavoriteReportObject = Nothing
        Dim hasData As Boolean
        Dim focused As Boolean
        Dim expand As Boolean
        Dim ancestor As String = ""
        Dim rptNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim ownerNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim rootNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim firstRptNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim firstFolderNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim ListItems() As Object

        hasData = False
        focused = False
        ' This stays True unless FocusNode is found by name; while True, the Finally block
        ' collapses the tree.
        expand = True
        m_ServerName = ServerName
        m_UserName = UserName

        Try
            FavTree.Nodes.Clear()

            rpt = New MyFavoriteReportsFile(m_ServerName, m_UserName)
            rpt.Favorites.SortByGroupName()
            ' A new folder node is started each time GroupName differs from the previous entry's,
            ' so each group must arrive as one consecutive run. ancestor starts as "", so if the
            ' first entries have an empty GroupName, no folder is made, rootNode stays Nothing,
            ' and those reports are appended at root level.
            For Each r As FavoriteReportObject In rpt.Favorites

                If r.GroupName <> ancestor Then
                    ReDim ListItems(0)
                    ListItems(0) = r.GroupName
                    ' ownerNode is never assigned, so every folder node is a root node.
                    rootNode = FavTree.AppendNode(ListItems, ownerNode)
                    rootNode.Tag = Nothing
                    rootNode.StateImageIndex = FOLDER_INDEX
                    ancestor = r.GroupName
                    ' The focused flag only records the first folder created; that folder is
                    ' expanded when no FocusNode is given.
                    If Not focused Then
                        focused = True
                        firstFolderNode = rootNode
                    End If
                End If

                ReDim ListItems(1)
                ListItems(0) = r.ReportName
                ListItems(1) = r.Comment

                rptNode = FavTree.AppendNode(ListItems, rootNode)
                ' Handlers read this Tag back as a FavoriteReportObject; folder nodes leave it
                ' Nothing, which is how they are skipped.
                rptNode.Tag = r.Clone
                ' Exactly "OWNER" gets the report icon; any other value, including an empty
                ' string, gets the shared-report icon.
                If r.OwnershipType = "OWNER" Then
                    rptNode.StateImageIndex = REPORT_INDEX
                Else
                    rptNode.StateImageIndex = SHAREDREPORT_INDEX
                End If

                If Not hasData Then
                    hasData = True
                    firstRptNode = rptNode
                End If

            Next

            If FocusNode Is Nothing Then
                FocusNode = ""
            End If

            If FocusNode.Trim = "" Then
                If Not firstFolderNode Is Nothing Then
                    firstFolderNode.ExpandAll()
                End If
                If Not firstRptNode Is Nothing Then
                    FavTree.FocusedNode = firstRptNode
                End If
            Else

                rptNode = Nothing
                ' If several nodes share this value, the result is whichever one
                ' FindNodeByFieldValue returns.
                rptNode = FavTree.FindNodeByFieldValue("Favorites", FocusNode)

                If Not rptNode Is Nothing Then
                    FavTree.FocusedNode = rptNode
                    ' The node is found here, so expand is cleared and the Finally block leaves
                    ' the tree expanded as set.
                    FavTree.FocusedNode.Expanded = ExpandFocusNode
                    expand = False
                Else
                    ' the row that was the focus no longer exists, so focus on the top of the tree
                    FavTree.FocusedNode = firstRptNode
                End If
            End If

        Catch ex As Exception
        Finally
            If rpt IsNot Nothing Then
                Call rpt.Cleanup()
            End If
            rpt = Nothing
            ' This runs on every path except a successful name lookup. That includes the
            ' blank-FocusNode path, where it comes after ExpandAll.
            If expand Then
                FavTree.CollapseAll()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first selected node, or Nothing when the selection is missing or empty.
    ''' </summary>
    Private Function GetSelectedNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ChosenNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If FavTree.Selection IsNot Nothing Then
            If FavTree.Selection.Count > 0 Then
                If FavTree.Selection(0) IsNot Nothing Then
                    ChosenNode = FavTree.Selection(0)
                End If
            End If
        End If

        Return ChosenNode
    End Function

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        Dim SelectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim sel As FavoriteReportObject
        SelectedNode = GetSelectedNode()

        ' Folder nodes have no Tag, so opening a folder does nothing.
        If SelectedNode IsNot Nothing Then
            If SelectedNode.Tag IsNot Nothing Then
                sel = CType(SelectedNode.Tag, FavoriteReportObject)
                RaiseEvent OpenEvent(sel.ReportPath, sel.OwnershipType)
            End If
        End If

    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        Dim SelectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim ParentFolder As String = ""
        Dim sel As FavoriteReportObject = Nothing
        Dim frm As FavoriteReportsForm = Nothing

        Try
            Dim expanded As Boolean = False

            SelectedNode = GetSelectedNode()
            If SelectedNode IsNot Nothing Then
                If SelectedNode.Tag IsNot Nothing Then

                    ' The node's expanded state is read before the dialog, because LoadTheTree
                    ' replaces every node afterward.
                    expanded = SelectedNode.Expanded

                    sel = CType(SelectedNode.Tag, FavoriteReportObject)
                End If
            End If
            If sel IsNot Nothing Then
                ' Column 0 of the parent node is the folder name. A root-level report has no
                ' parent, so it gets an empty folder name.
                frm = New FavoriteReportsForm(m_ServerName, m_UserName, sel.ReportName, sel.ReportPath, sel.OwnershipType, ParentFolderName(SelectedNode), sel.Ordinal, sel.Comment)
                frm.ShowDialog()

                ' The tree is reloaded whether the dialog was accepted or cancelled. It refocuses
                ' by the node's column-0 text, so focus falls back to the first report if the
                ' dialog renamed it.
                LoadTheTree(m_ServerName, m_UserName, CStr(SelectedNode(0)), expanded)
            End If
        Catch ex As Exception
            Call bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If frm IsNot Nothing Then frm.Dispose()
            frm = Nothing
        End Try
    End Sub

    Private Sub mnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        Dim SelectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim sel As FavoriteReportObject = Nothing
        Dim Rpt As MyFavoriteReportsFile

        Try
            Dim expanded As Boolean = False

            SelectedNode = GetSelectedNode()
            If SelectedNode IsNot Nothing Then
                If SelectedNode.Tag IsNot Nothing Then

                    ' The parent folder's expanded state is kept, because the reload below
                    ' refocuses that folder rather than the removed report.
                    If SelectedNode.ParentNode IsNot Nothing Then expanded = SelectedNode.ParentNode.Expanded

                    sel = CType(SelectedNode.Tag, FavoriteReportObject)
                End If
            End If
            If sel IsNot Nothing Then
                Rpt = New MyFavoriteReportsFile(m_ServerName, m_UserName)
                ' The report is removed by ReportPath, not by name.
                Rpt.RemoveFavorite(sel.ReportPath)
                Rpt.Cleanup()
                Rpt = Nothing
                ' For a root-level report, ParentFolderName gives "", so LoadTheTree falls back to
                ' the first report.
                LoadTheTree(m_ServerName, m_UserName, ParentFolderName(SelectedNode), expanded)
            End If
        Catch ex As Exception
            '  do nothing
        End Try
    End Sub

    Private Sub mnuRefreshTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefreshTree.Click
        Dim SelectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim sel As FavoriteReportObject = Nothing
        Dim WasNodeFound As Boolean

        WasNodeFound = False

        SelectedNode = GetSelectedNode()
        If SelectedNode IsNot Nothing Then
            If SelectedNode.Tag IsNot Nothing Then
                sel = CType(SelectedNode.Tag, FavoriteReportObject)
                WasNodeFound = True
                ' Reports are refocused by ReportName. For a folder selection or an empty
                ' selection, Nothing is passed instead, and LoadTheTree turns it into "".
                LoadTheTree(m_ServerName, m_UserName, sel.ReportName, False)
            End If
        End If

        If Not WasNodeFound Then
            LoadTheTree(m_ServerName, m_UserName, Nothing, False)
        End If

    End Sub

    Private Sub FavTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FavTree.DoubleClick
        mnuOpen_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The highlight color is recomputed on each invalidation, so the selection colors follow a
    ''' skin change. The assignments mirror the constructor, and any failure is ignored.
    ''' </summary>
    Private Sub FavTree_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles FavTree.Invalidated
        Try
            m_HighlightColor = DevExpress.Skins.CommonSkins.GetSkin(FavTree.LookAndFeel).TranslateColor(System.Drawing.SystemColors.ControlDark)

            FavTree.Appearance.FocusedCell.BackColor = m_HighlightColor
            FavTree.Appearance.FocusedCell.BackColor2 = m_HighlightColor
            FavTree.Appearance.FocusedRow.BackColor = m_HighlightColor
            FavTree.Appearance.FocusedRow.BackColor2 = m_HighlightColor
            FavTree.Appearance.SelectedRow.BackColor = m_HighlightColor
            FavTree.Appearance.SelectedRow.BackColor2 = m_HighlightColor
            FavTree.Appearance.HideSelectionRow.BackColor = m_HighlightColor
            FavTree.Appearance.HideSelectionRow.BackColor2 = m_HighlightColor
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRename.Click
        Dim SelectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim frm As GetNameForm = Nothing
        Dim OldName As String = ""
        Dim NewName As String = ""
        Dim expanded As Boolean = False

        Try
            SelectedNode = GetSelectedNode()
            If SelectedNode IsNot Nothing Then
                ' Column 0 of whatever node is selected is taken as the old folder name; the
                ' node's kind is not checked here.
                OldName = CStr(SelectedNode(0))
                expanded = SelectedNode.Expanded
                frm = New GetNameForm()
                Call frm.Setup("New folder name: ", "Rename")
                frm.ShowDialog()
                ' Status is True only when the dialog was accepted. On cancel, nothing is written
                ' and the tree is not reloaded.
                If frm.Status Then
                    NewName = frm.NewName
                    Dim Rpt As New MyFavoriteReportsFile(m_ServerName, m_UserName)
                    Call Rpt.RenameFolder(OldName, NewName)
                    Call Rpt.Cleanup()
                    Rpt = Nothing
                    LoadTheTree(m_ServerName, m_UserName, NewName, expanded)
                End If
            End If
        Catch ex As Exception
            Call bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If frm IsNot Nothing Then frm.Dispose()
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim SelectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        ' The menu item is reset to visible on every opening, so hiding it for one report does not
        ' carry over to the next selection.
        mnuRename.Visible = True

        SelectedNode = GetSelectedNode()
        If SelectedNode IsNot Nothing Then
            ' Only REPORT_INDEX nodes hide Rename; folders and SHAREDREPORT_INDEX nodes keep it.
            If SelectedNode.StateImageIndex = REPORT_INDEX Then
                ' if the selected node is a report (state = 1), then turn off the rename menu 
                mnuRename.Visible = False
            End If
        End If

    End Sub

    Private Sub FavTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FavTree.DragDrop
        Dim node As TreeListNode = Nothing
        Dim targetNode As TreeListNode = Nothing
        Dim rpt As FavoriteReportObject = Nothing
        Dim isValidTarget As Boolean = False
        Dim formats() As String
        Dim KeyName As String = ""
        Dim reportPath As String = ""
        Dim newFolder As String = ""

        formats = e.Data.GetFormats(True)

        ' Only the first format the data object reports is checked, so a drag from elsewhere that
        ' lists another format first is ignored.
        If formats(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            isValidTarget = True
        Else
        End If

        If isValidTarget Then
            Dim pt As Point

            ' e.X and e.Y are screen coordinates and must be converted before hit-testing.
            pt = FavTree.PointToClient(New Point(e.X, e.Y))
            Dim info As TreeListHitInfo = FavTree.CalcHitInfo(pt)

            node = e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode")
            If node.StateImageIndex = FOLDER_INDEX Then
                ' folder nodes are not moved
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            targetNode = info.Node
            If targetNode Is Nothing Then
                ' dropped outside of any node
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            Dim FolderNode As TreeListNode = GetTopMostNode(targetNode)
            ' Only sources marked REPORT_INDEX are moved; other report nodes fall through with no
            ' change.
            If node.StateImageIndex = REPORT_INDEX Then    ' if source is a favorites report node, then ...

                If targetNode.StateImageIndex = REPORT_INDEX Then ' and the target is also a favorites report node, then ...

                    ' Reordering inside one folder only changes the node order in the tree;
                    ' MoveReport is not called.
                    If node.ParentNode Is targetNode.ParentNode Then
                        ' move within the same folder
                        Call FavTree.SetNodeIndex(node, FavTree.GetNodeIndex(targetNode))
                        e.Effect = DragDropEffects.None
                    Else
                        ' move to another folder 
                        KeyName = CStr(node(0))
                        rpt = CType(node.Tag, FavoriteReportObject)
                        reportPath = rpt.ReportPath
                        ' same folder as target
                        newFolder = ParentFolderName(targetNode)
                        Try
                            ' BeginSort and EndSort bracket the move so the tree updates once.
                            ' EndSort runs even if MoveNode throws.
                            FavTree.BeginSort()
                            FavTree.MoveNode(node, targetNode.ParentNode, True)
                        Catch ex As Exception
                        Finally
                            FavTree.EndSort()
                        End Try
                        ' The tree node is moved first, and then the change is written through
                        ' MoveReport by the report's path.
                        MoveReport(KeyName, reportPath, newFolder)
                        e.Effect = DragDropEffects.None
                    End If
                End If

                If targetNode.StateImageIndex = FOLDER_INDEX Then  ' if the target is a folder, then ...
                    KeyName = CStr(node(0))
                    rpt = CType(node.Tag, FavoriteReportObject)
                    reportPath = rpt.ReportPath
                    ' same folder as target
                    newFolder = CStr(targetNode(0))
                    Try
                        FavTree.BeginSort()
                        FavTree.MoveNode(node, targetNode, True)
                    Catch ex As Exception
                    Finally
                        FavTree.EndSort()
                    End Try
                    ' Setting the effect to None after the tree has already been changed by hand
                    ' keeps the drag source from applying a Move of its own.
                    e.Effect = DragDropEffects.None
                    MoveReport(KeyName, reportPath, newFolder)
                End If
            End If

        End If
    End Sub

    Private Sub FavTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FavTree.DragEnter
        Dim sourceNode As TreeListNode
        Dim formats() As String
        Dim isValidSource As Boolean = False

        formats = e.Data.GetFormats(True)

        If formats(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            isValidSource = True
        Else
        End If

        If isValidSource Then
            ' Folder sources get no drop effect, so the cursor shows a folder cannot be dragged.
            sourceNode = e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode")
            If sourceNode.StateImageIndex = FOLDER_INDEX Then
                'This node cannot be moved.
                e.Effect = DragDropEffects.None
            Else
                e.Effect = DragDropEffects.Move
            End If
        End If
    End Sub

    ''' <summary>
    ''' Climbs ParentNode links until it reaches a node with no parent. In this two-level tree, that
    ''' is the report's folder, or the node itself at root level.
    ''' </summary>
    Private Function GetTopMostNode(ByVal BasedOnNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode

        node = BasedOnNode
        Do While node.ParentNode IsNot Nothing
            node = node.ParentNode
        Loop

        Return node
    End Function

    ''' <summary>
    ''' Column 0 of the node's parent, which is the folder name; "" for a node at root level.
    ''' </summary>
    Private Function ParentFolderName(ByVal node As TreeListNode) As String
        If node.ParentNode Is Nothing Then Return ""
        Return CStr(node.ParentNode(0))
    End Function

    ''' <summary>
    ''' Opens the favorites file, moves the entry found by RptPath into NewFolder, and releases the
    ''' file. ReportName takes no part in the change.
    ''' </summary>
    Private Sub MoveReport(ByVal ReportName As String, ByVal RptPath As String, ByVal NewFolder As String)
        Dim rpt As MyFavoriteReportsFile = Nothing

        rpt = New MyFavoriteReportsFile(m_ServerName, m_UserName)
        Call rpt.MoveReport(RptPath, NewFolder)
        rpt.Cleanup()
        rpt = Nothing

    End Sub

    Private Sub mnuNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewFolder.Click
        Dim d As GetNameForm = Nothing
        Dim f As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim selectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim ListItems() As Object

        Try
            d = New GetNameForm()
            d.Setup("Folder Name: ", "New Folder")
            d.ShowDialog()
            If d.Status Then
                ReDim ListItems(0)
                ListItems(0) = d.NewName
                ' selectedNode is still Nothing, so the new folder is always appended at root
                ' level. The Nothing Tag and FOLDER_INDEX give it the same markers that
                ' LoadTheTree gives folder nodes.
                f = FavTree.AppendNode(ListItems, selectedNode)
                f.Tag = Nothing
                f.StateImageIndex = FOLDER_INDEX
            End If

        Catch ex As Exception
            Call bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If d IsNot Nothing Then d.Dispose()
            d = Nothing
        End Try
    End Sub

End Class
