' Hosts the editor for a World: a canvas where database tables are placed and joined, and a tree
' of folders, field nodes, common conditions, hierarchies and roles, with a property grid that
' shows whatever is selected. The shared document in xDoc holds the tables, joins, calculations
' and conditions; tree nodes point back into it through their Tag values, and event handlers keep
' the caption, the tree and the document in step when tables are renamed, removed or selected.
' Load must run first, because it sizes the canvas, creates the off-screen bitmaps and creates an
' empty document. LoadDocument and ImportWorld then replace that document, rewire its events and
' rebuild the tree. Before export, BuildWorldTreeObject copies the tree back into the document,
' and role nodes are read from and written to a web service at WebServiceURL after a ping.
Imports BrasaZa.DatabaseClasses
Imports QueryDesigner.QueryDesignObjects
Imports NorteVo

Namespace Documents
Public Class WorldDesigner

    ''' <summary>
    ''' Back buffer for the designer panel. RepaintDesignerPanel fills it white, draws the join
    ''' connectors into it and copies it onto the panel; it is rebuilt whenever its width or height
    ''' stops matching the panel.
    ''' </summary>
    Private offScreenBmp As Bitmap
    Private offScreenDC As Graphics

    ''' <summary>
    ''' Second back buffer, used the same way by tbPanel_Paint to draw the heading strip above the
    ''' canvas.
    ''' </summary>
    Private tboffScreenBmp As Bitmap
    Private tboffScreenDC As Graphics

    ''' <summary>
    ''' Form back colour after translation by the active DevExpress skin. It is refreshed in Load
    ''' and on every form Paint, and it becomes the header colour of new tables and of any table
    ''' that does not use a user-defined colour.
    ''' </summary>
    Private m_CurrentBackColor As System.Drawing.Color
    ''' <summary>
    ''' Focused-cell colour of the world tree, chosen by skin name. A skin not named in the Select
    ''' Case leaves the previous value, which is Color.Empty before the first assignment.
    ''' </summary>
    Private m_DarkColor As System.Drawing.Color

    ''' <summary>
    ''' The open document. Almost every handler dereferences it without a check, so Load creates an
    ''' empty one before any user action; LoadDocument, ImportWorld and the Document setter replace
    ''' it.
    ''' </summary>
    Private xDoc As ERDocument

    ''' <summary>
    ''' Base address given to every web service proxy built in this class (role loading,
    ''' administrator role, role add and remove) and passed on to ConditionBuilder.
    ''' </summary>
    Private m_WebServiceURL As String

    ''' <summary>
    ''' Last pointer position over DesignerPanel, in panel client coordinates, stored by MouseMove.
    ''' Click and DoubleClick receive no position, so they hit-test join lines with these values.
    ''' </summary>
    Private MouseX As Integer
    Private MouseY As Integer

    ''' <summary>
    ''' The first flag records that the user has already been asked whether alias names should
    ''' follow descriptive names; the second holds the answer. Both are reset only in Load, so the
    ''' answer lasts for the life of this form.
    ''' </summary>
    Private AlreadyBitchedAboutNameChange As Boolean
    Private AlsoChangeAliasFieldName As Boolean

    ''' <summary>
    ''' Root captions. GetParentNode finds the four roots by trimmed caption, so these strings must
    ''' match the captions the tree is built with; WorldTree_ValidatingEditor stops those captions
    ''' from being edited.
    ''' </summary>
    Private Const strFolders As String = "Folders"
    ''' <summary>
    ''' StateImageIndex 0 marks the Folders root and 1 marks a user folder inside it. Drag and drop,
    ''' rename and delete all branch on these two values, and btnNewFolder_Click assigns idxFolder
    ''' to every folder it creates.
    ''' </summary>
    Private Const idxFolders As Integer = 0
    Private Const idxFolder As Integer = 1

    Private Const strConditions As String = "Common Conditions"
    ''' <summary>
    ''' A condition entry under the Common Conditions root carries image 8 and holds its Conditions
    ''' object in Tag; the root itself carries 7.
    ''' </summary>
    Private Const idxConditions As Integer = 7
    Private Const idxConditionItem As Integer = 8

    Private Const strHierarchies As String = "Hierarchies"
    ''' <summary>
    ''' The Hierarchies root is looked up only by BuildWorldTreeObject, which copies it into the
    ''' saved tree.
    ''' </summary>
    Private Const idxHierarchies As Integer = 3

    Private Const strRoles As String = "Roles"
    ''' <summary>
    ''' Image 6 is used both for the Roles root and for each role node appended under it, so
    ''' btnRemoveNode_Click tells role entries apart by this value once level-0 roots have been
    ''' ruled out.
    ''' </summary>
    Private Const idxRoles As Integer = 6

    ''' <summary>
    ''' State image indexes for field nodes, matching WorldTreeImages slots 9 to 16.
    ''' </summary>
    Private Const FOLDER_ITEM As Integer = 1
    Private Const BOOL_FIELD As Integer = 9
    Private Const BINARY_FIELD As Integer = 10
    Private Const CALENDAR_FIELD As Integer = 11
    Private Const GENERIC_FIELD As Integer = 12
    Private Const IMAGE_FIELD As Integer = 13
    Private Const NUMBER_FIELD As Integer = 14
    Private Const TEXT_FIELD As Integer = 15
    ''' <summary>
    ''' Calculated columns use CALC_FIELD as their state image, and their Tag is the calculation id,
    ''' the tag delimiter and the SQL text, so remove, rename and double-click can all find the
    ''' calculation by that leading id.
    ''' </summary>
    Private Const CALC_FIELD As Integer = 16

    ''' <summary>
    ''' True only when the most recent property grid editor KeyDown was the Control key itself;
    ''' PropertyGrid_EditorKeyUp reads it to decide whether C or V act as copy or paste.
    ''' </summary>
    Private m_ControlDown As Boolean

    ''' <summary>
    ''' Raised when a table is selected, the canvas is clicked or a join is double-clicked, so the
    ''' host can hide its docked panels.
    ''' </summary>
    Public Event HideDockPanels()

    Dim strWorld As String = "World"

    ''' <summary>
    ''' Order matters here: the canvas gets its size before the bitmaps are created from it, the
    ''' skin colours are read before the tree and tooltip appearances use them, and the document is
    ''' created before the config read so that the form is usable even when that read fails.
    ''' </summary>
    Private Sub WorldDesigner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim app As MyAppConfig = Nothing
        Dim screenWidth As Short
        Dim screenHeight As Short

        m_ControlDown = False

        AlreadyBitchedAboutNameChange = False
        AlsoChangeAliasFieldName = False

        ' Fixed canvas size; the designer back buffer below is created at exactly these
        ' dimensions, and RepaintDesignerPanel rebuilds it if the panel size later changes.
        DesignerPanel.Width = 2048
        DesignerPanel.Height = 1024

        ' The screen bounds are narrowed to Short, which is enough for any width or height up to
        ' 32767 pixels.
        screenWidth = CShort(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)
        screenHeight = CShort(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)

        'Set the screen areas
        LeftFullPanel.Width = screenWidth * 0.2
        ' Side panels scale with the primary screen. On a 1920 by 1080 screen the left panel
        ' becomes 1920 * 0.2 = 384 pixels wide and the property grid panel 1080 * 0.35 = 378
        ' pixels high, each Double result converted to an Integer.
        PropertyGridPanel.Height = screenHeight * 0.35

        'Beyond instantiating it, there are a few other actions to take 
        'on our bitmap scratch. Setting the resolution corrects the scale 
        'factor when handled by paint.
        offScreenBmp = New Bitmap(DesignerPanel.Width, DesignerPanel.Height)
        offScreenDC = Graphics.FromImage(offScreenBmp)

        'Beyond instantiating it, there are a few other actions to take 
        'on our bitmap scratch. Setting the resolution corrects the scale 
        'factor when handled by paint.
        tboffScreenBmp = New Bitmap(tbPanel.Width, tbPanel.Height)
        tboffScreenDC = Graphics.FromImage(tboffScreenBmp)

        Dim backcolor As System.Drawing.Color
        ' TranslateColor maps the form's system colour to the colour the active skin actually
        ' paints, so table headers match the themed form.
        backcolor = DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).TranslateColor(Me.BackColor)
        m_CurrentBackColor = backcolor

        ' Each known skin name gets a fixed focus colour; WorldDesigner_Paint repeats this same
        ' table so a skin switch while the form is open is picked up on the next paint.
        Select Case DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).Name
            Case "Caramel"
                m_DarkColor = Color.FromArgb(225, 210, 181)
            Case "Money Twins"
                m_DarkColor = Color.FromArgb(117, 179, 238)
            Case "Lilian"
                m_DarkColor = Color.FromArgb(145, 154, 195)
            Case "The Asphalt World"
                m_DarkColor = Color.FromArgb(92, 162, 227)
            Case "iMaginary"
                m_DarkColor = Color.FromArgb(137, 205, 255)
            Case "Black"
                m_DarkColor = Color.FromArgb(199, 199, 202)
            Case "Blue"
                m_DarkColor = Color.FromArgb(176, 195, 217)
        End Select

        ' Focused tree cells are drawn as a gradient from the skin colour to white.
        WorldTree.Appearance.FocusedCell.BackColor = m_DarkColor
        WorldTree.Appearance.FocusedCell.BackColor2 = Color.White

        ' The join tooltip shows a vertical gradient from white to the skin's control colour.
        JoinLineTooltip.Appearance.BackColor = Color.White
        JoinLineTooltip.Appearance.BackColor2 = DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).TranslateColor(System.Drawing.SystemColors.Control)
        JoinLineTooltip.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical

        'Go ahead and initialize a new ERDoc object
        xDoc = New ERDocument(DesignerPanel)
        ' These two handlers serve only this starting document; a document loaded later gets its
        ' handlers from SetupDocumentEventHandlers.
        AddHandler xDoc.RemoveTable, AddressOf RemoveTableHandler
        AddHandler xDoc.WorldNameChanged, AddressOf WorldNameChanged

        Try
            ' Any failure while reading the settings is swallowed and the checkbox keeps its
            ' designer value. Setting Checked here raises CheckedChanged when the value changes,
            ' which writes the same value straight back to the config file.
            app = New MyAppConfig(MyAppConfig.BlueSkyApplications.WorldDesigner)
            chkShowBubbleHelp.Checked = app.ConfigSettings.ShowJoinHelpBubble
        Catch ex As Exception
        Finally
            ' Cleanup runs in Finally so the config object is released on both the success and the
            ' failure path.
            If Not app Is Nothing Then
                app.Cleanup()
                app = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Must be set before LoadDocument, because loading finishes by calling LoadRolesForThisWorld,
    ''' which builds its web service proxy from this address.
    ''' </summary>
    Public Property WebServiceURL() As String
        Get
            Return m_WebServiceURL
        End Get
        Set(ByVal value As String)
            m_WebServiceURL = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a document here only swaps the reference: no event handlers are attached, no tree
    ''' is loaded and nothing is redrawn, unlike LoadDocument and ImportWorld.
    ''' </summary>
    Public Property Document() As ERDocument
        Get
            Return xDoc
        End Get
        Set(ByVal value As ERDocument)
            xDoc = value
        End Set
    End Property

    ''' <summary>
    ''' DoEvents lets the panel process the scroll before the caller continues; any exception is
    ''' ignored.
    ''' </summary>
    Public Sub ScrollToTop()
        Try
            Me.DesignerPanel.ScrollToTop()
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ScrollToLeft()
        Try
            Me.DesignerPanel.ScrollToLeft()
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scrolls left first and then to the top, bringing the canvas origin into view; each step
    ''' already swallows its own errors.
    ''' </summary>
    Public Sub ScrollToZeroZero()
        Try
            Me.ScrollToLeft()
            Me.ScrollToTop()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Passing False builds the full tree with all four roots, not just Folders, so the document
    ''' carries conditions, hierarchies and roles too; ExportWorld calls this before writing.
    ''' </summary>
    Public Sub SyncronizeObjects()
        'Call an update on the xDoc object to resync all the Tables collection with what's in the designer panel
        xDoc.WorldTree = BuildWorldTreeObject(False)
    End Sub

    ''' <summary>
    ''' Every toggle immediately writes the new value to the config file; a failed read or write is
    ''' silently ignored and the checkbox keeps the user's choice for this session.
    ''' </summary>
    Private Sub chkShowBubbleHelp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowBubbleHelp.CheckedChanged
        Dim objBSConfig As NorteVo.MyAppConfig = Nothing
        Try
            objBSConfig = New MyAppConfig(MyAppConfig.BlueSkyApplications.WorldDesigner)
            objBSConfig.ConfigSettings.ShowJoinHelpBubble = chkShowBubbleHelp.Checked
            objBSConfig.WriteConfigFile()
        Catch ex As Exception
        Finally
            If Not objBSConfig Is Nothing Then
                objBSConfig.Cleanup()
                objBSConfig = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs the document's connection change with a progress bar and reports the result. A
    ''' cancelled change shows no message; a failed one tells the user not to save the World.
    ''' </summary>
    Private Sub btnDBConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDBConnection.Click

        Dim DbConnectionChangedOK As Boolean = True
        Dim crlf As String = Chr(13) & Chr(10)
        Dim Cancelled As Boolean = False

        Try
            Me.Cursor = Cursors.WaitCursor

            ShowPercentBar()

            If Not xDoc Is Nothing Then
                ' The progress handler is attached only for the duration of the call, so status
                ' events raised at other times do not move the bar. UpdatePercentBar uses only the
                ' percentage from each event.
                AddHandler xDoc.ChangeDbConnectionStatus, AddressOf UpdatePercentBar
                DbConnectionChangedOK = xDoc.ChangeDatabaseConnection(Cancelled)
                RemoveHandler xDoc.ChangeDbConnectionStatus, AddressOf UpdatePercentBar
                HidePercentBar()

                ' When Cancelled is True after the call, neither the success nor the failure
                ' message is shown.
                If Not Cancelled Then
                    If DbConnectionChangedOK Then
                        Me.Cursor = Cursors.Default
                        NorteVo.Globals.bsMessageBox("Connection information has been updated." & crlf & crlf & "Please validate before saving the World", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Information")
                    Else
                        Me.Cursor = Cursors.Default
                        NorteVo.Globals.bsMessageBox("There were errors in changing the connection information." & crlf & crlf & "DO NOT save the World, just close it without saving and attempt to determine the underlying issue.", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Information")

                    End If
                End If

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' Finally repeats the cleanup so an exception still restores the cursor, hides the bar
            ' and detaches the handler; detaching a handler that was already removed has no effect
            ' in Visual Basic.
            Me.Cursor = Cursors.Default
            HidePercentBar()
            If Not xDoc Is Nothing Then
                RemoveHandler xDoc.ChangeDbConnectionStatus, AddressOf UpdatePercentBar
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current World out through the document manager, after SyncronizeObjects has
    ''' copied the tree into the document so the export holds the tree as the user sees it now.
    ''' </summary>
    Public Sub ExportWorld()
        'Call the file manager to parse and write out the XMLtext
        Dim mngr As New ERDocumentManager
        Dim AliasList As ArrayList
        Dim tbl As TableDesignObject
        SyncronizeObjects()
        mngr.Document = xDoc
        AliasList = New ArrayList
        ' Collects every table alias in the document's table order, duplicates included, and
        ' passes the list to GetUniquePrioritySortedAliasList before the export.
        For Each tbl In xDoc.Tables
            AliasList.Add(tbl.Alias)
        Next
        xDoc.GetUniquePrioritySortedAliasList(AliasList)
        mngr.FileExport()
    End Sub

    ''' <summary>
    ''' Replaces the current document with one deserialized from XML text, then wires its events,
    ''' rebuilds the tree, sets the caption and loads the World's roles from the server.
    ''' </summary>
    Public Sub LoadDocument(ByVal docXMLText As String)
        Dim mngr As New ERDocumentManager

        ' The result is assigned before the check, so when deserialization returns Nothing the
        ' form is left with no document and none of the following steps run.
        xDoc = mngr.DeserializeFromText(docXMLText)
        If Not xDoc Is Nothing Then
            ' The document is bound to the canvas before its handlers are wired and before the
            ' tree is built from its stored tree object.
            xDoc.InitializeFromOpen(DesignerPanel)
            SetupDocumentEventHandlers()
            xDoc.LoadTreeFromWTO(WorldTree, False, False, True)
            Dim nodeofinterest As DevExpress.XtraTreeList.Nodes.TreeListNode = GetParentNode(strFolders)
            If Not nodeofinterest Is Nothing Then
                nodeofinterest.Expanded = True
            End If
            ' The Nothing check must come before the Trim check, because Trim on Nothing would
            ' throw; together they turn both a missing and a blank name into "Untitled".
            If xDoc.WorldName Is Nothing Then
                xDoc.WorldName = "Untitled"
            End If
            If xDoc.WorldName.Trim = "" Then
                xDoc.WorldName = "Untitled"
            End If
            WorldNameChanged(xDoc.WorldName)
            ' Roles are loaded last because they are fetched by the document's Id, which is only
            ' known once the document is in place.
            LoadRolesForThisWorld()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the children of the Roles root with the roles the server reports for this World.
    ''' Every failure, including a missing Roles root, ends in an error message rather than an
    ''' exception.
    ''' </summary>
    Public Sub LoadRolesForThisWorld()
        Dim srvc As LanreVex.LanreVexWebServices = Nothing
        Try

            Dim rowAttribute As DataRow
            Dim ds As DataSet
            Dim sRtn As String
            Dim ping As NorteVo.Parsers.Ping
            Dim sSeparator As String
            Dim tvwnd As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim secObject As SecurityObject

            Dim RoleId As Integer
            Dim RoleName As String
            Dim RoleDesc As String

            Dim XFolderNodeParent As DevExpress.XtraTreeList.Nodes.TreeListNode

            srvc = New LanreVex.LanreVexWebServices()
            srvc.Url = WebServiceURL
            srvc.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            ' Every server call in this class is preceded by a ping; a NoGood answer closes the
            ' whole designer form, not just this operation.
            sRtn = srvc.Ping(NorteVo.Globals.GenCert("Ping"))

            ping = New NorteVo.Parsers.Ping(sRtn)
            If ping.ReturnType = Parsers.ReturnTypes.NoGood Then
                NorteVo.Globals.bsMessageBox("Server is currently not available", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Ping")
                Me.Close()
                Exit Sub
            End If
            sSeparator = ping.AppSeparator

            ' Roles are requested by the World's Id, so a World that has never been saved has no
            ' roles to show here.
            ds = srvc.GetRolesForWorld(xDoc.Id, NorteVo.Globals.GenCert("GetRolesForWorld"))

            If Not ds Is Nothing Then
                If Not ds.Tables("ROLES") Is Nothing Then
                    ' The folder is cleared only when the server returns at least one row; an
                    ' empty result or a missing ROLES table leaves whatever role nodes were
                    ' already there.
                    If ds.Tables("ROLES").Rows.Count > 0 Then

                        'Get the parent role folder first
                        XFolderNodeParent = GetParentNode(strRoles)
                        ' Clearing happens before the loop, so rows the filter below rejects are
                        ' simply left out rather than leaving old nodes behind.
                        XFolderNodeParent.Nodes.Clear()

                        'Now add the roles
                        For Each rowAttribute In ds.Tables("ROLES").Rows
                            secObject = New SecurityObject

                            ' Defaults make a DBNull column fail the filter below: a missing
                            ' ROLE_ID stays -1 and a missing ROLE_NAME stays blank.
                            RoleId = -1
                            RoleName = ""
                            RoleDesc = ""

                            If Not IsDBNull(rowAttribute("ROLE_ID")) Then
                                RoleId = CInt(rowAttribute("ROLE_ID"))
                            End If

                            If Not IsDBNull(rowAttribute("ROLE_NAME")) Then
                                RoleName = CStr(rowAttribute("ROLE_NAME"))
                            End If

                            If Not IsDBNull(rowAttribute("ROLE_DESCRIPTION")) Then
                                RoleDesc = CStr(rowAttribute("ROLE_DESCRIPTION"))
                            End If

                            secObject.ObjectId = RoleId
                            secObject.ObjectName = RoleName
                            secObject.ObjectType = "ROLE"
                            secObject.ObjectDesc = RoleDesc
                            If RoleName Is Nothing Then RoleName = ""
                            ' A row is shown only with a non-negative id and a non-blank name. For
                            ' example, ROLE_ID 4 with name "   " is skipped, while ROLE_ID 0 with
                            ' name "Viewers" is added.
                            If RoleId >= 0 And RoleName.Trim <> "" Then
                                'Add a new node
                                tvwnd = WorldTree.AppendNode(New Object() {secObject.ObjectName}, XFolderNodeParent.Id, idxRoles, idxRoles, idxRoles)

                                'Store our security object in the tree view
                                tvwnd.Tag = secObject.Clone()
                            End If

                        Next
                    End If
                End If
            End If

        Catch ex As Exception
            ' The error is shown and the method returns normally; the tree keeps whatever nodes
            ' were added before the failure.
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            srvc = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the Roles folder shows a role named ADMINISTRATOR, fetching it from the server
    ''' when the tree has none. Existing role nodes are never cleared here.
    ''' </summary>
    Public Sub CreateAdminRoleIfNotExists()

        Dim HasAdminRole As Boolean = False
        Dim sRtn As String

        Dim tvwnd As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tvwndAdd As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim pingParser As NorteVo.Parsers.Ping
        Dim rowAttribute As DataRow
        Dim ds As DataSet
        Dim sSeparator As String
        Dim secObject As SecurityObject

        Dim RoleId As Integer
        Dim RoleName As String
        Dim RoleDesc As String

        Dim XFolderNodeParent As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim srvc As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try
            'Check to see if the World has the ADMIN role yet, if not add it
            'If it's not already in the Roles collection
            XFolderNodeParent = GetParentNode(strRoles)
            ' The name check is case-insensitive through ToUpper, so "Administrator" or
            ' "administrator" already counts as present, and the loop stops at the first match.
            For Each tvwnd In XFolderNodeParent.Nodes
                If TypeOf tvwnd.Tag Is SecurityObject Then
                    If CType(tvwnd.Tag, SecurityObject).ObjectName.ToUpper = "ADMINISTRATOR" Then
                        HasAdminRole = True
                        Exit For
                    End If
                End If
            Next

            ' Returning here means no proxy is created and no server call is made when the role is
            ' already in the tree.
            If HasAdminRole Then Return

            srvc = New LanreVex.LanreVexWebServices()
            srvc.Url = WebServiceURL
            srvc.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            sRtn = srvc.Ping(NorteVo.Globals.GenCert("Ping"))

            pingParser = New NorteVo.Parsers.Ping(sRtn)
            If pingParser.ReturnType = Parsers.ReturnTypes.NoGood Then
                NorteVo.Globals.bsMessageBox("Server is currently not available", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Ping")
                Me.Close()
                Exit Sub
            End If
            sSeparator = pingParser.AppSeparator

            ' The role is looked up by name across the server, not by World, and every valid row
            ' returned is appended beside the existing role nodes.
            ds = srvc.GetRoleByName("ADMINISTRATOR", NorteVo.Globals.GenCert("GetRoleByName"))

            If Not ds Is Nothing Then
                If Not ds.Tables("ROLES") Is Nothing Then
                    If ds.Tables("ROLES").Rows.Count > 0 Then

                        'Get the parent role folder
                        XFolderNodeParent = GetParentNode(strRoles)

                        'Now add the roles
                        For Each rowAttribute In ds.Tables("ROLES").Rows
                            secObject = New SecurityObject

                            RoleId = -1
                            RoleName = ""
                            RoleDesc = ""

                            If Not IsDBNull(rowAttribute("ROLE_ID")) Then
                                RoleId = CInt(rowAttribute("ROLE_ID"))
                            End If

                            If Not IsDBNull(rowAttribute("ROLE_NAME")) Then
                                RoleName = CStr(rowAttribute("ROLE_NAME"))
                            End If

                            If Not IsDBNull(rowAttribute("ROLE_DESCRIPTION")) Then
                                RoleDesc = CStr(rowAttribute("ROLE_DESCRIPTION"))
                            End If

                            secObject.ObjectId = RoleId
                            secObject.ObjectName = RoleName
                            secObject.ObjectType = "ROLE"
                            secObject.ObjectDesc = RoleDesc
                            If RoleName Is Nothing Then RoleName = ""
                            If RoleId >= 0 And RoleName.Trim <> "" Then
                                'Add a new node
                                tvwndAdd = WorldTree.AppendNode(New Object() {secObject.ObjectName}, XFolderNodeParent.Id, idxRoles, idxRoles, idxRoles)

                                'Store our security object in the tree view
                                tvwndAdd.Tag = secObject.Clone()
                            End If

                        Next
                    End If
                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            srvc = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Loads a World from an XML file on disk. Unlike LoadDocument there is no check for a missing
    ''' document and no role load, so roles stay as they were in the tree until loaded elsewhere.
    ''' </summary>
    Public Sub ImportWorld(ByVal XMLFileName As String)
        Dim mngr As New ERDocumentManager

        ' The manager reads the file first, and the form's document is then taken from the
        ' manager's Document property.
        mngr.FileImport(XMLFileName)
        xDoc = Nothing
        xDoc = mngr.Document

        xDoc.InitializeFromOpen(Me.DesignerPanel)
        SetupDocumentEventHandlers()
        xDoc.LoadTreeFromWTO(WorldTree, False, False, True)

        Dim nodeofinterest As DevExpress.XtraTreeList.Nodes.TreeListNode = GetParentNode(strFolders)
        If Not nodeofinterest Is Nothing Then
            nodeofinterest.Expanded = True
        End If
        If xDoc.WorldName Is Nothing Then
            xDoc.WorldName = "Untitled"
        End If
        If xDoc.WorldName.Trim = "" Then
            xDoc.WorldName = "Untitled"
        End If
        WorldNameChanged(xDoc.WorldName)

    End Sub

    ''' <summary>
    ''' Wires the document's own events and the four events of each table already on the canvas. The
    ''' same four table handlers are added in DesignerPanel_DragDrop and btnReverseEngineer_Click,
    ''' so any change here must be made there too; calling this twice for the same document would
    ''' wire each handler twice.
    ''' </summary>
    Private Sub SetupDocumentEventHandlers()
        AddHandler xDoc.RemoveTable, AddressOf RemoveTableHandler
        AddHandler xDoc.WorldNameChanged, AddressOf WorldNameChanged

        Dim tbl As TableDesignObject
        For Each tbl In xDoc.Tables
            AddHandler tbl.RepaintObjects, AddressOf RepaintDesignerPanel
            ' The table's field list forwards its key presses to the form's KeyDown, so Delete
            ' pressed while a table has focus removes the selected join lines.
            AddHandler tbl.FieldsListBox.KeyDown, AddressOf WorldDesigner_KeyDown
            AddHandler tbl.DescriptiveColumnNameChanged, AddressOf DescriptiveColumnNameChanged
            AddHandler tbl.TableSelected, AddressOf TableSelected
        Next
    End Sub

    ''' <summary>
    ''' Puts the World name in brackets after "World Designer" in the caption; a Nothing name leaves
    ''' the caption unchanged.
    ''' </summary>
    Public Sub WorldNameChanged(ByVal NewName As String)
        If Not NewName Is Nothing Then
            Me.Text = "World Designer" & " - [" + NewName + "]"
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected table's TableObject in the property grid after asking the host to hide
    ''' its docked panels.
    ''' </summary>
    Private Sub TableSelected(ByVal tbl As TableDesignObject)
        RaiseEvent HideDockPanels()
        ' Clearing the grid before assigning makes the assignment a real change, even when the
        ' same table was already shown.
        PropertyGrid.SelectedObject = Nothing
        PropertyGrid.SelectedObject = tbl.Table
        PropertyGrid.RetrieveFields()
        PropertyGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the tree node being dragged only when it is a tree node whose Tag is a TableObject;
    ''' any other node, a node without a Tag or any other kind of drag data gives Nothing.
    ''' </summary>
    Private Function GetDraggedNode(ByVal e As System.Windows.Forms.DragEventArgs) As DevExpress.XtraTreeList.Nodes.TreeListNode

        If TypeOf e.Data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)) Is DevExpress.XtraTreeList.Nodes.TreeListNode Then
            'Get the node that's being dragged
            Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = e.Data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode))
            If Not nd.Tag Is Nothing Then
                If TypeOf nd.Tag Is TableObject Then
                    Return CType(e.Data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)), DevExpress.XtraTreeList.Nodes.TreeListNode)
                End If
            End If
        Else
            Return Nothing
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' A click on empty canvas deselects every table, marks join lines under the last known pointer
    ''' position and shows the whole document in the property grid.
    ''' </summary>
    Private Sub DesignerPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignerPanel.Click
        'Deselect all tables
        Dim jnData As JoinObject
        Dim s As String
        Dim tbl As TableDesignObject
        Try
            For Each tbl In xDoc.Tables
                tbl.IsSelected = False
            Next

            For Each jnData In xDoc.Joins
                ' Each join is redrawn whether or not it was hit, so only the join lines under the
                ' pointer keep their grab handles; the rest lose them.
                If jnData.InHotSpot(MouseX, MouseY) Then
                    'Highlight the join line when it is selected but is not right-clicked on.
                    jnData.ShowGrabHandles = True
                    jnData.DrawArrow(jnData.LastQuadrant, cLine.Strategies.ForJob)
                    Dim ss As String = jnData.ToTableAlias
                    For Each tbl In xDoc.Tables
                        If tbl.Alias = ss Then
                            ' Focusing the target table's field list routes a following Delete key
                            ' through WorldDesigner_KeyDown, which removes every join showing grab
                            ' handles.
                            tbl.FieldsListBox.Focus()

                            Exit For
                        End If
                    Next
                Else
                    jnData.ShowGrabHandles = False
                    jnData.DrawArrow(jnData.LastQuadrant, cLine.Strategies.ForJob)
                End If
            Next

            ' After a canvas click the grid shows the document itself, not any table.
            PropertyGrid.SelectedObject = Nothing
            PropertyGrid.SelectedObject = xDoc
            PropertyGrid.RetrieveFields()
            PropertyGrid.Refresh()

            RaiseEvent HideDockPanels()

        Catch ex As Exception
            s = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Opens the join type dialog for the first join line under the pointer and applies the chosen
    ''' join type and row levels to that join and to every other join between the same two tables.
    ''' </summary>
    Private Sub DesignerPanel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignerPanel.DoubleClick
        Dim jnData As JoinObject
        Dim oFrm As GetJoinTypeForm
        Dim tbl As TableDesignObject
        Dim s As String
        Dim convertedString As String = ""
        Dim joinRowBeingEditedAlias1 As String = ""
        Dim joinRowBeingEditedAlias2 As String = ""
        Dim NewJoinType As cLine.JoinTypes
        Dim NewUserRowConnector1 As String = "Many"
        Dim NewUserRowConnector2 As String = "One"
        Dim JoinRowChanged As Boolean = False
        Try
            'Reset all selections
            For Each jnData In xDoc.Joins
                jnData.ShowGrabHandles = False
                jnData.DrawArrow(jnData.LastQuadrant, cLine.Strategies.ForJob)
            Next
            Application.DoEvents()
            'Figure out which row we are interested in editing.
            For Each jnData In xDoc.Joins
                ' The loop stops at the first join whose hotspot contains the stored pointer
                ' position, whether or not the dialog is confirmed.
                If jnData.InHotSpot(MouseX, MouseY) Then
                    jnData.ShowGrabHandles = True
                    jnData.DrawArrow(jnData.LastQuadrant, cLine.Strategies.ForJob)
                    Application.DoEvents()
                    oFrm = New GetJoinTypeForm()
                    Debug.Assert(Not jnData Is Nothing)
                    oFrm.SetJoinType(jnData.JoinType, jnData.ForceJoin)
                    ' Both ends are looked up in one pass over the tables; an alias with no
                    ' matching table leaves that side of the dialog unset.
                    For Each tbl In xDoc.Tables
                        If tbl.Alias = jnData.FromTableAlias Then
                            oFrm.FromTable = tbl.Table.CanonicalTableName
                            oFrm.SimpleFromTable = tbl.Table.SimpleTableName
                        End If
                        If tbl.Alias = jnData.ToTableAlias Then
                            oFrm.ToTable = tbl.Table.CanonicalTableName
                            oFrm.SimpleToTable = tbl.Table.SimpleTableName
                        End If
                    Next
                    oFrm.FromTableLevel = jnData.JoinFromTableLevel
                    oFrm.ToTableLevel = jnData.JoinToTableLevel
                    oFrm.FromField = jnData.FromField
                    oFrm.ToField = jnData.ToField
                    oFrm.ShowDialog()
                    ' A cancelled dialog exits the loop with JoinRowChanged still False, so
                    ' nothing is changed.
                    If oFrm.Status = False Then Exit For
                    jnData.ForceJoin = oFrm.ForceJoin
                    jnData.JoinType = oFrm.GetJoinType
                    jnData.JoinFromTableLevel = oFrm.FromTableLevel
                    jnData.JoinToTableLevel = oFrm.ToTableLevel
                    NewUserRowConnector1 = oFrm.FromTableLevel
                    NewUserRowConnector2 = oFrm.ToTableLevel
                    NewJoinType = oFrm.GetJoinType
                    joinRowBeingEditedAlias1 = jnData.FromTableAlias
                    joinRowBeingEditedAlias2 = jnData.ToTableAlias
                    JoinRowChanged = True
                    Exit For
                End If
            Next
            ' Every join with the same from and to aliases receives the new type and levels. For
            ' example, if ORD and CUST are joined on two column pairs, editing either line updates
            ' both; ForceJoin is set only on the join that was clicked.
            If JoinRowChanged = True Then
                For Each jnData In xDoc.Joins
                    If jnData.FromTableAlias = joinRowBeingEditedAlias1 And jnData.ToTableAlias = joinRowBeingEditedAlias2 Then
                        jnData.JoinType = NewJoinType
                        jnData.JoinFromTableLevel = NewUserRowConnector1
                        jnData.JoinToTableLevel = NewUserRowConnector2
                    End If
                Next
            End If
            RaiseEvent HideDockPanels()
        Catch ex As Exception
            s = ex.Message
        Finally
            If Not oFrm Is Nothing Then oFrm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Handles keys for the form and for every table field list wired to it: Delete removes
    ''' selected joins, and the Control and Shift modifiers are pushed down to each table.
    ''' </summary>
    Private Sub WorldDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim arrJoinsToDelete As New ArrayList
        Dim i As Integer
        Dim jn As JoinObject
        Dim tbl As TableDesignObject
        Try
            ' Joins are gathered first and removed afterwards, because removing from xDoc.Joins
            ' while enumerating it would break the For Each.
            If e.KeyValue = 46 Then
                'DELETE key pressed, find all joins that have their hotspots selected and flag them for deletion
                For Each jn In xDoc.Joins
                    If jn.ShowGrabHandles = True Then
                        arrJoinsToDelete.Add(jn)
                    End If
                Next
                If arrJoinsToDelete.Count > 0 Then
                    'Delete the join
                    For i = 0 To arrJoinsToDelete.Count - 1
                        xDoc.Joins.Remove(CType(arrJoinsToDelete(i), JoinObject))
                    Next
                End If
                ' The canvas is redrawn after any Delete, even when no join was selected.
                RepaintDesignerPanel()
            End If

            ' Each table receives the modifier state so it can change how clicks on its fields
            ' behave; WorldDesigner_KeyUp clears these flags.
            If e.Control = True Then
                For Each tbl In xDoc.Tables
                    tbl.ControlKeyDown = True
                Next
            End If

            If e.Shift = True Then
                For Each tbl In xDoc.Tables
                    tbl.ShiftKeyDown = True
                Next
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Any key release clears both flags on every table, not only the release of Control or Shift.
    ''' </summary>
    Private Sub WorldDesigner_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim tbl As TableDesignObject

        'Reset all keystroke flags
        For Each tbl In xDoc.Tables
            tbl.ControlKeyDown = False
            tbl.ShiftKeyDown = False
        Next
    End Sub

    ''' <summary>
    ''' Only a tree node carrying a TableObject gets the Copy effect; for any other data the effect
    ''' is left unset, so the drop is refused.
    ''' </summary>
    Private Sub DesignerPanel_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DesignerPanel.DragEnter
        Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode
        'Find out if it's one of our objects being dropped
        nd = GetDraggedNode(e)
        If Not nd Is Nothing Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Places a copy of the dragged table on the canvas, shows it in the property grid and wires
    ''' its events like any other table.
    ''' </summary>
    Private Sub DesignerPanel_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DesignerPanel.DragDrop
        Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = GetDraggedNode(e)
        Dim tbl As TableDesignObject
        If Not nd Is Nothing Then
            If Not nd.Tag Is Nothing Then
                Dim tblObject As TableObject = CType(nd.Tag, TableObject)
                '"Set" the value here
                tbl = xDoc.AddTableObject(tblObject.Clone, e.X, e.Y, m_CurrentBackColor)

                'Show the new table in the properties list
                PropertyGrid.SelectedObject = Nothing
                PropertyGrid.SelectedObject = tbl.Table
                PropertyGrid.RetrieveFields()
                PropertyGrid.Refresh()

                ' Same four handlers as in SetupDocumentEventHandlers and
                ' btnReverseEngineer_Click; a new table without them would not repaint the canvas
                ' or report selection and renames.
                AddHandler tbl.RepaintObjects, AddressOf RepaintDesignerPanel
                AddHandler tbl.FieldsListBox.KeyDown, AddressOf WorldDesigner_KeyDown
                AddHandler tbl.DescriptiveColumnNameChanged, AddressOf DescriptiveColumnNameChanged
                AddHandler tbl.TableSelected, AddressOf TableSelected
                tbl.BringToFront()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called when a table renames a field's descriptive name; every node under Folders whose whole
    ''' Tag equals Key gets the new caption. Any error is ignored.
    ''' </summary>
    Private Sub DescriptiveColumnNameChanged(ByVal NewValue As String, ByVal Key As String)
        Try
            Dim StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            StartingNode = GetParentNode(strFolders)
            UpdateDescColNameRecursively(StartingNode, Key, NewValue)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Called by the document when a table is removed; strips every field node of that alias from
    ''' the Folders tree. Any error is ignored.
    ''' </summary>
    Private Sub RemoveTableHandler(ByVal AliasValue As String)
        Try
            Dim StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            StartingNode = GetParentNode(strFolders)
            RemoveFieldsByAliasRecursively(StartingNode, AliasValue)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Removes, at any depth, field nodes whose Tag reads "key, delimiter, alias.field". For
    ''' example, with AliasValue "T1" a tag whose second part is "T1.CUST_ID" has its first "." at
    ''' position 3, so its alias is "T1" and the node goes.
    ''' </summary>
    Private Sub RemoveFieldsByAliasRecursively(ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal AliasValue As String)
        Dim NodeToRemove As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim NodeArray As New ArrayList
        ' A node that matches is not searched further, since its whole subtree leaves with it; any
        ' other node with children is searched recursively.
        For Each nd As DevExpress.XtraTreeList.Nodes.TreeListNode In StartingNode.Nodes
            Dim aliasname1 As String = Nothing
            Dim foundIt As Boolean = False
            If Not nd.Tag Is Nothing Then
                ' Only tags that split into exactly two parts are examined; tags with one part or
                ' more than two are kept. A tag that is not a string makes CStr throw, which the
                ' caller swallows.
                Dim str1() As String = CStr(nd.Tag).Split(BrasaZa.Globals.MyTagDelimiter, StringSplitOptions.None)
                If str1.GetUpperBound(0) = 1 Then
                    Dim tableAndField As String = str1(1)
                    Dim AliasMarker As Integer = InStr(tableAndField, ".")
                    If AliasMarker > 0 Then
                        aliasname1 = tableAndField.Substring(0, AliasMarker - 1)
                    End If
                    If Not aliasname1 Is Nothing Then
                        If aliasname1 = AliasValue Then
                            NodeArray.Add(nd)
                            foundIt = True
                        End If
                    End If
                End If
            End If
            If Not foundIt Then
                If Not nd.Nodes Is Nothing Then
                    If nd.Nodes.Count > 0 Then
                        RemoveFieldsByAliasRecursively(nd, AliasValue)
                    End If
                End If
            End If
        Next

        ' Matches are removed only after the loop, because removing nodes while enumerating
        ' StartingNode.Nodes would break the For Each.
        For Each nd As DevExpress.XtraTreeList.Nodes.TreeListNode In NodeArray
            StartingNode.Nodes.Remove(nd)
        Next

    End Sub

    ''' <summary>
    ''' Renames every node whose whole Tag equals Key, anywhere below StartingNode; unlike the
    ''' removal above it always descends, even into nodes it has just renamed.
    ''' </summary>
    Private Sub UpdateDescColNameRecursively(ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal Key As String, ByVal NewValue As String)
        Dim NodeToUpdate As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each nd As DevExpress.XtraTreeList.Nodes.TreeListNode In StartingNode.Nodes
            If CStr(nd.Tag) = Key Then
                nd.Item(0) = (NewValue)
            End If
            If Not nd.Nodes Is Nothing Then
                If nd.Nodes.Count > 0 Then
                    UpdateDescColNameRecursively(nd, Key, NewValue)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order search that returns the first node whose whole Tag equals Key, or
    ''' Nothing when no node below StartingNode matches.
    ''' </summary>
    Private Function FindNodeByTagKey(ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal Key As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim NodeToSelect As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        For Each nd As DevExpress.XtraTreeList.Nodes.TreeListNode In StartingNode.Nodes
            If CStr(nd.Tag) = Key Then
                Return nd
            End If
            NodeToSelect = FindNodeByTagKey(nd, Key)
            If Not NodeToSelect Is Nothing Then
                Return NodeToSelect
            End If
        Next

        Return NodeToSelect

    End Function

    ''' <summary>
    ''' Each panel paint redraws the back buffer and join lines and then re-runs layout for the
    ''' table controls on the canvas.
    ''' </summary>
    Private Sub DesignerPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DesignerPanel.Paint
        RepaintDesignerPanel()
        Me.DesignerPanel.PerformLayout()
    End Sub

    ''' <summary>
    ''' Redraws the canvas background and join connectors through the back buffer, then gives every
    ''' table without a user-defined colour the current skin colour as its header.
    ''' </summary>
    Public Sub RepaintDesignerPanel()
        Dim bkBrush1 As Brush = Nothing
        Dim bkBrush2 As Brush = Nothing
        Dim rubric As Font = Nothing
        Dim g As Graphics = Nothing
        Dim bmirect As Rectangle = Nothing
        Dim img_msg As Font = Nothing
        Dim size As New Size
        Dim bk7 As Brush = Nothing
        Dim c As Control = Nothing
        Dim k As System.Drawing.Color = Nothing
        Dim brushUser As Brush = Nothing

        bmirect.Size = DesignerPanel.Size
        Try

            'If both dimensions are greater than the width and height of the
            'bitmap then destroy and recreate the bitmap to fit.
            If offScreenBmp.Width <> DesignerPanel.Width Or offScreenBmp.Height <> DesignerPanel.Height Then
                offScreenBmp = New Bitmap(DesignerPanel.Width, DesignerPanel.Height)
                offScreenDC = Graphics.FromImage(offScreenBmp)
            End If

            'Use the created graphics to draw to the bitmap
            bkBrush1 = New SolidBrush(Color.White)
            offScreenDC.FillRectangle(bkBrush1, 0, 0, DesignerPanel.Width, DesignerPanel.Height)

            rubric = New Font(Me.Font.FontFamily, 14, FontStyle.Bold)
            brushUser = New SolidBrush(m_CurrentBackColor)

            size.Height = 40
            size.Width = 40

            ' Connectors are drawn after the white fill; drawing them first would let the fill
            ' erase them.
            xDoc.ReDrawConnectors(offScreenDC)

            'Get the creeping image and draw it on the graphics
            'surface of the custom control.
            g = DesignerPanel.CreateGraphics()
            g.DrawImage(offScreenBmp, DesignerPanel.Left, DesignerPanel.Top)

            ' Tables with a user-defined colour keep it; all others follow the skin colour
            ' refreshed in WorldDesigner_Paint, so a skin change reaches the headers on the next
            ' repaint.
            For Each c In DesignerPanel.Controls
                If TypeOf c Is QueryDesigner.QueryDesignObjects.TableDesignObject Then
                    If CType(c, QueryDesigner.QueryDesignObjects.TableDesignObject).UseUserDefinedColor = False Then
                        CType(c, QueryDesigner.QueryDesignObjects.TableDesignObject).HeaderColor = m_CurrentBackColor
                    End If
                End If
            Next

        Catch ex As Exception
        Finally
            ' The font and brush are created on every call, so they are disposed here on both the
            ' success and the failure path.
            If Not rubric Is Nothing Then rubric.Dispose()
            rubric = Nothing
            If Not img_msg Is Nothing Then img_msg.Dispose()
            img_msg = Nothing
            If Not brushUser Is Nothing Then brushUser.Dispose()
            brushUser = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Re-reads the skin colours on every form paint with the same table as Load, so switching
    ''' skins while the form is open updates the focus colour and, through RepaintDesignerPanel, the
    ''' table headers.
    ''' </summary>
    Private Sub WorldDesigner_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim backcolor As System.Drawing.Color

        backcolor = DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).TranslateColor(Me.BackColor)
        m_CurrentBackColor = backcolor

        Select Case DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).Name
            Case "Caramel"
                m_DarkColor = Color.FromArgb(225, 210, 181)
            Case "Money Twins"
                m_DarkColor = Color.FromArgb(117, 179, 238)
            Case "Lilian"
                m_DarkColor = Color.FromArgb(145, 154, 195)
            Case "The Asphalt World"
                m_DarkColor = Color.FromArgb(92, 162, 227)
            Case "iMaginary"
                m_DarkColor = Color.FromArgb(137, 205, 255)
            Case "Black"
                m_DarkColor = Color.FromArgb(199, 199, 202)
            Case "Blue"
                m_DarkColor = Color.FromArgb(176, 195, 217)
        End Select

        WorldTree.Appearance.FocusedCell.BackColor = m_DarkColor
        WorldTree.Appearance.FocusedCell.BackColor2 = Color.White
    End Sub

    ''' <summary>
    ''' Draws the heading strip through its own back buffer: a white fill with the text "ER Diagram"
    ''' in dark gray, 14 point bold.
    ''' </summary>
    Private Sub tbPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tbPanel.Paint
        Dim bkBrush1 As Brush = Nothing
        Dim bkBrush2 As Brush = Nothing
        Dim g As Graphics = Nothing
        Dim bmirect As Rectangle = Nothing
        Dim rubric As Font = Nothing
        Dim img_msg As Brush = Nothing
        Dim k As System.Drawing.Color
        Dim bk7 As Brush = Nothing

        bmirect.Size = tbPanel.Size
        Try

            'If both dimensions are greater than the width and height of the
            'bitmap then destroy and recreate the bitmap to fit.
            If tboffScreenBmp.Width <> tbPanel.Width Or tboffScreenBmp.Height <> tbPanel.Height Then
                tboffScreenBmp = New Bitmap(tbPanel.Width, tbPanel.Height)
                tboffScreenDC = Graphics.FromImage(tboffScreenBmp)
            End If

            'Use the created graphics to draw to the bitmap
            bkBrush1 = New SolidBrush(Color.White)
            tboffScreenDC.FillRectangle(bkBrush1, 0, 0, tbPanel.Width, tbPanel.Height)

            'Draw a string directly to the bitmap
            rubric = New Font(Me.Font.FontFamily, 14, FontStyle.Bold)

            img_msg = New SolidBrush(Color.DarkGray)
            ' The heading is drawn at x 0, y 5 in the form's font family.
            tboffScreenDC.DrawString("ER Diagram", rubric, img_msg, 0, 5)

            'Get the creeping image and draw it on the graphics
            'surface of the custom control.
            g = tbPanel.CreateGraphics()
            g.DrawImage(tboffScreenBmp, tbPanel.Left, tbPanel.Top)

        Catch ex As Exception
        Finally
            If Not rubric Is Nothing Then rubric.Dispose()
            rubric = Nothing
            If Not img_msg Is Nothing Then img_msg.Dispose()
            img_msg = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Records the pointer position for Click and DoubleClick and, when bubble help is on, shows a
    ''' tooltip describing the join line under the pointer.
    ''' </summary>
    Private Sub DesignerPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DesignerPanel.MouseMove
        Dim FoundOne As Boolean = False
        Dim jnData As JoinObject
        Dim s As String
        Dim joinText As String = ""

        Dim crlf As String = vbCrLf
        Dim theMessage As String = ""
        Dim joinType As String = ""

        ' These stored values are the only source of position for the click handlers, so this must
        ' run before any click on a join line.
        MouseX = e.X
        MouseY = e.Y

        Dim pt As System.Drawing.Point
        Try
            FoundOne = False
            joinText = ""

            ' The loop does not stop at a match and joinText is reassigned rather than appended,
            ' so when several hotspots overlap the tooltip describes the last join in the
            ' collection.
            For Each jnData In xDoc.Joins
                'Option 1 - just display the bubble help
                If jnData.InHotSpot(MouseX, MouseY) Then
                    ' ShowHint takes a screen point, so the panel position is converted here.
                    pt = DesignerPanel.PointToScreen(New System.Drawing.Point(MouseX, MouseY))
                    joinText = jnData.FromTableAlias & "." & jnData.FromField & "->" & jnData.ToTableAlias & "." & jnData.ToField & ","
                    FoundOne = True
                    joinType = GetFormattedJoinType(jnData)
                End If

            Next

            If chkShowBubbleHelp.Checked Then
                If FoundOne Then
                    'hotspot found activate or change the tooltip
                    If joinText.Chars(joinText.Length - 1) = "," Then joinText = joinText.Substring(0, joinText.Length - 1)
                    joinText = joinText.Replace(",", crlf & "     AND     " & crlf)
                    joinText = joinText & crlf & "{" & joinType & "}"
                    joinText = joinText & crlf & crlf & "dbl-click to edit..."
                    JoinLineTooltip.ShowHint(joinText, DevExpress.Utils.ToolTipLocation.BottomRight, pt)
                Else
                    JoinLineTooltip.HideHint()
                End If
            Else
                'We are skipping bubble help at this time
                JoinLineTooltip.HideHint()
            End If

        Catch ex As Exception
            s = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Maps a join type to the label shown in the tooltip; a type not listed here gives an empty
    ''' string, which then appears as "{}".
    ''' </summary>
    Private Function GetFormattedJoinType(ByVal c As JoinObject) As String
        Dim sJoin As String = ""
        Select Case c.JoinType
            Case cLine.JoinTypes.InnerJoin
                sJoin = "Inner Join"
            Case cLine.JoinTypes.LeftOuterJoin
                sJoin = "Left Outer Join"
            Case cLine.JoinTypes.RightOuterJoin
                sJoin = "Right Outer Join"
            Case cLine.JoinTypes.CrossJoin
                sJoin = "Cross Join (cartesian product)"
        End Select
        Return sJoin
    End Function

    ''' <summary>
    ''' Adds the tables chosen in the database wizard to the canvas, then marks key columns and
    ''' creates a join for each foreign key reference whose two tables are both on the canvas.
    ''' </summary>
    Private Sub btnReverseEngineer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReverseEngineer.Click
        'Bring up the reverse engineer wizard and get a resultset
        'Loop through the resultset to place items
        Dim xferDt As DataTable
        Dim rowAttribute As DataRow
        Dim sFKTable As String = ""
        Dim sFKColumn As String = ""
        Dim UQTable As String = ""
        Dim UQColumn As String = ""
        Dim fkTableDesignObject As TableDesignObject = Nothing
        Dim uqTableDesignObject As TableDesignObject = Nothing
        Dim objDatabaseWizard As New BrasaZa.DatabaseWizard
        Dim nStartX As Integer
        Dim nStartY As Integer
        Dim tbl2 As TableObject
        Dim tbl2DesignObject As TableDesignObject

        objDatabaseWizard.ShowDialog()
        If objDatabaseWizard.Status Then
            nStartX = 0
            nStartY = 0

            Dim xlogo As New System.Drawing.Point(0, 0)

            ' Placement starts from the canvas origin in screen coordinates and steps 50 right and
            ' 75 down per table. With the origin at (300, 200), the first table goes to (350, 275)
            ' and the second to (400, 350).
            nStartX = DesignerPanel.PointToScreen(xlogo).X
            nStartY = DesignerPanel.PointToScreen(xlogo).Y

            'Get all of the tables that the user selected and sync them
            For Each tbl2 In objDatabaseWizard.Tables
                'Pick the offscreen location just beyond the current upper left corner
                nStartX = nStartX + 50
                nStartY = nStartY + 75
                tbl2DesignObject = xDoc.AddTableObject(tbl2.Clone, nStartX, nStartY, m_CurrentBackColor)
                AddHandler tbl2DesignObject.RepaintObjects, AddressOf RepaintDesignerPanel
                AddHandler tbl2DesignObject.FieldsListBox.KeyDown, AddressOf WorldDesigner_KeyDown
                AddHandler tbl2DesignObject.DescriptiveColumnNameChanged, AddressOf DescriptiveColumnNameChanged
                AddHandler tbl2DesignObject.TableSelected, AddressOf TableSelected
                tbl2DesignObject.BringToFront()
            Next
            xferDt = objDatabaseWizard.PKFKReferences
            If Not xferDt Is Nothing Then
                If xferDt.Rows.Count > 0 Then
                    For Each rowAttribute In xferDt.Rows
                        ' The four names are not reset per row, so a DBNull column keeps the value
                        ' from the previous row.
                        If Not IsDBNull(rowAttribute("FK_TABLE_NAME")) Then
                            sFKTable = CStr(rowAttribute("FK_TABLE_NAME"))
                        End If
                        If Not IsDBNull(rowAttribute("UQ_TABLE_NAME")) Then
                            UQTable = CStr(rowAttribute("UQ_TABLE_NAME"))
                        End If
                        If Not IsDBNull(rowAttribute("FK_COLUMN_NAME")) Then
                            sFKColumn = CStr(rowAttribute("FK_COLUMN_NAME"))
                        End If
                        If Not IsDBNull(rowAttribute("UQ_COLUMN_NAME")) Then
                            UQColumn = CStr(rowAttribute("UQ_COLUMN_NAME"))
                        End If
                        ' Both tables are found by simple table name; if either is not on the
                        ' canvas the reference is skipped and no key flags are set.
                        fkTableDesignObject = xDoc.Tables.GetTableBySimpleTableName(sFKTable)
                        uqTableDesignObject = xDoc.Tables.GetTableBySimpleTableName(UQTable)
                        If Not fkTableDesignObject Is Nothing And Not uqTableDesignObject Is Nothing Then
                            ' The referenced column is flagged as primary key and the referencing
                            ' column as foreign key before the join is added from the foreign key
                            ' table to the unique key table.
                            uqTableDesignObject.Table.FileStructure.SetPrimaryKeyBySimpleColumnName(UQColumn, True)
                            fkTableDesignObject.Table.FileStructure.SetForeignKeyBySimpleColumnName(sFKColumn, True)

                            xDoc.AddJoin(fkTableDesignObject, sFKColumn, uqTableDesignObject, UQColumn)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, re-reads each table's structure from the database, collecting one
    ''' result line per table, and shows all lines in one message at the end.
    ''' </summary>
    Private Sub btnSyncronizeTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyncronizeTables.Click
        Dim sMsg As String = ""
        Dim tbl As TableDesignObject
        Dim tNumerator As Integer
        Dim tDenominator As Integer
        Try
            If NorteVo.Globals.bsMessageBox("Syncronize all tables from the database?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Syncronize") = bsMsgBox.ReturnValues.Yes Then
                Me.Cursor = Cursors.WaitCursor
                Progress.Position = 0
                Progress.Visible = True
                Application.DoEvents()

                tNumerator = 0
                For Each tbl In xDoc.Tables
                    ' Each table's returned text becomes one line of the final message, in table
                    ' order.
                    sMsg = sMsg & tbl.SyncronizeFromDatabase(False) & vbCrLf
                    tNumerator = tNumerator + 1
                    ' Progress is the share of tables done. With 3 tables it moves to CInt(33.33)
                    ' = 33, then CInt(66.67) = 67, then 100.
                    tDenominator = CInt((tNumerator / xDoc.Tables.Count) * 100)
                    Progress.Position = tDenominator
                    Application.DoEvents()
                    ' Each table adds a fixed half-second pause, so 10 tables take at least 5
                    ' seconds.
                    System.Threading.Thread.Sleep(500)
                Next
                Progress.Position = 100

                Me.Cursor = Cursors.Default
                NorteVo.Globals.bsMessageBox(sMsg, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Information")

                Progress.Visible = False
                Application.DoEvents()
                Progress.Position = 0
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
            Progress.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Resets and shows the shared progress bar; DoEvents lets it paint before the long-running
    ''' work starts.
    ''' </summary>
    Private Sub ShowPercentBar()
        Progress.Position = 0
        Progress.Visible = True
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Resets and hides the progress bar; btnDBConnection_Click calls this on both its normal and
    ''' its Finally path.
    ''' </summary>
    Private Sub HidePercentBar()
        Progress.Position = 0
        Progress.Visible = False
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Matches the signature of the document's ChangeDbConnectionStatus event; the message text is
    ''' not shown, only the percentage moves the bar.
    ''' </summary>
    Private Sub UpdatePercentBar(ByVal msg As String, ByVal pct As Integer)
        Progress.Position = pct
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Nothing happens when no tree node is selected; otherwise a folder named "New Folder" is
    ''' appended and its parent is expanded so it is visible.
    ''' </summary>
    Private Sub btnNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFolder.Click
        'Add a folder item below the parent level node
        Dim newnd As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ndData As Object = New Object() {"New Folder"}
        Dim parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        parentNode = GetSelectedNode()
        If Not parentNode Is Nothing Then
            ' Of the four roots only Folders has StateImageIndex 0; InitializeComponent gives
            ' Common Conditions 7, Hierarchies 3 and Roles 6. So idxFolders or idxFolder means the
            ' Folders root or a folder inside it. Any other selection falls back to the Folders root.
            If parentNode.StateImageIndex = idxFolders Or parentNode.StateImageIndex = idxFolder Then
                'The selected node is a top or folder level, we can add here
                newnd = WorldTree.AppendNode(ndData, parentNode.Id)
                parentNode.Expanded = True
                If Not newnd Is Nothing Then
                    ' idxFolder marks the node as a folder for drag rules, rename and delete.
                    newnd.StateImageIndex = idxFolder
                End If
            Else
                'Not a valid place to add the node, try to add it to the Folders node
                parentNode = GetParentNode(strFolders)
                If Not parentNode Is Nothing Then
                    newnd = WorldTree.AppendNode(ndData, parentNode.Id)
                    parentNode.Expanded = True
                    If Not newnd Is Nothing Then
                        newnd.StateImageIndex = idxFolder
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected tree node after confirmation and removes what it stands for: a
    ''' calculation from the document, a role assignment on the server, or a condition from the
    ''' document.
    ''' </summary>
    Private Sub btnRemoveNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveNode.Click
        Dim sMsg As String = ""
        Dim parts() As String
        Dim fieldId As Integer
        Dim xmsg() As String
        Dim parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim itemNode As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedNode()
        ' Level-0 nodes are the four roots, which are never removed.
        If itemNode.Level = 0 Then
            'Can't delete this one, need to select a folder or field level
            Exit Sub
        End If
        parentNode = itemNode.ParentNode
        If Not parentNode Is Nothing Then
            ' Folders get a warning that their whole subtree goes with them.
            If itemNode.StateImageIndex = idxFolder Then
                sMsg = "Delete folder: " & itemNode.Item(0) & "?" & vbCrLf & "Note: This will delete all of the elements under this folder as well!"
            Else
                sMsg = "Delete: " & itemNode.Item(0) & "?"
            End If
            If NorteVo.Globals.bsMessageBox(sMsg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then
                ' The tag's first part is the calculation id and must be numeric.
                If itemNode.StateImageIndex = CALC_FIELD Then
                    'Remove this calculated column object from the calculations collection
                    If Not itemNode.Tag Is Nothing Then
                        parts = CStr(itemNode.Tag).Split(BrasaZa.Globals.MyTagDelimiter, StringSplitOptions.None)
                        If parts.GetUpperBound(0) >= 0 Then
                            ' CInt throws when the first tag part is not numeric; the
                            ' calculated-column tag built in btnCreateCalculatedColumn_Click
                            ' always starts with the numeric id.
                            fieldId = CInt(parts(0))
                            xDoc.Calculations.RemoveId(fieldId)
                        End If
                    Else
                        ' A calculated column without a Tag is removed from the calculations by
                        ' its caption instead of its id.
                        xDoc.Calculations.Remove(CStr(itemNode.Item(0)))
                    End If
                    parentNode.Nodes.Remove(itemNode)
                ElseIf itemNode.StateImageIndex = idxRoles Then
                    Dim srvc As LanreVex.LanreVexWebServices = Nothing
                    Try
                        If TypeOf itemNode.Tag Is SecurityObject Then
                            Dim secObject As SecurityObject = CType(itemNode.Tag, SecurityObject)
                            If Not secObject Is Nothing Then
                                If secObject.ObjectName Is Nothing Then secObject.ObjectName = ""
                                ' The ADMINISTRATOR role, compared case-insensitively, can never
                                ' be removed; a role with no name is treated as blank.
                                If secObject.ObjectName.ToUpper = "ADMINISTRATOR" Then
                                    NorteVo.Globals.bsMessageBox("You cannot remove the ADMINISTRATOR role", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                                    Return
                                End If
                            End If

                            Dim rtnval As String
                            Dim parser As NorteVo.Parsers.DeleteSecurityObject
                            Dim ping As NorteVo.Parsers.Ping
                            Dim sSeparator As String
                            srvc = New LanreVex.LanreVexWebServices()
                            srvc.Url = WebServiceURL
                            srvc.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
                            rtnval = srvc.Ping(NorteVo.Globals.GenCert("Ping"))
                            ping = New NorteVo.Parsers.Ping(rtnval)
                            If ping.ReturnType = Parsers.ReturnTypes.NoGood Then
                                NorteVo.Globals.bsMessageBox("Server is currently not available", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Ping")
                                Me.Close()
                                Exit Sub
                            End If
                            sSeparator = ping.AppSeparator

                            ' The server is updated first and the node is removed only when the
                            ' reply is not NoGood, so the tree stays in step with the server's
                            ' role assignments.
                            rtnval = srvc.RemoveWorldFromRole(xDoc.Id, secObject.ObjectId, NorteVo.Globals.GenCert("RemoveWorldFromRole"))

                            parser = New NorteVo.Parsers.DeleteSecurityObject(rtnval, sSeparator)
                            If parser.ReturnType = Parsers.ReturnTypes.NoGood Then
                                NorteVo.Globals.bsMessageBox(parser.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                            Else
                                parentNode.Nodes.Remove(itemNode)
                            End If

                        End If
                    Catch ex As Exception
                        NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                    Finally
                        srvc = Nothing
                    End Try
                ElseIf itemNode.StateImageIndex = idxConditionItem Then
                    ' A condition entry is removed from the document by the name stored in its
                    ' Tag; a node without a Conditions tag only leaves the tree.
                    If TypeOf itemNode.Tag Is Conditions Then
                        xDoc.Conditions.Remove(CType(itemNode.Tag, Conditions).ConditionName)
                    End If
                    parentNode.Nodes.Remove(itemNode)
                Else
                    ' Folders and field nodes are removed from the tree only; a folder takes all
                    ' of its child nodes with it.
                    parentNode.Nodes.Remove(itemNode)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first root node whose trimmed caption equals the trimmed name, or Nothing; only
    ''' the top level is searched, never children.
    ''' </summary>
    Public Function GetParentNode(ByVal ParentName As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim rtnval As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        ' Comparing a String with Nothing is True for both Nothing and "", so either way the
        ' search continues with "".
        If ParentName = Nothing Then
            ParentName = ""
        End If

        If Not WorldTree.Nodes Is Nothing Then
            For Each nd In WorldTree.Nodes
                If Not nd.Item(0) Is Nothing Then
                    If nd.Item(0).ToString.Trim = ParentName.Trim Then
                        rtnval = nd
                        Exit For
                    End If
                End If
            Next
        End If

        Return rtnval
    End Function

    ''' <summary>
    ''' Walks ParentNode up to the root. A BasedOnNode of Nothing gives Nothing.
    ''' </summary>
    Private Function GetTopMostNode(ByVal BasedOnNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim topmostnode As DevExpress.XtraTreeList.Nodes.TreeListNode = BasedOnNode
        Dim parent As DevExpress.XtraTreeList.Nodes.TreeListNode
        If topmostnode Is Nothing Then Return Nothing
        parent = topmostnode.ParentNode
        While Not parent Is Nothing
            topmostnode = parent
            parent = topmostnode.ParentNode
        End While
        Return topmostnode
    End Function

    ''' <summary>
    ''' Returns the first node of the tree's selection, or Nothing when nothing is selected.
    ''' </summary>
    Private Function GetSelectedNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If Not Me.WorldTree.Selection Is Nothing Then
            If Me.WorldTree.Selection.Count > 0 Then
                If Not Me.WorldTree.Selection(0) Is Nothing Then
                    Node = Me.WorldTree.Selection(0)
                End If
            End If
        End If

        Return Node

    End Function

    ''' <summary>
    ''' Reads the selected node's Tag as "id, delimiter, alias.field" into the three ByRef outputs
    ''' and returns the node. Outputs stay -1, "" and "" when the node has no string Tag.
    ''' </summary>
    Public Function GetSelectedFieldIds(ByRef FieldId As Integer, ByRef QueryId As String, ByRef AliasValue As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim isfoundit As Boolean = False

        Dim ids As String
        Dim parts() As String
        Dim AliasMarker As Integer

        FieldId = -1
        QueryId = ""
        AliasValue = ""

        Node = Me.GetSelectedNode
        ' With no selection, TypeOf on Nothing is False, so the outputs keep their defaults and
        ' Nothing is returned.
        If TypeOf Node.Tag Is String Then
            ids = CStr(Node.Tag)
            If Not ids Is Nothing Then
                parts = ids.Split(BrasaZa.Globals.MyTagDelimiter, StringSplitOptions.None)
                ' At least two parts are needed and any extra parts are ignored. For example, a
                ' tag "7", delimiter, "ORD.TOTAL" gives FieldId 7, QueryId "ORD.TOTAL" and
                ' AliasValue "ORD".
                If parts.GetUpperBound(0) >= 1 Then
                    isfoundit = True
                    ' CInt throws when the first part is not numeric, so every string tag under
                    ' the tree must start with a numeric id.
                    FieldId = CInt(parts(0))
                    QueryId = parts(1)
                    AliasMarker = InStr(QueryId, ".")
                    If AliasMarker > 0 Then
                        AliasValue = QueryId.Substring(0, AliasMarker - 1)
                    End If
                End If
            End If
        Else
            FieldId = -1
            QueryId = ""
            AliasValue = ""
        End If

        Return Node

    End Function

    ''' <summary>
    ''' Keeps the document in step with a renamed caption. CALC_FIELD renames the calculation by id.
    ''' idxConditionItem renames the condition. Field nodes update the table's descriptive name.
    ''' </summary>
    Private Sub WorldTree_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles WorldTree.CellValueChanged
        Dim c As Conditions
        Dim NodeKey As String
        Dim fieldid As Integer
        Dim AliasText As String = ""
        Dim QueryText As String = ""
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = Me.GetSelectedFieldIds(fieldid, QueryText, AliasText)
        If Node.StateImageIndex = CALC_FIELD Then
            'Rename the object
            NodeKey = Node.Item(0)
            xDoc.Calculations.UpdateCalcFieldNames(fieldid, NodeKey)
            PropertyGrid.SelectedObject = Nothing
            PropertyGrid.SelectedObject = xDoc.Calculations.ItemData(fieldid)
            PropertyGrid.RetrieveFields()
            PropertyGrid.Refresh()
            Application.DoEvents()
        ElseIf Node.StateImageIndex = idxConditionItem Then
            'Rename the object
            NodeKey = Node.Item(0)
            c = CType(Node.Tag, Conditions)
            ' The collection is updated using the old name still in the tag before the tag's name
            ' changes; reversing the order would look up the new name, which the collection does
            ' not yet hold.
            xDoc.Conditions.UpdateConditionName(c.ConditionName, NodeKey)
            CType(Node.Tag, Conditions).ConditionName = NodeKey
            PropertyGrid.SelectedObject = Nothing
            PropertyGrid.SelectedObject = xDoc.Conditions.ItemData(NodeKey)
            PropertyGrid.RetrieveFields()
            PropertyGrid.Refresh()
            Application.DoEvents()
        ElseIf BrasaZa.Globals.IsNodeAFieldNode(Node) Then
            ' A field node with no numeric id gives -1 here, so the table lookup is skipped.
            If fieldid >= 0 Then
                Dim tbl As TableDesignObject = xDoc.GetTableObjectByAlias(AliasText)
                If Not tbl Is Nothing Then
                    tbl.Table.FileStructure.UpdateDescriptiveName(fieldid, Node.Item(0))
                    PropertyGrid.SelectedObject = Nothing
                    PropertyGrid.SelectedObject = tbl.Table.FileStructure.ItemData(fieldid)
                    PropertyGrid.RetrieveFields()
                    PropertyGrid.Refresh()
                    Application.DoEvents()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows in the property grid whatever the newly focused node stands for: a condition, a
    ''' calculated column or a table field. Nodes with other tag types clear the grid.
    ''' </summary>
    Private Sub WorldTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles WorldTree.FocusedNodeChanged
        Dim i As Integer
        Dim QueryText As String = ""
        Dim AliasText As String = ""
        If Not e Is Nothing Then
            If Not e.Node Is Nothing Then
                If Not e.Node.Tag Is Nothing Then
                    If TypeOf e.Node.Tag Is Conditions Then
                        PropertyGrid.SelectedObject = Nothing
                        PropertyGrid.SelectedObject = xDoc.Conditions.ItemData(CType(e.Node.Tag, Conditions).ConditionName)
                        PropertyGrid.RetrieveFields()
                        PropertyGrid.Refresh()
                        Application.DoEvents()
                    ElseIf TypeOf e.Node.Tag Is String Then
                        ' The ids are read from the tree's selection through GetSelectedFieldIds,
                        ' not from e.Node.
                        Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = Me.GetSelectedFieldIds(i, QueryText, AliasText)
                        If nd.StateImageIndex = CALC_FIELD Then
                            PropertyGrid.SelectedObject = Nothing
                            PropertyGrid.SelectedObject = xDoc.Calculations.ItemData(i)
                            PropertyGrid.RetrieveFields()
                            PropertyGrid.Refresh()
                            Application.DoEvents()
                        ElseIf i >= 0 Then
                            Dim tbl As TableDesignObject = xDoc.GetTableObjectByAlias(AliasText)
                            If Not tbl Is Nothing Then
                                PropertyGrid.SelectedObject = Nothing
                                PropertyGrid.SelectedObject = tbl.Table.FileStructure.ItemData(i)
                                PropertyGrid.RetrieveFields()
                                PropertyGrid.Refresh()
                                Application.DoEvents()
                            End If
                        End If
                    Else
                        ' Roles and any other non-string tag clear the grid.
                        PropertyGrid.SelectedObject = Nothing
                        PropertyGrid.RetrieveFields()
                        PropertyGrid.Refresh()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles both moving nodes inside the tree and dropping field text from outside. Tree moves
    ''' keep folders and fields inside the Folders root; dropped text creates one field node per
    ''' record.
    ''' </summary>
    Private Sub WorldTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WorldTree.DragDrop
        Dim firstParentRowCaption As String = ""
        Dim i As Integer = 0

        Dim draggedNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim targetNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        Dim newnd As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim parentNode2 As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim topmostnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        'Holds the dropped text.
        Dim drle As String = ""

        Dim tnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        Dim tutil As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        Dim crap As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        Dim tnodeObject As Object = Nothing
        Dim strNodeObject As String
        Dim FormattedNodeCaption As String
        Dim NodeKey As String
        Dim NodeText As String
        Dim sAliasText As String = ""
        Dim strTagInfo As String
        Dim theTagInfo() As String
        Dim fieldnum As Integer
        Dim ThefieldDataType As DBInstance.DatabaseClasses.FileStructure.GenericDataTypes = DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.GenericField
        Dim tbl As TableDesignObject
        Dim DescColName As String
        Dim XLocation As Integer

        Dim SplitLine() As String
        Dim Splitter(0) As Char
        Splitter(0) = ","c

        Dim parts() As String

        Dim hti As DevExpress.XtraTreeList.TreeListHitInfo
        Dim treelist1 As DevExpress.XtraTreeList.TreeList = WorldTree
        Dim myPoints As System.Drawing.Point
        ' The drop position arrives in screen coordinates, while CalcHitInfo expects tree client
        ' coordinates.
        myPoints = treelist1.PointToClient(New Point(e.X, e.Y))
        hti = WorldTree.CalcHitInfo(myPoints)

        'Culture for the TitleCase function below
        Dim curCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim tinfo As System.Globalization.TextInfo = curCulture.TextInfo

        Dim aliasnm As String = ""

        'Flag to see if we are dragging
        Dim Dragging As Boolean = False

        ' The first offered format tells the two kinds of drop apart: a tree node means a move
        ' inside the tree; anything else is treated as text from the tables.
        Dim formatt As String() = e.Data.GetFormats(True)
        If formatt(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            Dragging = False
        Else
            Dragging = True
        End If

        If Dragging = False Then
            'Reordering within the tree
            'Get the source node
            draggedNode = CType(e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode"), DevExpress.XtraTreeList.Nodes.TreeListNode)
            ' Root nodes have no parent and are never moved.
            If draggedNode.ParentNode Is Nothing Then
                Return
            End If
            'Get the target Node
            targetNode = hti.Node
            ' A drop on the blank area below the nodes moves nothing.
            If targetNode Is Nothing Then
                e.Effect = DragDropEffects.None
                Return
            End If
            'Save the topmost node pos to make sure that we
            'are not putting this node somewhere that it shouldn't go
            topmostnode = GetTopMostNode(targetNode)

            If BrasaZa.Globals.IsNodeAFieldNode(draggedNode) And BrasaZa.Globals.IsNodeAFieldNode(targetNode) Then
                'Field to field movement, allow movement anywhere
                If draggedNode.ParentNode.Id = targetNode.ParentNode.Id Then
                    ' Siblings are reordered in place; for example, dropping the third field on
                    ' the first gives the third field the first field's index.
                    WorldTree.SetNodeIndex(draggedNode, WorldTree.GetNodeIndex(targetNode))
                    e.Effect = DragDropEffects.None
                Else
                    ' A field dropped on a field in another folder moves into that folder as its
                    ' child.
                    WorldTree.MoveNode(draggedNode, targetNode.ParentNode, True)
                    e.Effect = DragDropEffects.None
                End If

            ElseIf draggedNode.StateImageIndex = idxFolder And Not topmostnode.StateImageIndex = idxFolders Then
                'A folder may only be moved to another area of the treeview
                e.Effect = DragDropEffects.None
            ElseIf BrasaZa.Globals.IsNodeAFieldNode(draggedNode) And Not topmostnode.StateImageIndex = idxFolders Then
                ' Field nodes may only be moved into the Folders subtree; a drop under any other
                ' root is refused.
                e.Effect = DragDropEffects.None
            ElseIf draggedNode.StateImageIndex = idxFolder And BrasaZa.Globals.IsNodeAFieldNode(targetNode) Then
                'Parent moved to another node (null). MoveNode automatically takes the next node up and brings the children
                WorldTree.MoveNode(draggedNode, targetNode.ParentNode, True)
                ' A folder dropped on a field becomes a sibling of that field, taking its children
                ' with it.
                e.Effect = DragDropEffects.None
            Else
                'The new target node becomes the drop node
                WorldTree.MoveNode(draggedNode, targetNode, True)
                ' Any other allowed drop makes the target node the new parent of the dragged node.
                e.Effect = DragDropEffects.None
            End If
        End If

        If Dragging Then
            'Dropping from the view/tablepanel
            targetNode = hti.Node
            'Save the topmost node pos to make sure that we
            'are not putting this node somewhere that it shouldn't
            'go
            topmostnode = GetTopMostNode(targetNode)
            ' Dropped text is accepted only under the Folders root; with no target node the check
            ' passes, but the cell check below then prevents any node from being added.
            If Not topmostnode Is Nothing Then
                If topmostnode.StateImageIndex <> idxFolders Then
                    Return
                End If
            End If

            ' The text may carry several records, and the comma split below separates them.
            drle = e.Data.GetData(DataFormats.Text).ToString

            'Get a splitter for multiple records
            SplitLine = drle.Split(Splitter)
            ' The text may hold several comma-separated records, each
            ' "key<delim>alias.field<delim>name" using BrasaZa.Globals.MyTagDelimiter.
            For i = 0 To SplitLine.GetUpperBound(0)
                parts = SplitLine(i).Split(BrasaZa.Globals.MyTagDelimiter, StringSplitOptions.None)
                ' Records that do not split into exactly three parts are skipped.
                If parts.GetUpperBound(0) = 2 Then
                    NodeKey = parts(0)
                    sAliasText = parts(1)
                    NodeText = parts(2)
                    NodeText = NodeText.Replace("_", " ")
                    ' The caption is made readable: "CUST_FIRST_NAME" becomes "cust first name"
                    ' and then "Cust First Name" in the current culture.
                    NodeText = tinfo.ToTitleCase(NodeText.ToLower)
                    'formatted for storage
                    strTagInfo = NodeKey & BrasaZa.Globals.MyTagDelimiter(0) & sAliasText
                    ' Nodes are added only when the drop lands on a tree cell, not on blank space
                    ' or row indents.
                    If hti.HitInfoType = DevExpress.XtraTreeList.HitInfoType.Cell Then
                        ' The first part of each record must be numeric, or CInt throws.
                        fieldnum = CInt(NodeKey)
                        'New code to set the descriptive column name
                        XLocation = InStr(sAliasText, ".")
                        If XLocation > 0 Then
                            aliasnm = sAliasText.Substring(0, XLocation - 1)
                        End If
                        ' aliasnm and the data type keep their values from the previous record
                        ' when this record's alias has no "." or no matching table.
                        tbl = xDoc.GetTableObjectByAlias(aliasnm)
                        If Not tbl Is Nothing Then
                            tbl.Table.FileStructure.UpdateDescriptiveName(fieldnum, NodeText)
                            Dim fs As DBInstance.DatabaseClasses.FileStructure = tbl.Table.FileStructure.ItemData(fieldnum)
                            If Not fs Is Nothing Then
                                ' The field's generic data type picks the node's icon; a field id
                                ' unknown to the table falls back to the generic icon.
                                ThefieldDataType = fs.GetGenericDataType
                            Else
                                ThefieldDataType = DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.GenericField
                            End If
                        End If

                        crap = WorldTree.FocusedNode
                        ' A drop on a field adds the new field as its sibling; a drop on a folder
                        ' or the root adds it as a child.
                        If BrasaZa.Globals.IsNodeAFieldNode(targetNode) Then
                            'Need to drop this as a sibling node
                            tnode = WorldTree.AppendNode(New Object() {NodeText}, targetNode.ParentNode)
                        Else
                            tnode = WorldTree.AppendNode(New Object() {NodeText}, targetNode)
                        End If

                        ' The tag keeps only the id and "alias.field", the two-part form that
                        ' GetSelectedFieldIds and RemoveFieldsByAliasRecursively read.
                        tnode.Tag = strTagInfo
                        tnode.StateImageIndex = GetFieldImageIndex(ThefieldDataType)
                        WorldTree.FocusedNode = tnode
                        Application.DoEvents()
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Maps a generic data type to its state image; any type not listed falls back to the generic
    ''' field image.
    ''' </summary>
    Private Function GetFieldImageIndex(ByVal FieldType As DBInstance.DatabaseClasses.FileStructure.GenericDataTypes) As Integer
        Select Case FieldType
            Case DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.Binary
                Return BINARY_FIELD
            Case DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.Bool
                Return BOOL_FIELD
            Case DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.DateTime
                Return CALENDAR_FIELD
            Case DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.GenericField
                Return GENERIC_FIELD
            Case DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.Image
                Return IMAGE_FIELD
            Case DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.Number
                Return NUMBER_FIELD
            Case DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.Text
                Return TEXT_FIELD
            Case DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.Calc
                Return CALC_FIELD
            Case Else
                Return GENERIC_FIELD
        End Select
    End Function

    ''' <summary>
    ''' Text from outside always gets Copy; tree nodes get Move, except root nodes, which get None
    ''' so they cannot be dragged.
    ''' </summary>
    Private Sub WorldTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WorldTree.DragEnter
        Dim DraggedNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim formatt As String()
        Dim Dragging As Boolean = False
        formatt = e.Data.GetFormats(True)
        If formatt(0) = "DevExpress.XtraTreeList.Nodes.TreeListNode" Then
            Dragging = False
        Else
            Dragging = True
        End If

        If Dragging Then
            e.Effect = System.Windows.Forms.DragDropEffects.Copy
        Else
            'if source is node
            DraggedNode = CType(e.Data.GetData("DevExpress.XtraTreeList.Nodes.TreeListNode"), DevExpress.XtraTreeList.Nodes.TreeListNode)
            If DraggedNode.ParentNode Is Nothing Then
                e.Effect = DragDropEffects.None
            Else
                e.Effect = DragDropEffects.Move
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any edit to a level-0 node is replaced by the node's current caption, so the root captions
    ''' that GetParentNode relies on can never change.
    ''' </summary>
    Private Sub WorldTree_ValidatingEditor(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles WorldTree.ValidatingEditor
        Dim msg As String = ""
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = Me.GetSelectedNode
        If Not Node Is Nothing Then
            If Node.Level = 0 Then
                e.Value = Node.Item(0).ToString
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for a name, opens the calculated column editor and, when confirmed, adds the
    ''' calculation to the document and a CALC_FIELD node to the Folders tree.
    ''' </summary>
    Private Sub btnCreateCalculatedColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreateCalculatedColumn.Click
        'Create a new calculated column
        Dim frm1 As GetNameForm = New GetNameForm()
        Dim f As CalculatedColumnEditor
        Dim newnm As String
        Dim ndParent As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ndParent2 As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim fs As DBInstance.DatabaseClasses.FileStructure
        Dim xnode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tbl As TableDesignObject
        Dim wto As WorldTreeObject
        frm1.Setup("Calculated column name:", "New Calculated Column")
        frm1.ShowDialog()
        If frm1.Status Then
            newnm = frm1.NewName
            ' The editor receives the Folders tree plus one "alias=table" entry per table, for
            ' example "O=ORDERS".
            wto = BuildWorldTreeObject(True)
            For Each tbl In xDoc.Tables
                wto.Tables.Add(tbl.Alias & "=" & tbl.Table.SimpleTableName)
            Next
            'Now open up the calculated column editor
            f = New CalculatedColumnEditor(wto, xDoc)
            f.Text = "Calculated Column: " & newnm
            f.SetNameAndAlias(newnm, newnm)
            f.ShowDialog()

            If f.Status Then
                ndParent = WorldTree.FocusedNode
                ' The new node goes under the focused node only when that node is inside Folders;
                ' any other focus, or none, places it under the Folders root.
                ndParent2 = GetTopMostNode(ndParent)
                If ndParent2 Is Nothing Then
                    ndParent = GetParentNode(strFolders)
                Else
                    If CStr(ndParent2.Item(0)).ToUpper <> strFolders.ToUpper Then
                        ndParent = GetParentNode(strFolders)
                    End If
                End If
                If ndParent Is Nothing Then
                    ndParent = GetParentNode(strFolders)
                End If

                ' A focused field gets the new column as its sibling rather than its child.
                If BrasaZa.Globals.IsNodeAFieldNode(ndParent) Then
                    xnode = WorldTree.AppendNode(New Object() {newnm}, ndParent.ParentNode)
                Else
                    xnode = WorldTree.AppendNode(New Object() {newnm}, ndParent)
                End If
                fs = New DBInstance.DatabaseClasses.FileStructure
                ' The id comes from the document's shared counter, the same one that supplies
                ' condition keys in btnCreateCondition_Click.
                fs.Id = xDoc.GetNextFieldId
                fs.IsCalcColumn = True
                fs.ActualColumnName = f.GetName
                fs.AliasColumnName = f.GetAliasName
                fs.DescriptiveColumnName = f.GetName
                fs.Calculation = f.CalculatedColumnSQL
                fs.DefaultAggregation = DBInstance.DatabaseClasses.FileStructure.DefaultAggrFunctions.AsDefined
                xDoc.Calculations.Add(fs)
                xnode.StateImageIndex = GetFieldImageIndex(DBInstance.DatabaseClasses.FileStructure.GenericDataTypes.Calc)
                ' The tag holds the id and the SQL text; the leading id is what removal, rename
                ' and double-click read back.
                xnode.Tag = CStr(fs.Id) & BrasaZa.Globals.MyTagDelimiter(0) & f.CalculatedColumnSQL
                WorldTree.FocusedNode = xnode
                Application.DoEvents()
            End If
        End If

        frm1 = Nothing
        f = Nothing
    End Sub

    ''' <summary>
    ''' Copies the tree into a WorldTreeObject, root by root in a fixed order: Folders, then Common
    ''' Conditions, Hierarchies and Roles. With FoldersOnly True only the Folders root is copied.
    ''' </summary>
    Public Function BuildWorldTreeObject(ByVal FoldersOnly As Boolean) As WorldTreeObject
        Dim XFolderNodeParent As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim wtoNode As WorldTreeNode
        Dim wto As New WorldTreeObject

        'Folders Node
        XFolderNodeParent = GetParentNode(strFolders)
        wtoNode = New WorldTreeNode
        ' Each root must exist; a missing root leaves XFolderNodeParent as Nothing and the Item
        ' access throws.
        wtoNode.NodeText = XFolderNodeParent.Item(0)
        wtoNode.NodeTag = XFolderNodeParent.Tag
        wtoNode.NodeImageIndex = XFolderNodeParent.StateImageIndex
        BuildWorldTreeNodes(wtoNode, XFolderNodeParent)
        wto.Nodes.Add(wtoNode)

        ' The jump skips the other three roots when only Folders is wanted.
        If FoldersOnly = True Then GoTo SkipRest

        'Conditions Node
        XFolderNodeParent = GetParentNode(strConditions)
        wtoNode = New WorldTreeNode
        wtoNode.NodeText = XFolderNodeParent.Item(0)
        wtoNode.NodeTag = XFolderNodeParent.Tag
        wtoNode.NodeImageIndex = XFolderNodeParent.StateImageIndex
        BuildWorldTreeNodes(wtoNode, XFolderNodeParent)
        wto.Nodes.Add(wtoNode)

        'Hierarchies Node
        XFolderNodeParent = GetParentNode(strHierarchies)
        wtoNode = New WorldTreeNode
        wtoNode.NodeText = XFolderNodeParent.Item(0)
        wtoNode.NodeTag = XFolderNodeParent.Tag
        wtoNode.NodeImageIndex = XFolderNodeParent.StateImageIndex
        BuildWorldTreeNodes(wtoNode, XFolderNodeParent)
        wto.Nodes.Add(wtoNode)

        'Roles Node
        XFolderNodeParent = GetParentNode(strRoles)
        wtoNode = New WorldTreeNode
        wtoNode.NodeText = XFolderNodeParent.Item(0)
        wtoNode.NodeTag = XFolderNodeParent.Tag
        wtoNode.NodeImageIndex = XFolderNodeParent.StateImageIndex
        BuildWorldTreeNodes(wtoNode, XFolderNodeParent)
        wto.Nodes.Add(wtoNode)

SkipRest:

        Return wto
    End Function

    ''' <summary>
    ''' Copies every child of StartingNode, depth first, into WorldNode with its caption, tag, image
    ''' and hidden flag; each child's own subtree is built before the child is added.
    ''' </summary>
    Private Sub BuildWorldTreeNodes(ByRef WorldNode As WorldTreeNode, ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim wtonode As WorldTreeNode
        For Each nd In StartingNode.Nodes
            wtonode = New WorldTreeNode
            wtonode.NodeText = nd.Item(0)
            wtonode.NodeTag = nd.Tag
            wtonode.NodeImageIndex = nd.StateImageIndex
            ' The hidden flag is looked up in the document by the node's tag, so folders and
            ' fields carry it alike.
            wtonode.NodeHidden = xDoc.IsFieldHidden(nd.Tag)
            If nd.Nodes.Count > 0 Then
                BuildWorldTreeNodes(wtonode, nd)
            End If
            WorldNode.Nodes.Add(wtonode)
        Next
    End Sub

    'Added 20090907
    Public Function GetDuplicateAliasNames() As System.Collections.ArrayList

        ' Collects the alias field name of every node under Folders, counts them with
        ' StringCounter and returns the list that the counter's GreaterThanZeroList gives.
        Dim AliasArray As New ArrayList
        Dim XFolderNodeParent As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ctr As New StringCounter
        Dim sNam As String = ""

        'Get all of the alias names for all of the fields in the tree
        XFolderNodeParent = GetParentNode(strFolders)
        GetAliasNamesArray(AliasArray, XFolderNodeParent)

        'Add them to the StringCounter dictionary
        For Each sNam In AliasArray
            ctr.Add(sNam)
        Next

        'Now, get just the dups
        AliasArray = Nothing
        AliasArray = ctr.GreaterThanZeroList

        Return AliasArray
    End Function

    'Added 20090907
    Private Sub GetAliasNamesArray(ByRef AliasArray As ArrayList, ByVal StartingNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        ' Appends, depth first, the non-blank alias field name the document reports for each
        ' node's tag below StartingNode.
        Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim nm As String = ""

        ' Any missing input makes the call a no-op, leaving the array as it was.
        If AliasArray Is Nothing Then Return
        If StartingNode Is Nothing Then Return
        If xDoc Is Nothing Then Return


        For Each nd In StartingNode.Nodes
            ' Blank or missing names are skipped, so folders and nodes without an alias name add
            ' nothing.
            nm = xDoc.GetAliasFieldName(nd.Tag)
            If Not nm Is Nothing Then
                If nm.Trim <> "" Then
                    AliasArray.Add(nm)
                End If
            End If

            If nd.Nodes.Count > 0 Then
                GetAliasNamesArray(AliasArray, nd)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Double-click edits whatever the selected node is: a field's descriptive name (and maybe its
    ''' alias), a folder's name, a calculated column's SQL, or a condition.
    ''' </summary>
    Private Sub WorldTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorldTree.DoubleClick

        Dim QueryText As String = ""
        Dim AliasText As String = ""
        Dim UpdatingDescColName As Boolean = False
        Dim i As Integer
        Dim cx As CalculatedColumnEditor
        Dim fs As DBInstance.DatabaseClasses.FileStructure
        Dim oFrm As GetNameForm
        Dim sMsg As String = ""
        Dim tbl As TableDesignObject
        Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = Me.GetSelectedFieldIds(i, QueryText, AliasText)
        Dim strMsg As String
        Dim joinMessage As String = ""
        Dim crlf As String = vbCrLf
        Dim errMsg As String = ""
        Dim strMessage As String = ""
        Dim tableName As String = ""
        Dim DescColName As String = ""
        ' Field renames need a numeric id and a table found by the node's alias; otherwise this
        ' branch does nothing.
        If BrasaZa.Globals.IsNodeAFieldNode(nd) Then
            If i >= 0 Then
                tbl = xDoc.GetTableObjectByAlias(AliasText)
                If Not tbl Is Nothing Then
                    oFrm = New GetNameForm()
                    oFrm.Setup("Name", "Descriptive name:")
                    oFrm.Value = nd.Item(0)
                    oFrm.ShowDialog()
                    If oFrm.Status Then
                        nd.Item(0) = oFrm.Value
                        tbl.Table.FileStructure.UpdateDescriptiveName(i, oFrm.Value)
                        PropertyGrid.SelectedObject = Nothing
                        PropertyGrid.SelectedObject = tbl.Table.FileStructure.ItemData(i)
                        PropertyGrid.RetrieveFields()
                        PropertyGrid.Refresh()
                        Application.DoEvents()
                        'Ask the user the first time whether the alias field name
                        'should change along with the descriptive name
                        If AlreadyBitchedAboutNameChange = False Then
                            ' The flag is set before asking, so No and Cancel both count as an
                            ' answer and the question is not asked again for this form.
                            AlsoChangeAliasFieldName = False
                            AlreadyBitchedAboutNameChange = True
                            joinMessage = "This is the descriptive field name. " & crlf & "Would you like to also update the Alias field name while making this change?" & crlf & crlf
                            joinMessage = joinMessage & "!NOTE!: If this World is already being used by existing Workbooks then it is best "
                            joinMessage = joinMessage & "if you DO NOT change the Alias name.  This is the field name that the "
                            joinMessage = joinMessage & "Workbooks reference and you could break existing Workbooks and Reports." & crlf & crlf
                            joinMessage = joinMessage & "If this is a NEW World, then allowing the system to also change the Alias "
                            joinMessage = joinMessage & "field name will save you time and double entry by having to change both. "
                            joinMessage = joinMessage & "This feature will only be active during this session"
                            If NorteVo.Globals.bsMessageBox(joinMessage, bsMsgBox.Buttons.YesNoCancel, bsMsgBox.MsgBoxStyle.Question, "Question") = bsMsgBox.ReturnValues.Yes Then
                                AlsoChangeAliasFieldName = True
                            Else
                                AlsoChangeAliasFieldName = False
                            End If

                        End If
                        ' When the user agreed, the alias name follows the new descriptive name
                        ' and an empty short description is filled with where the field came from.
                        If AlsoChangeAliasFieldName Then
                            tbl.Table.FileStructure.UpdateAliasName(i, oFrm.Value)
                            DescColName = tbl.Table.SimpleTableName
                            If DescColName Is Nothing Then
                                DescColName = ""
                            End If
                            If DescColName.Trim = "" Then

                            Else
                                DescColName = DescColName & "."
                            End If
                            ' For table ORDERS and column TOTAL this reads "Mapped from:
                            ' ORDERS.TOTAL"; with a blank table name it reads "Mapped from:
                            ' TOTAL".
                            strMessage = "Mapped from: " & DescColName & tbl.Table.FileStructure.GetSimpleColumnName(i)
                            tbl.Table.FileStructure.UpdateShortDescriptionIfEmpty(i, strMessage)

                            PropertyGrid.SelectedObject = Nothing
                            PropertyGrid.SelectedObject = tbl.Table.FileStructure.ItemData(i)
                            PropertyGrid.RetrieveFields()
                            PropertyGrid.Refresh()
                            Application.DoEvents()
                        End If
                    End If
                End If
            End If
        End If

        ' A folder only changes its caption; nothing in the document refers to folder names.
        If nd.StateImageIndex = idxFolder Then
            oFrm = New GetNameForm()
            oFrm.Setup("Folder name", "Folder name:")
            oFrm.Value = nd.Item(0)
            oFrm.ShowDialog()
            If oFrm.Status Then
                nd.Item(0) = oFrm.Value
            End If
        ElseIf nd.StateImageIndex = CALC_FIELD Then
            'Editing a calculated column
            Dim wto As WorldTreeObject = BuildWorldTreeObject(True)
            ' The editor receives the Folders tree plus one "alias=table" entry per table, as when
            ' the column was created.
            For Each tbl In xDoc.Tables
                wto.Tables.Add(tbl.Alias & "=" & tbl.Table.SimpleTableName)
            Next
            fs = xDoc.Calculations.ItemData(i)
            If Not fs Is Nothing Then
                cx = New CalculatedColumnEditor(wto, xDoc)
                cx.Text = "Calculated Column: " & nd.Item(0)
                cx.SetNameAndAlias(nd.Item(0), nd.Item(0))
                cx.CalculatedColumnSQL = fs.Calculation
                cx.ShowDialog()
                If cx.Status Then
                    fs.Calculation = cx.CalculatedColumnSQL
                    fs.ActualColumnName = cx.GetName
                    fs.AliasColumnName = cx.GetAliasName
                    fs.DescriptiveColumnName = cx.GetName
                    ' The tag is rebuilt so it keeps the same id with the new SQL text.
                    nd.Tag = CStr(fs.Id) & BrasaZa.Globals.MyTagDelimiter(0) & cx.CalculatedColumnSQL
                    PropertyGrid.SelectedObject = Nothing
                    PropertyGrid.SelectedObject = xDoc.Calculations.ItemData(i)
                    PropertyGrid.RetrieveFields()
                    PropertyGrid.Refresh()
                    Application.DoEvents()
                End If
            End If
        ElseIf nd.StateImageIndex = idxConditionItem Then
            ' EditCondition finds the condition by caption or by tag and writes the edited object
            ' back.
            EditCondition(nd)
        End If

        oFrm = Nothing
        cx = Nothing
    End Sub

    ''' <summary>
    ''' Asks for a unique name, opens the condition builder and, when confirmed, adds a condition
    ''' node under Common Conditions and the condition to the document.
    ''' </summary>
    Private Sub btnCreateCondition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreateCondition.Click
        Dim f As ConditionBuilder
        Dim frm1 As GetNameForm = New GetNameForm()
        Dim newnm As String
        Dim ndParent As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ndAdd As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim wto As WorldTreeObject
        Dim tbl As TableDesignObject
        frm1.Setup("Condition name", "New condition name:")
        frm1.ShowDialog()
        If frm1.Status Then
            newnm = frm1.NewName
            'Look up existing conditions for this world and see that it doesn't already exist
            If xDoc.Conditions.ItemData(newnm) Is Nothing Then
            Else
                ' An existing condition with the same name stops the creation before the builder
                ' opens.
                NorteVo.Globals.bsMessageBox("Unable to create condition, that condition name already exists", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                frm1 = Nothing
                Return
            End If
            newnm = frm1.NewName
            wto = BuildWorldTreeObject(True)

            For Each tbl In xDoc.Tables
                wto.Tables.Add(tbl.Alias & "=" & tbl.Table.SimpleTableName)
            Next

            'Now open up the condition builder
            f = New ConditionBuilder(wto, newnm, xDoc, xDoc.Tables(0).Table.OriginalConnection, m_WebServiceURL, Nothing)
            ' The builder uses the first table's original connection, so at least one table must
            ' be on the canvas.
            f.Text = "Condition Builder: " & newnm
            f.ShowDialog()
            If f.Status Then
                ndParent = GetParentNode(strConditions)
                ' The new node gets idxConditionItem as its image, which is what remove, rename
                ' and double-click test for.
                ndAdd = WorldTree.AppendNode(New Object() {newnm}, ndParent.Id, idxConditionItem, idxConditionItem, idxConditionItem)

                'Create an object and store in the xdoc.Conditions collection, then 
                'Store the condition object in the Tag
                f.ConditionsObject.ConditionType = Conditions.ConditionTypes.WorldConditionCommonCondition
                ' The condition key comes from the same counter that numbers calculated columns.
                f.ConditionsObject.ConditionKey = xDoc.GetNextFieldId
                ' The tag and the document's collection hold the same object, so edits through
                ' either are seen in the other.
                ndAdd.Tag = f.ConditionsObject
                xDoc.Conditions.Add(f.ConditionsObject)

                WorldTree.FocusedNode = ndAdd
                ndParent.Expanded = True

                PropertyGrid.SelectedObject = Nothing
                PropertyGrid.SelectedObject = xDoc.Conditions.ItemData(f.ConditionsObject.ConditionName)
                PropertyGrid.RetrieveFields()
                PropertyGrid.Refresh()
                Application.DoEvents()


            End If
        End If

        frm1 = Nothing
        f = Nothing
    End Sub

    ''' <summary>
    ''' Opens the condition builder for an existing condition. The condition is found by the node's
    ''' caption first and by its tag when that fails; nothing happens if neither finds it.
    ''' </summary>
    Private Sub EditCondition(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim f As ConditionBuilder
        Dim newnm As String
        Dim frm1 As GetNameForm
        Dim wto As WorldTreeObject

        Dim tbl As TableDesignObject

        Dim c As Conditions = Nothing

        If Not n Is Nothing Then
            If Not n(0) Is Nothing Then
                ' Lookup by caption comes first, so a caption that matches another condition's
                ' name opens that condition.
                c = xDoc.Conditions.ItemData(CStr(n(0)))
            End If
        End If

        If c Is Nothing Then
            If Not n Is Nothing Then
                If Not n.Tag Is Nothing Then
                    If TypeOf n.Tag Is Conditions Then
                        c = CType(n.Tag, Conditions)
                    End If
                End If
            End If
        End If

        If Not c Is Nothing Then
            newnm = c.ConditionName
            wto = BuildWorldTreeObject(True)

            For Each tbl In xDoc.Tables
                wto.Tables.Add(tbl.Alias & "=" & tbl.Table.SimpleTableName)
            Next

            f = New ConditionBuilder(wto, c, xDoc, xDoc.Tables(0).Table.OriginalConnection, m_WebServiceURL, Nothing)
            f.Text = "Condition Builder: " & newnm
            f.ShowDialog()
            If f.Status Then
                n.Tag = f.ConditionsObject
                ' The document is updated by the name the condition had before editing, then the
                ' grid shows it under its possibly new name.
                xDoc.Conditions.Update(newnm, f.ConditionsObject)

                PropertyGrid.SelectedObject = Nothing
                PropertyGrid.SelectedObject = xDoc.Conditions.ItemData(f.ConditionsObject.ConditionName)
                PropertyGrid.RetrieveFields()
                PropertyGrid.Refresh()
                Application.DoEvents()

            End If
        End If

        frm1 = Nothing
        f = Nothing
    End Sub

    ''' <summary>
    ''' Context-menu rename: asks for a new name for the selected field, folder, calculated column
    ''' or condition and updates the document to match.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        Dim QueryText As String = ""
        Dim AliasText As String = ""
        Dim i As Integer
        Dim cx As Conditions = Nothing
        Dim fs As DBInstance.DatabaseClasses.FileStructure
        Dim oFrm As GetNameForm
        Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = Me.GetSelectedFieldIds(i, QueryText, AliasText)
        If BrasaZa.Globals.IsNodeAFieldNode(nd) Then
            If i >= 0 Then
                Dim tbl As TableDesignObject = xDoc.GetTableObjectByAlias(AliasText)
                If Not tbl Is Nothing Then
                    oFrm = New GetNameForm()
                    oFrm.Setup("Name", "Descriptive name:")
                    oFrm.Value = nd.Item(0)
                    oFrm.ShowDialog()
                    If oFrm.Status Then
                        nd.Item(0) = oFrm.Value
                        tbl.Table.FileStructure.UpdateDescriptiveName(i, oFrm.Value)
                        PropertyGrid.SelectedObject = Nothing
                        PropertyGrid.SelectedObject = tbl.Table.FileStructure.ItemData(i)
                        PropertyGrid.RetrieveFields()
                        PropertyGrid.Refresh()
                        Application.DoEvents()
                    End If
                End If
            End If
        End If

        If nd.StateImageIndex = idxFolder Then
            oFrm = New GetNameForm()
            oFrm.Setup("Folder name", "Folder name:")
            oFrm.Value = nd.Item(0)
            oFrm.ShowDialog()
            If oFrm.Status Then
                nd.Item(0) = oFrm.Value
            End If
        End If

        If nd.StateImageIndex = CALC_FIELD Then
            'Editing a calculated column
            fs = xDoc.Calculations.ItemData(i)
            If Not fs Is Nothing Then
                oFrm = New GetNameForm()
                oFrm.Setup("Name", "Descriptive name:")
                oFrm.Value = nd.Item(0)
                oFrm.ShowDialog()
                If oFrm.Status Then
                    nd.Item(0) = oFrm.Value
                    ' For a calculated column only the descriptive name changes; its SQL, actual
                    ' name and alias stay as they were.
                    fs.DescriptiveColumnName = oFrm.Value
                    PropertyGrid.SelectedObject = Nothing
                    PropertyGrid.SelectedObject = xDoc.Calculations.ItemData(i)
                    PropertyGrid.RetrieveFields()
                    PropertyGrid.Refresh()
                    Application.DoEvents()
                End If
            End If
        End If

        If nd.StateImageIndex = idxConditionItem Then
            'Editing a condition
            If Not nd Is Nothing Then
                If Not nd(0) Is Nothing Then
                    cx = xDoc.Conditions.ItemData(CStr(nd(0)))
                End If
            End If
            If Not cx Is Nothing Then
                oFrm = New GetNameForm()
                oFrm.Setup("Name", "Condition name:")
                oFrm.Value = nd.Item(0)
                oFrm.ShowDialog()
                If oFrm.Status Then
                    nd.Item(0) = oFrm.Value
                    ' The condition object taken from the collection is renamed in place, so the
                    ' grid then finds it by the new name.
                    cx.ConditionName = oFrm.Value
                    PropertyGrid.SelectedObject = Nothing
                    PropertyGrid.SelectedObject = xDoc.Conditions.ItemData(oFrm.Value)
                    PropertyGrid.RetrieveFields()
                    PropertyGrid.Refresh()
                    Application.DoEvents()
                End If
            End If
        End If

        oFrm = Nothing
        cx = Nothing
    End Sub

    ''' <summary>
    ''' Delete from the context menu runs the same confirmation and removal as the toolbar button.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        btnRemoveNode_Click(sender, e)
    End Sub

    Private Sub AddConditionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddConditionToolStripMenuItem.Click
        btnCreateCondition_Click(sender, e)
    End Sub

    Private Sub AddCalcColumnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCalcColumnToolStripMenuItem.Click
        btnCreateCalculatedColumn_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Lets the user pick roles and assigns this World to each of them on the server, adding a tree
    ''' node for every success.
    ''' </summary>
    Private Sub AddRoleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddRoleToolStripMenuItem.Click
        Dim strError As String = ""
        Dim sSeperator As String
        Dim crlf As String = vbCrLf

        ' An Id of -1 means the World has never been saved, so there is no server id to assign
        ' roles to.
        If xDoc.Id = -1 Then
            MsgBox("You must Save the world before applying roles, please save the world first and try again.", MsgBoxStyle.Information, "Information")
            Return
        End If

        If m_WebServiceURL Is Nothing Then m_WebServiceURL = ""
        If m_WebServiceURL.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Web Service URL not provided, please contact Contoso Analytics", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End If

        Dim SecurityObjectSelector As New SelectSecurityObject(m_WebServiceURL)
        SecurityObjectSelector.WindowType = SelectSecurityObject.WindowTypes.RoleSelector
        SecurityObjectSelector.ShowDialog()
        If SecurityObjectSelector.Status Then
            Dim o As SecurityObject = SecurityObjectSelector.SelectedSecurityObject
            Dim objCollection As ArrayList = SecurityObjectSelector.SelectedSecurityObjects

            If Not objCollection Is Nothing Then
                'The form may return a one row select, if so handle it here.
                Dim srvc As LanreVex.LanreVexWebServices = Nothing
                Try
                    Dim rtnval As String
                    Dim pingParser As NorteVo.Parsers.Ping
                    srvc = New LanreVex.LanreVexWebServices()
                    srvc.Url = WebServiceURL
                    srvc.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
                    rtnval = srvc.Ping(NorteVo.Globals.GenCert("Ping"))
                    pingParser = New NorteVo.Parsers.Ping(rtnval)
                    If pingParser.ReturnType = Parsers.ReturnTypes.NoGood Then
                        NorteVo.Globals.bsMessageBox("Server is currently not available", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Ping")
                        Me.Close()
                        Exit Sub
                    End If
                    sSeperator = pingParser.AppSeparator

                    'Loop through all objects, add each world as a role
                    For Each o In objCollection
                        ' Each selected role is assigned separately; failures are gathered and
                        ' shown together at the end, while successes are added to the tree at
                        ' once.
                        rtnval = srvc.AddWorldToRole(xDoc.Id, o.ObjectId, NorteVo.Globals.GenCert("AddWorldToRole"))
                        Dim parse As New NorteVo.Parsers.AddWorldToRole(rtnval, sSeperator)
                        If parse.ReturnType = Parsers.ReturnTypes.NoGood Then
                            strError = strError & parse.ErrorMessage & crlf & crlf
                        Else
                            Dim nd2 As DevExpress.XtraTreeList.Nodes.TreeListNode
                            Dim newnd2 As DevExpress.XtraTreeList.Nodes.TreeListNode

                            ' The Roles root is looked up again for each success; a missing root
                            ' throws and ends the loop through the Catch.
                            nd2 = Me.GetParentNode(strRoles)

                            'Add a new node
                            newnd2 = WorldTree.AppendNode(New Object() {o.ObjectName}, nd2.Id, idxRoles, idxRoles, idxRoles)

                            'Store our security object in the tree view
                            newnd2.Tag = o.Clone()
                            Application.DoEvents()
                        End If
                    Next
                    If strError Is Nothing Then strError = ""
                    If strError.Trim <> "" Then
                        NorteVo.Globals.bsMessageBox(strError, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                    End If

                Catch ex As Exception
                    NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                Finally
                    srvc = Nothing
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Tracks whether the key just pressed in a property grid editor was the Control key itself;
    ''' any other key, with or without Control held, clears the flag.
    ''' </summary>
    Private Sub PropertyGrid_EditorKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PropertyGrid.EditorKeyDown
        Try
            If e.Control Then
                If e.KeyCode = Windows.Forms.Keys.Control Or e.KeyCode = Windows.Forms.Keys.ControlKey Then
                    m_ControlDown = True
                Else
                    m_ControlDown = False
                End If
            Else
                m_ControlDown = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while the flag is set: C copies a non-blank editing value to the clipboard, and V
    ''' pastes clipboard text into the active editor.
    ''' </summary>
    Private Sub PropertyGrid_EditorKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PropertyGrid.EditorKeyUp
        Try
            If m_ControlDown Then
                If e.KeyCode = Windows.Forms.Keys.C Then
                    If Not PropertyGrid.EditingValue Is Nothing Then
                        Dim str As String = CStr(PropertyGrid.EditingValue)
                        If str Is Nothing Then str = ""
                        If str.Trim = "" Then

                        Else
                            'Place the value on the clipboard
                            Clipboard.SetDataObject(str, True)
                        End If
                    End If
                End If

                If e.KeyCode = Windows.Forms.Keys.V Then
                    Dim idata As System.Windows.Forms.IDataObject = Clipboard.GetDataObject
                    ' Only text clipboard content is pasted; any other clipboard format is
                    ' ignored.
                    If idata.GetDataPresent(DataFormats.Text) Then
                        Dim stringD As String = CStr(idata.GetData("System.String"))
                        If Not PropertyGrid.ActiveEditor Is Nothing Then
                            PropertyGrid.EditingValue = stringD
                            PropertyGrid.Refresh()
                        End If
                    End If
                End If
            End If
            ' A key release with Control held resets the flag, so the next shortcut needs a fresh
            ' Control press.
            If e.Control Then m_ControlDown = False
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
