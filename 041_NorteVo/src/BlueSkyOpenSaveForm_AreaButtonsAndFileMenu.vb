Imports System.IO
Imports System.IO.Directory
Imports System.Xml
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports NorteVo.LanreVex
Imports NorteVo.Parsers
Imports System.Xml.XPath
Imports System.Xml.Serialization

Partial Public Class BlueSkyOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Public Methods"

    ''' <summary>
    ''' Depth-first search from the tree roots. Each node is checked before its children, and the
    ''' first match in tree order wins. Matching ignores case, so "reports\sales" finds a node whose
    ''' RelativePath is "Reports\Sales". Returns Nothing when no node matches. Every node's Tag must
    ''' be a BlueSkyDirectoryNode.
    ''' </summary>
    Public Function FindTreeListNodeByRelativePath(ByVal RelativePath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim child As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim Found As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        For Each child In DirTree.Nodes
            Dim curDirectoryNode As BlueSkyDirectoryNode = CType(child.Tag, BlueSkyDirectoryNode)
            If curDirectoryNode.RelativePath.ToUpper = RelativePath.ToUpper Then
                Found = child
                Exit For
            Else
                ' The child's whole subtree is searched before the next root, so a deep match in
                ' an earlier branch beats a match in a later sibling.
                Found = Me.FindTreeListNodeByRelativePath(RelativePath, child)
                If Found IsNot Nothing Then Exit For
            End If
        Next
        FindTreeListNodeByRelativePath = Found
    End Function

    ''' <summary>
    ''' Searches only below ParentNode; ParentNode itself is never compared. A node with no children
    ''' returns Nothing.
    ''' </summary>
    Public Function FindTreeListNodeByRelativePath(ByVal RelativePath As String, ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim child As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim Found As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        For Each child In ParentNode.Nodes
            Dim curDirectoryNode As BlueSkyDirectoryNode = CType(child.Tag, BlueSkyDirectoryNode)
            If curDirectoryNode.RelativePath.ToUpper = RelativePath.ToUpper Then
                Found = child
                Exit For
            Else
                Found = Me.FindTreeListNodeByRelativePath(RelativePath, child)
                If Found IsNot Nothing Then Exit For
            End If
        Next
        FindTreeListNodeByRelativePath = Found
    End Function

#End Region

#Region "Events Handlers"

    ''' <summary>
    ''' Each area button follows the same order: set m_CurrentArea, restyle the buttons, reload the
    ''' tree, show or hide the tool buttons, then save the area as the start-in value. A new area
    ''' button needs a matching handler, and its style line must be added to every other handler.
    ''' </summary>
    Private Sub btnWorlds_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWorlds.Click

        ' Set Current Area
        m_CurrentArea = ServerAreas.World

        ' Set Border Styles
        btnWorlds.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        ' Exactly one area button carries the Office2003 style to mark the active area. All the
        ' others must be reset to UltraFlat.
        btnPerformanceBooks.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBookReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnUploadedFiles.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnOlapReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnMSOfficeQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat

        ' Load the new Directory Tree
        LoadDirTree()

        ' Set the state of the buttons
        btnNewFolder.Visible = True
        btnDelete.Visible = True
        btnFolderUp.Visible = True

        ' Set Last Area
        Dim Cfg As MyAppConfig = Nothing
        ' A failure to read or write the settings file is ignored. The area switch still takes
        ' effect; only the remembered start area is lost.
        Try
            Cfg = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            ' Each area writes its own fixed key: WORLD, QUERY, OLAPREPORTS, PERFORMANCEBOOKS,
            ' PERFORMANCEBOOKREPORTS, UPLOADEDFILES or MSOFFICEQUERIES.
            Cfg.ConfigSettings.ExplorerStartIn = "WORLD"
            Cfg.WriteConfigFile()
        Catch ex As Exception
            'Do Nothing
        Finally
            ' Cleanup runs even when WriteConfigFile throws. If the constructor throws, Cfg stays
            ' Nothing and Cleanup is skipped.
            If Cfg IsNot Nothing Then
                Cfg.Cleanup()
                Cfg = Nothing
            End If
        End Try

    End Sub

    Private Sub btnQueries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQueries.Click

        ' Set Current Area
        m_CurrentArea = ServerAreas.Queries

        ' Set Border Styles
        btnWorlds.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBooks.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBookReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        btnUploadedFiles.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnOlapReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnMSOfficeQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat

        ' Load the new Directory Tree
        LoadDirTree()

        ' Set the state of the buttons
        btnNewFolder.Visible = True
        btnDelete.Visible = True
        btnFolderUp.Visible = True

        ' Set last area
        Dim Cfg As MyAppConfig = Nothing
        Try
            Cfg = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            Cfg.ConfigSettings.ExplorerStartIn = "QUERY"
            Cfg.WriteConfigFile()
        Catch ex As Exception
            'Do Nothing
        Finally
            If Cfg IsNot Nothing Then
                Cfg.Cleanup()
                Cfg = Nothing
            End If
        End Try

    End Sub

    Private Sub btnOlapReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOlapReports.Click

        ' Set Current Area
        m_CurrentArea = ServerAreas.OlapReports

        ' Set Border Styles
        btnOlapReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        btnWorlds.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBooks.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBookReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnUploadedFiles.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnMSOfficeQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat

        ' Load the new Directory Tree
        LoadDirTree()

        ' Set the state of the buttons
        btnNewFolder.Visible = True
        btnDelete.Visible = True
        btnFolderUp.Visible = True

        ' Set last area
        Dim Cfg As MyAppConfig = Nothing
        Try
            Cfg = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            Cfg.ConfigSettings.ExplorerStartIn = "OLAPREPORTS"
            Cfg.WriteConfigFile()
        Catch ex As Exception
            'Do Nothing
        Finally
            If Cfg IsNot Nothing Then
                Cfg.Cleanup()
                Cfg = Nothing
            End If
        End Try

    End Sub

    Private Sub btnPerformanceBooks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPerformanceBooks.Click

        ' Set Current Area
        m_CurrentArea = ServerAreas.PerformanceBooks

        ' Set Border Styles
        btnWorlds.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBookReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBooks.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        btnUploadedFiles.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnOlapReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnMSOfficeQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat

        ' Load the new Directory Tree
        LoadDirTree()

        ' Set the state of the buttons
        btnNewFolder.Visible = False
        ' Performance books are the only area that hides New Folder, Delete and Folder Up. The
        ' context menu likewise hides New Folder there.
        btnDelete.Visible = False
        btnFolderUp.Visible = False

        ' Set Last Area
        Dim Cfg As MyAppConfig = Nothing
        Try
            Cfg = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            Cfg.ConfigSettings.ExplorerStartIn = "PERFORMANCEBOOKS"
            Cfg.WriteConfigFile()
        Catch ex As Exception
            'Do Nothing
        Finally
            If Cfg IsNot Nothing Then
                Cfg.Cleanup()
                Cfg = Nothing
            End If
        End Try

    End Sub

    Private Sub btnPerformanceBookReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPerformanceBookReports.Click

        ' Set Current Area
        m_CurrentArea = ServerAreas.PerformanceBookReports

        ' Set Border Styles
        btnWorlds.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBookReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        btnPerformanceBooks.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnUploadedFiles.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnOlapReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnMSOfficeQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat

        ' Load the new Directory Tree
        LoadDirTree()

        ' Set the state of the buttons
        btnNewFolder.Visible = True
        ' Performance book reports hide only the Delete button. New Folder and Folder Up stay
        ' available.
        btnDelete.Visible = False
        btnFolderUp.Visible = True

        ' Set Last Area
        Dim Cfg As MyAppConfig = Nothing
        Try
            Cfg = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            Cfg.ConfigSettings.ExplorerStartIn = "PERFORMANCEBOOKREPORTS"
            Cfg.WriteConfigFile()
        Catch ex As Exception
            'Do Nothing
        Finally
            If Cfg IsNot Nothing Then
                Cfg.Cleanup()
                Cfg = Nothing
            End If
        End Try

    End Sub

    Private Sub btnUploadedFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUploadedFiles.Click

        ' Set Current Area
        m_CurrentArea = ServerAreas.Files

        ' Set Border Styles
        btnWorlds.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBookReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBooks.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnUploadedFiles.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        btnOlapReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnMSOfficeQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat

        ' Load the new Directory Tree
        LoadDirTree()

        ' Set the state of the buttons
        btnNewFolder.Visible = True
        btnDelete.Visible = True
        btnFolderUp.Visible = True

        ' Set Last Area
        Dim Cfg As MyAppConfig = Nothing
        Try
            Cfg = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            Cfg.ConfigSettings.ExplorerStartIn = "UPLOADEDFILES"
            Cfg.WriteConfigFile()
        Catch ex As Exception
            'Do Nothing
        Finally
            If Cfg IsNot Nothing Then
                Cfg.Cleanup()
                Cfg = Nothing
            End If
        End Try

    End Sub

    Private Sub btnMSOfficeQueries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMSOfficeQueries.Click

        ' Set Current Area
        m_CurrentArea = ServerAreas.MSOfficeQueries

        ' Set Border Styles
        btnWorlds.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBookReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnPerformanceBooks.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnUploadedFiles.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnOlapReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        btnMSOfficeQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003

        ' Load the new Directory Tree
        LoadDirTree()

        ' Set the state of the buttons
        btnNewFolder.Visible = True
        btnDelete.Visible = True
        btnFolderUp.Visible = True

        ' Set last area
        Dim Cfg As MyAppConfig = Nothing
        Try
            Cfg = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            Cfg.ConfigSettings.ExplorerStartIn = "MSOFFICEQUERIES"
            Cfg.WriteConfigFile()
        Catch ex As Exception
            'Do Nothing
        Finally
            If Cfg IsNot Nothing Then
                Cfg.Cleanup()
                Cfg = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Menu items keep their visibility between openings, so every state is recomputed here. Later
    ''' blocks override earlier ones, and the m_Show* switches at the end hide an item whatever was
    ''' decided above, so moving a block changes the result.
    ''' </summary>
    Private Sub PopupMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupMenu.Opening
        Dim myItem As ListViewItem = Nothing
        Dim DirNode As BlueSkyDirectoryNode = Nothing
        Dim DataRow As DataRow = Nothing

        ' Cancel the context menu when it is switched off
        If m_ShowContextMenu = False Then
            ' Cancelling stops the menu from appearing at all, so none of the visibility rules
            ' below run.
            e.Cancel = True
            Exit Sub
        End If
        ' Roles starts hidden on every opening and is switched on only for performance books and
        ' worlds. It is hidden again below for non-Explorer dialogs.
        RolesToolStripMenuItem.Visible = False
        If m_CurrentArea = ServerAreas.World Then
            mnuVersioning.Visible = True
            mnuVersioningSeparator.Visible = True
        Else
            mnuVersioning.Visible = False
            mnuVersioningSeparator.Visible = False
        End If
        ' DataRow is Nothing when no data row has focus. A DBNull in BSDirNode also leaves DirNode
        ' as Nothing. In both cases the folder-only Delete rules below are skipped.
        DataRow = Me.GridView1.GetDataRow(Me.GridView1.FocusedRowHandle)
        'Get BlueSkyDirectoryNode for this ROW
        If DataRow IsNot Nothing Then
            DirNode = Nothing
            If Not IsDBNull(DataRow.Item("BSDirNode")) Then
                DirNode = CType(DataRow.Item("BSDirNode"), BlueSkyDirectoryNode)
            End If
        End If
        ' Enable/Disable based on dataTable
        If Not m_DataTable Is Nothing Then
            ' Open, Sep1 and Delete follow whether the current listing has any rows; the
            ' performance book rules below still hide Delete for a folder. When m_DataTable is
            ' Nothing, these three items keep the visibility they had at the previous opening.
            If m_DataTable.Rows.Count > 0 Then
                OpenToolStripMenuItem.Visible = True
                Sep1ToolStripMenuItem.Visible = True
                DeleteToolStripMenuItem.Visible = True
            Else
                OpenToolStripMenuItem.Visible = False
                Sep1ToolStripMenuItem.Visible = False
                DeleteToolStripMenuItem.Visible = False
            End If
        End If

        ' For Performance Books, only allow Delete for Files vs. Directories.
        If m_CurrentArea = ServerAreas.PerformanceBooks Then
            NewFolderToolStripMenuItem.Visible = False
            RolesToolStripMenuItem.Visible = True
            'Only allow the delete if the user has clicked a file, not a folder
            If Not DirNode Is Nothing Then
                If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    DeleteToolStripMenuItem.Visible = False
                End If
            End If
        End If

        ' For Performance Book Reports, allow NewFolder
        If m_CurrentArea = ServerAreas.PerformanceBookReports Then
            NewFolderToolStripMenuItem.Visible = True
            'Only allow the delete if the user has clicked a file, not a folder
            If Not DirNode Is Nothing Then
                If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    DeleteToolStripMenuItem.Visible = False
                End If
            End If
        End If

        ' For worlds, add Roles for all folders
        If m_CurrentArea = ServerAreas.World Then
            RolesToolStripMenuItem.Visible = True
        End If

        ' Disable Open for File Dialog
        If m_CurrentArea = ServerAreas.Files Then
            ' The uploaded files area never offers Open.
            OpenToolStripMenuItem.Visible = False
        End If

        ' Explorer Only Items (Olap Reports currently fall here)
        If m_CurrentArea = ServerAreas.OlapReports Then
            NewFolderToolStripMenuItem.Visible = True
            DeleteToolStripMenuItem.Visible = True
            RolesToolStripMenuItem.Visible = False
            ' Called from the administrator, OLAP reports offer only the management items. Open
            ' stays hidden, because nothing later turns it back on.
            If m_ConfigureForCalledFromAdministrator Then
                AddToFavoritesToolStripMenuItem.Visible = False
                ShareToolStripMenuItem.Visible = False
                OpenToolStripMenuItem.Visible = False
                Sep2ToolStripMenuItem.Visible = False
                ClearCacheToolStripMenuItem.Visible = False
            End If
        End If

        ' Explorer Only Items - MSOffice Queries - No Roles, but allow delete
        If m_CurrentArea = ServerAreas.MSOfficeQueries Then
            NewFolderToolStripMenuItem.Visible = True
            DeleteToolStripMenuItem.Visible = True
            RolesToolStripMenuItem.Visible = False
        End If

        ' Application settings/reports - No Roles. 
        If m_CurrentArea = ServerAreas.Application Then
            NewFolderToolStripMenuItem.Visible = True
            DeleteToolStripMenuItem.Visible = True
            RolesToolStripMenuItem.Visible = False
        End If

        'First default these off, then turn on if necessary
        AddToFavoritesToolStripMenuItem.Visible = False
        ShareToolStripMenuItem.Visible = False
        Sep2ToolStripMenuItem.Visible = False

        ' Favorites and Share are offered only in the Explorer dialog. Favorites is offered only
        ' for OLAP reports, and Share is offered for the application area only when
        ' m_ApplicationAllowSharing is set.
        If m_DialogType = DialogTypes.Explorer Then
            If m_CurrentArea = ServerAreas.MSOfficeQueries Or m_CurrentArea = ServerAreas.OlapReports Then
                If Not m_ConfigureForCalledFromAdministrator Then
                    If (m_CurrentArea = ServerAreas.OlapReports) Then
                        AddToFavoritesToolStripMenuItem.Visible = True
                    End If
                    ShareToolStripMenuItem.Visible = True
                    Sep2ToolStripMenuItem.Visible = True
                Else
                    AddToFavoritesToolStripMenuItem.Visible = False
                    ShareToolStripMenuItem.Visible = False
                    Sep2ToolStripMenuItem.Visible = False
                End If
            End If
            'Enable Share for the application area when sharing is allowed
            If m_CurrentArea = ServerAreas.Application Then
                If m_ApplicationAllowSharing Then
                    ShareToolStripMenuItem.Visible = True
                    Sep2ToolStripMenuItem.Visible = True
                End If
            End If
        End If

        'Disable Clear Cache for all but Olap Reports
        ClearCacheToolStripMenuItem.Visible = False
        ' Clear Cache appears only for OLAP reports outside administrator mode, and
        ' m_ShowClearCache can still hide it.
        If m_CurrentArea = ServerAreas.OlapReports Then
            If Not m_ConfigureForCalledFromAdministrator Then
                ClearCacheToolStripMenuItem.Visible = True
            Else
                ClearCacheToolStripMenuItem.Visible = False
            End If
        End If

        ' Hide Open and Roles unless this is the Explorer
        If m_DialogType <> DialogTypes.Explorer Then
            OpenToolStripMenuItem.Visible = False
            RolesToolStripMenuItem.Visible = False
        End If

        ' The caller's m_Show* switches are applied last so they can only hide an item. Keep them
        ' after every area and dialog rule.
        If m_ShowClearCache = False Then
            ClearCacheToolStripMenuItem.Visible = False
        End If

        If m_ShowDelete = False Then
            DeleteToolStripMenuItem.Visible = False
        End If

        If m_ShowFavorites = False Then
            AddToFavoritesToolStripMenuItem.Visible = False
        End If

        If m_ShowNewFolder = False Then
            NewFolderToolStripMenuItem.Visible = False
        End If

    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        ' Open acts only in the Explorer dialog, matching the menu rule that hides it elsewhere.
        If m_DialogType <> DialogTypes.Explorer Then Exit Sub
        Dim tnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim PassFullName As String
        Dim DirNode As BlueSkyDirectoryNode = Nothing
        Dim DataRow As DataRow = Nothing

        'Get the data row that has the focus
        DataRow = Me.GridView1.GetDataRow(Me.GridView1.FocusedRowHandle)
        'Get BlueSkyDirectoryNode for this ROW
        If DataRow IsNot Nothing Then
            DirNode = Nothing
            If Not IsDBNull(DataRow.Item("BSDirNode")) Then
                DirNode = CType(DataRow.Item("BSDirNode"), BlueSkyDirectoryNode)
            End If
        End If

        If Not DirNode Is Nothing Then

            ' If a folder is selected, change into the 
            ' node that corresponds to this directory, Otherwise files open

            If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                ' If no tree node matches the folder, the command does nothing.
                tnode = FindTreeListNode(DirNode)
                If tnode IsNot Nothing Then
                    DirTree.FocusedNode = tnode
                End If
            End If

            If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                PassFullName = DirNode.FullPath

                ' Pass the full path and current area back to the parent
                RaiseEvent OpenFile(PassFullName, m_CurrentArea)

                ' If the form style is in ShowDialog, close the dialog window
                If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog _
                AndAlso m_DialogType = DialogTypes.Explorer Then
                    Me.Close()
                End If

            End If
        End If

    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click

        ' Lower the global EnterKey flag. This keeps the user from
        ' DoubleClicking and/or deleting twice in a row. 
        ' NOTE: Wrap it in a TRY block since an error condition
        '       in the code called will prevent the set to False
        Try
            m_IgnoreEnterKey = True
            ' Call the normal button click event
            btnDelete_Click(sender, e)
        Catch ex As Exception
            'Do Nothing
        Finally
            m_IgnoreEnterKey = False
        End Try
    End Sub

    Private Sub NewFolderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewFolderToolStripMenuItem.Click
        Try
            ' Same guard as the Delete menu item. The flag is raised while the button handler runs
            ' and lowered in Finally even if the handler throws. Exceptions from the handler are
            ' discarded without a message.
            m_IgnoreEnterKey = True
            ' Call the normal button click event
            btnNewFolder_Click(sender, e)
        Catch ex As Exception
            'Do Nothing
        Finally
            m_IgnoreEnterKey = False
        End Try
    End Sub

    Private Sub RolesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RolesToolStripMenuItem.Click
        Dim UniqueId As String = ""
        Dim tnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim PassFullName As String = ""
        Dim DirNode As BlueSkyDirectoryNode = Nothing
        Dim DataRow As DataRow = Nothing
        If m_DialogType <> DialogTypes.Explorer Then Exit Sub
        'Get the data row that has the focus
        DataRow = Me.GridView1.GetDataRow(Me.GridView1.FocusedRowHandle)
        'Get BlueSkyDirectoryNode for this ROW
        If DataRow IsNot Nothing Then
            DirNode = Nothing
            If Not IsDBNull(DataRow.Item("BSDirNode")) Then
                DirNode = CType(DataRow.Item("BSDirNode"), BlueSkyDirectoryNode)
            End If
        End If
        If Not DirNode Is Nothing Then
            ' If a folder is selected, change into the 
            ' node that corresponds to this directory
            If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                ' Roles on a folder moves the tree to that folder. Only a file sets PassFullName
                ' to its full path.
                tnode = FindTreeListNode(DirNode)
                If tnode IsNot Nothing Then
                    DirTree.FocusedNode = tnode
                End If
            End If
            If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                PassFullName = DirNode.FullPath
            End If
        End If
        Try
            Dim szPath As String = PassFullName
            ' The service proxy is created only when ws is Nothing. Url and Timeout are set once,
            ' at creation, and are not refreshed on later calls from here.
            If ws Is Nothing Then
                ws = New LanreVexWebServices()
                ws.Url = m_WebServiceURL
                ws.Timeout = Globals.GetWebServiceTimeoutMilliSeconds()
            End If
            ' Role dialogs exist only for performance books and worlds. In any other area this
            ' handler builds the proxy and then does nothing.
            If m_CurrentArea = ServerAreas.PerformanceBooks Then
                UniqueId = ws.GetPerformanceBookIdFromPath(szPath, Globals.GenCert("GetPerformanceBookIdFromPath"))
                ' Errors from the service come back inside the returned string, split using
                ' m_AppSeparator, rather than as exceptions. ReturnType must be checked before ID
                ' is used.
                Dim pbId As New GetObjectIdFromPath(UniqueId, m_AppSeparator)
                If pbId.ReturnType = ReturnTypes.ERROR Then
                    Globals.bsMessageBox(pbId.ErrorMessage, _
                        bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "GetId")
                    Exit Sub
                End If
                Dim ReportDialog As RoleAssignment = Nothing
                ReportDialog = New RoleAssignment(m_WebServiceURL, pbId.ID, RoleAssignment.ObjectTypes.PerformanceBook)
                If ReportDialog IsNot Nothing Then ReportDialog.ShowDialog()
            End If
            ' Worlds, however, have functionality for any object within that world
            If m_CurrentArea = ServerAreas.World Then
                UniqueId = ws.GetWorldIdFromPath(szPath, Globals.GenCert("GetWorldIdFromPath"))
                Dim wid As New GetObjectIdFromPath(UniqueId, m_AppSeparator)
                If wid.ReturnType = ReturnTypes.ERROR Then
                    Globals.bsMessageBox(wid.ErrorMessage, _
                        bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "GetId")
                    Exit Sub
                End If
                Dim ReportDialog As RoleAssignment = Nothing
                ReportDialog = New RoleAssignment(m_WebServiceURL, wid.ID, RoleAssignment.ObjectTypes.World)
                If ReportDialog IsNot Nothing Then ReportDialog.ShowDialog()
            End If
        Catch ex As Exception
            Globals.bsMessageBox(ex.Message, _
                    bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, _
                    "Error")
        Finally
        End Try

    End Sub


    Private Sub GridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseDown
        ' Hit tracking is kept only in the Explorer dialog. In other dialog types downHitInfo is
        ' left as it was.
        If Me.m_DialogType <> DialogTypes.Explorer Then Exit Sub
        ' downHitInfo is cleared on every press, so a stale hit is never reused. It is set again
        ' only for a plain left click on a data row. It stays Nothing when a modifier key is held,
        ' for other buttons, and for negative row handles such as group rows or empty space.
        Dim view As GridView = sender

        ' Clear Down Hit
        downHitInfo = Nothing

        ' Get Current hit object
        Dim hitInfo As GridHitInfo = view.CalcHitInfo(New Point(e.X, e.Y))
        ' Disable this Click for Masters/Detail expanders and other important controls. Fixes DevExpress Defect
        If Control.ModifierKeys <> Keys.None Then Exit Sub
        ' make sure we clicked on a valid row, don't need to perform any 
        ' checking/resetting on failed clicks
        If e.Button = MouseButtons.Left And hitInfo.RowHandle >= 0 Then downHitInfo _
        = hitInfo

    End Sub

#End Region
End Class
