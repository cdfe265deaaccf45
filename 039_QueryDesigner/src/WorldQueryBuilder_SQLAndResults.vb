' Backs the query-builder control's sort list, field selection, SQL view, query execution, result
' export and world tooltip. The sort tree and xQuery.Sorts are kept in step by matching each
' SortObject's NodeTag to a tree node's Tag. Running a query asks for a timeout and runtime
' parameter values on the UI thread, then hands the timeout to bWorkerThread. ExecuteViewSQL
' builds the SQL on the worker and runs it through the ws service. RunWorkerCompleted tells an
' Exception, an error String and a DataTable apart by type and binds only the DataTable to
' ViewGrid and m_LastQueryResults.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Math
Imports System.Text
Imports System.Threading
Imports DevExpress.Data
Imports DevExpress.Data.Helpers
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports QueryDesigner.QueryDesignObjects
Imports BrasaZa.DatabaseClasses
Imports BrasaZa
Imports QueryDesigner.Documents
Imports DevExpress.XtraVerticalGrid.Rows

Partial Public Class WorldQueryBuilder
    Inherits System.Windows.Forms.UserControl

#Region "Buttons"
    Private Sub btnSortAscending_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSortAscending.Click
        ChangeSortOrder("ASC")
    End Sub

    Private Sub btnSortDescending_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSortDescending.Click
        ChangeSortOrder("DESC")
    End Sub

    ''' <summary>
    ''' Writes the direction into column 1 of the selected sort node, then updates the SortObject
    ''' whose NodeTag equals that node's Tag. Only the first matching SortObject changes; nothing
    ''' happens when no node is selected.
    ''' </summary>
    Private Sub ChangeSortOrder(ByVal Direction As String)
        Dim s As QueryDesigner.Documents.SortObject = Nothing
        Dim bFound As Boolean = False

        Dim nd As TreeListNode = GetSelectedSortTreeNode()

        If nd Is Nothing = False Then
            nd.SetValue(1, Direction)
        End If
        If nd Is Nothing Then Return
        For Each s In xQuery.Sorts
            If s.NodeTag = nd.Tag Then
                s.SortDirection = Direction
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' Replaces xQuery.Sorts with one SortObject per top-level node of SortsTree, in tree order.
    ''' Ordinal is the node's position, so the third node gets Ordinal 2.
    ''' </summary>
    Private Sub RebuildSortsArray()
        Dim nd As TreeListNode
        Dim s As QueryDesigner.Documents.SortObject = Nothing

        xQuery.Sorts.Clear()
        For Each nd In SortsTree.Nodes
            s = New QueryDesigner.Documents.SortObject
            s.NodeText = nd.GetValue(0)
            s.SortDirection = nd.GetValue(1)
            s.NodeTag = nd.Tag
            s.NodeImageIndex = nd.StateImageIndex
            s.Ordinal = SortsTree.Nodes.IndexOf(nd)
            xQuery.Sorts.Add(s)
        Next
    End Sub

    Private Sub SortsTree_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles SortsTree.DoubleClick
        Dim s As QueryDesigner.Documents.SortObject = Nothing
        Dim bFound As Boolean = False
        Dim sDir As String = "ASC"

        Dim nd As TreeListNode = GetSelectedSortTreeNode()
        If nd Is Nothing = False Then
            ' Any value other than "ASC" (including an empty cell) toggles to "ASC", so "ASC"
            ' becomes "DESC" and "DESC" becomes "ASC".
            If nd.GetValue(1) = "ASC" Then
                sDir = "DESC"
            Else
                sDir = "ASC"
            End If
            nd.SetValue(1, sDir)
            ' Only the first SortObject with a matching NodeTag is updated, the same way
            ' ChangeSortOrder does it.
            For Each s In xQuery.Sorts
                If s.NodeTag = nd.Tag Then
                    s.SortDirection = sDir
                    Return
                End If
            Next
        End If
    End Sub

#End Region

#Region "Button Handlers"

    ''' <summary>
    ''' Copies every selected world-tree node that IsNodeAFieldNode accepts into the selected-fields
    ''' tree. The world-tree selection then shrinks to the first selected node.
    ''' </summary>
    Private Sub btnMoveOneRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMoveOneRight.Click
        Dim i As Integer = 0
        Dim nd As TreeListNode = Nothing
        Dim nd2 As TreeListNode = Nothing
        Dim ndFirst As TreeListNode = Nothing

        i = 0
        ndFirst = Nothing
        nd2 = Nothing
        If (Not Me.WorldTree.Selection Is Nothing) AndAlso WorldTree.Selection.Count > 0 Then
            For i = 0 To WorldTree.Selection.Count - 1
                If Not WorldTree.Selection(i) Is Nothing Then
                    ' ndFirst is taken only from index 0, so if Selection(0) is Nothing the
                    ' selection is left as it was.
                    If i = 0 Then ndFirst = WorldTree.Selection(i)
                    nd = WorldTree.Selection(i)
                    ' 1. Move the node to the "selected view control"
                    If BrasaZa.Globals.IsNodeAFieldNode(nd) Then
                        AddSelectedTreeNodeFromWorldNode(nd, Nothing)
                    End If
                End If
            Next
        End If
        If Not ndFirst Is Nothing Then
            ' BeginUpdate/EndUpdate wrap the clear and reselect so the tree redraws once, not once
            ' per change.
            WorldTree.BeginUpdate()
            If Not WorldTree.Selection Is Nothing Then
                WorldTree.Selection.Clear()
            End If
            ndFirst.Selected = True
            WorldTree.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Removes every selected node from SelectedTree.
    ''' </summary>
    Private Sub btnMoveOneLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMoveOneLeft.Click
        Dim i As Integer = 0
        Dim nd As TreeListNode = Nothing
        Dim ndList As ArrayList

        i = 0
        ndList = New ArrayList
        nd = Nothing
        If (Not SelectedTree.Selection Is Nothing) AndAlso _
            SelectedTree.Selection.Count > 0 Then
            For i = 0 To SelectedTree.Selection.Count - 1
                If Not SelectedTree.Selection(i) Is Nothing Then
                    nd = SelectedTree.Selection(i)
                    ndList.Add(nd)
                End If
            Next
        End If

        ' The nodes were gathered into ndList first, so the removals start only after the loop
        ' over SelectedTree.Selection has finished indexing it.
        For Each nd In ndList
            SelectedTree.Nodes.Remove(nd)
        Next
    End Sub

#End Region

#Region "Form Events"

    Private Sub WorldQueryBuilder_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles _
        Me.Paint
        Try
            ' Recomputes the skinned control colour on every paint and reapplies the colour
            ' schemes. Any failure is swallowed so painting goes on.
            m_CurrentBackColor = DevExpress.Skins.CommonSkins.GetSkin(WorldTree.LookAndFeel).TranslateColor(SystemColors.Control)
            SetupColorSchemes()
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region " SQL Settings Area SQL Editor Class "


#Region "Form Handlers"
    ''' <summary>
    ''' Copies the editor's selected text to the clipboard when the key value equals one of the
    ''' three listed values.
    ''' </summary>
    Private Sub SQLEditor_DialogKeyPress(ByVal character As Keys)

        If character = (Keys.LButton Or Keys.ShiftKey Or Keys.Control) Or _
            character = Keys.ControlKey Or _
            character = Keys.C Then
            My.Computer.Clipboard.SetText(SQLEditor.SelectedText)

        End If

    End Sub
#End Region

#Region "Setup Editor"
    ''' <summary>
    ''' Configures SQLEditor and places it in SQLPanel. It is docked to fill, so the fixed Location
    ''' and Size give way to the panel's size.
    ''' </summary>
    Public Sub SetupSQLEditors()
        ' The resource manager reads the CalculatedColumnEditor type's resources, so the
        ' "SQLEditor.Encoding" value comes from that editor's resource file.
        Dim resources As System.ComponentModel.ComponentResourceManager = _
            New System.ComponentModel.ComponentResourceManager(GetType(CalculatedColumnEditor))
        Me.SQLEditor.AutoScroll = True
        Me.SQLEditor.CustomTriggers = False
        Me.SQLEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SQLEditor.EnableFolding = False
        Me.SQLEditor.Encoding = CType(resources.GetObject("SQLEditor.Encoding"), System.Text.Encoding)
        Me.SQLEditor.IsIconBarVisible = False
        Me.SQLEditor.Location = New System.Drawing.Point(193, 0)
        Me.SQLEditor.Name = "SQLEditor"
        Me.SQLEditor.PopupListsEnabled = True
        Me.SQLEditor.ReflectionClass = Nothing
        Me.SQLEditor.ShowInvalidLines = False
        Me.SQLEditor.ShowLineNumbers = True
        Me.SQLEditor.ShowMatchingBracket = True
        Me.SQLEditor.Size = New System.Drawing.Size(441, 257)
        ToolTipController1.SetSuperTip(Me.SQLEditor, Nothing)
        ' The editor is read-only but stays enabled, so generated SQL can still be selected and
        ' copied, but not typed over.
        Me.SQLEditor.Editable = False
        Me.SQLEditor.Enabled = True

        Me.SQLPanel.Controls.Add(Me.SQLEditor)
    End Sub
#End Region

#End Region

#Region "Button Clicks"
    Private Sub chkNewLines_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
        chkNewLines.CheckedChanged
        ' Rebuilds the SQL text whenever the new-lines option is toggled.
        RebuildSQL()
    End Sub

    Private Sub btnSQLCopyToClipboard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        btnSQLCopyToClipboard.Click
        My.Computer.Clipboard.SetText(SQLEditor.Text)

    End Sub

#End Region

#Region " Views data "

    ''' <summary>
    ''' Collects a timeout and runtime parameter values, resets the grid, then starts the background
    ''' query. Cancelling either dialog stops the run before anything is cleared.
    ''' </summary>
    Private Sub btnExecuteQuery_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExecuteQuery.Click

        Dim pvDialog As BSParametersMgmtForm

        Dim timeoutDialog As NoteAndAskMaxTimeout = Nothing
        Dim iTimeout As Integer = 60
        ' The starting value of 60 is always replaced: by the dialog's Timeout when it is shown,
        ' or by 120 when Globals.DontAskTimeoutFileExists is true.
        If Globals.DontAskTimeoutFileExists = False Then
            timeoutDialog = New NoteAndAskMaxTimeout
            timeoutDialog.ShowDialog()
            If timeoutDialog.Status = False Then Return
            iTimeout = timeoutDialog.Timeout
            timeoutDialog = Nothing
        Else
            iTimeout = 120
        End If

        ' The parameter dialog is shown only when parameters exist and ShowParametersDialog
        ' returns true. If the dialog throws, the message is shown and the run goes on with the
        ' current m_RuntimeParameters.
        If Not m_RuntimeParameters Is Nothing AndAlso m_RuntimeParameters.Count > 0 Then
            If Globals.ShowParametersDialog(m_RuntimeParameters) Then
                Try
                    pvDialog = New BSParametersMgmtForm(m_RuntimeParameters, BSParametersMgmtForm.Modes.GetValues, m_ParentDataset, m_WebServiceDescriptor, New Hashtable, m_RunAsUserId, m_RunAsUserName)
                    pvDialog.ShowDialog()
                    If pvDialog.Status Then
                        m_RuntimeParameters = pvDialog.Parameters
                    Else
                        Return
                    End If
                Catch ex As Exception
                    NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Finally
                    pvDialog = Nothing
                End Try

            End If
        End If

        ViewGrid.DataSource = Nothing
        ViewGrid.DefaultView.PopulateColumns()
        ViewGrid.Refresh()
        ' DoEvents lets the cleared grid and the label repaint before the worker starts.
        Application.DoEvents()

        ProgressBar.Enabled = True
        ProgressBar2.Enabled = True
        ' The button stays disabled until RunWorkerCompleted. A BackgroundWorker that is still
        ' busy throws when RunWorkerAsync is called again.
        btnExecuteQuery.Enabled = False

        lblRecordCount.Text = "{Running...}"
        bWorkerThread.RunWorkerAsync(iTimeout)

    End Sub


#Region " Background worker handlers < when running SQL via temp connection > "

    ''' <summary>
    ''' Runs on the worker thread. e.Result ends up as an error String, a DataTable (possibly
    ''' Nothing) or the caught Exception, so failures reach the completed handler as a result rather
    ''' than through e.Error.
    ''' </summary>
    Private Sub bWorkerThread_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bWorkerThread.DoWork
        Dim dt As DataTable
        Dim QryErrors As String = Nothing
        Try


            Dim bw As BackgroundWorker = DirectCast(sender, BackgroundWorker)

            ' Do the time-consuming work on this thread.
            Dim iTimeout As Integer = CInt(Fix(e.Argument))

            dt = ExecuteViewSQL(bw, iTimeout, QryErrors)
            If QryErrors Is Nothing = False Then
                e.Result = QryErrors
            Else
                e.Result = dt

            End If
        Catch ex As Exception
            e.Result = ex
        End Try

    End Sub

    ''' <summary>
    ''' Back on the UI thread, this restores the controls and then handles the worker's outcome.
    ''' </summary>
    Private Sub bWorkerThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bWorkerThread.RunWorkerCompleted
        Dim sUnknownType As String = ""
        Dim dt As DataTable = Nothing
        Me.btnExecuteQuery.Enabled = True
        Me.ProgressBar.Enabled = False
        Me.ProgressBar2.Enabled = False
        Me.ProgressBar2.Visible = False


        Application.DoEvents()

        ' Cancelled and Error are checked before e.Result is read, because reading Result after a
        ' failed or cancelled run throws.
        If e.Cancelled Then
            NorteVo.Globals.bsMessageBox("Operation was cancelled", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
            Me.lblRecordCount.Text = ""
            Return
        ElseIf Not (e.Error Is Nothing) Then
            NorteVo.Globals.bsMessageBox(e.Error.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            Me.lblRecordCount.Text = ""
            Return
        ElseIf TypeOf (e.Result) Is Exception Then
            NorteVo.Globals.bsMessageBox(DirectCast(e.Result, Exception).Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            Me.lblRecordCount.Text = ""
            Return
        End If

        ' A Nothing result matches neither this branch nor the String branch, so the grid stays
        ' empty and the label keeps its "{Running...}" text.
        If TypeOf (e.Result) Is DataTable Then
            Try
                dt = CType(e.Result, DataTable)
                Me.lblRecordCount.Text = "Query done - Loading..."
                Application.DoEvents()
                Me.m_LastQueryResults = dt
                Me.ViewGrid.DataSource = dt
                Me.ViewGrid.DefaultView.PopulateColumns()
                Me.lblRecordCount.Text = "Row Count: " & dt.Rows.Count.ToString

                'Refresh pivot data setup...
                If XtraTabControl1.SelectedTabPage Is tpPivotData Then
                    BuildPivotSampleGrid()
                End If
            Catch ex As Exception
                Me.m_LastQueryResults = Nothing
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Me.lblRecordCount.Text = ""
                dt = Nothing
            End Try
        End If
        ' An error String clears the bound results and the grid columns before the message is
        ' shown, so no stale rows stay visible.
        If TypeOf (e.Result) Is String Then
            Me.m_LastQueryResults = Nothing
            dt = Nothing
            Me.lblRecordCount.Text = "Row Count: 0"
            Me.ViewGrid.DataSource = dt
            Me.ViewGrid.DefaultView.PopulateColumns()
            Application.DoEvents()
            NorteVo.Globals.bsMessageBox(CType(e.Result, String), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End If
    End Sub

    ''' <summary>
    ''' Builds the SQL for xQuery against xDoc and runs it on the service with the first connection
    ''' found among the document's tables. Returns Nothing when no table has a connection, when the
    ''' service connection does not validate, or when the service returns no tables.
    ''' </summary>
    Private Function ExecuteViewSQL(ByRef bw As BackgroundWorker, _
        ByVal iTimeout As Integer, _
        ByRef QryErrors As String) As DataTable

        Dim ado As ConnectionObject = Nothing
        Dim TableObject As TableDesignObject = Nothing
        Dim sSQL As String = ""
        Dim dbi As New BrasaZa.DatabaseClasses.DBInstance
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing

        Dim rb As NoteAndAskMaxTimeout = Nothing
        Dim MaxSeconds As Integer = 60

        Dim bDoneWithError As Boolean = False
        Dim JoinSyntax As String = "ANSI"

        Dim dsProfiles As DataSet = Nothing

        QryErrors = Nothing
        MaxSeconds = iTimeout
        Try


            'Get the first available connection.
            For Each TableObject In xDoc.Tables
                If Not TableObject.Table.OriginalConnection Is Nothing Then
                    ' The connection is cloned, so the values read from it below are taken from
                    ' the copy.
                    ado = TableObject.Table.OriginalConnection.Clone
                    Exit For
                End If
            Next
            If Not ado Is Nothing Then
                sSQL = ""
                JoinSyntax = CStr(Me.cboJoinSyntax.SelectedItem)
                If Globals.ValidateWebServiceConnection(ws, Me.m_WebServiceDescriptor, _
                    NorteVo.Globals.GetWebServiceTimeoutSeconds, True) Then
                    'SEC01-FROM NOW ON THE WS CONNECTION OBJECT MANAGES ALL CONNECTION ISSUES.  DON'T HANDLE HERE...
                    Try

                        ' Profiles are loaded only for a non-negative user id. A failure here
                        ' stops the run with its error, so the query never runs without profile
                        ' security set up.
                        If m_RunAsUserId >= 0 Then
                            dsProfiles = ws.GetProfilesForUser(m_RunAsUserId, NorteVo.Globals.GenCert("GetProfilesForUser"))
                            If Not dsProfiles Is Nothing Then xQuery.InitializeUserProfileSecurity(dsProfiles)
                        End If
                    Catch ex As Exception
                        Throw
                    End Try
                    ' BSAUSER is added or updated to the run-as user name before BuildSQL, so the
                    ' generated SQL can use it. A missing parameter collection is replaced with an
                    ' empty one first.
                    xQuery.RuntimeParameters = m_RuntimeParameters
                    If xQuery.RuntimeParameters Is Nothing Then xQuery.RuntimeParameters = New BSParametersCollection
                    xQuery.RuntimeParameters.AddOrUpdateParameter("BSAUSER", m_RunAsUserName)
                    sSQL = xQuery.BuildSQL(xDoc, True, False, JoinSyntax)
                    Dim ActualCO As NorteVo.LanreVex.ConnectionObject = New NorteVo.LanreVex.ConnectionObject
                    ' The connection type is mapped between the two enums by member name.
                    ' Enum.Parse throws if the name has no match in ConnectionTypes.
                    ActualCO.ConnectionType = CType([Enum].Parse(GetType(NorteVo.LanreVex.ConnectionTypes), ado.ConnectionType.ToString), NorteVo.LanreVex.ConnectionTypes)
                    ActualCO.Catalog = ado.Catalog
                    ActualCO.Driver = ado.Driver
                    ActualCO.OtherParams = ado.OtherParams
                    ActualCO.UserName = ado.UserName
                    ActualCO.Password = ado.Password
                    ActualCO.Server = ado.Server
                    ' add maxtime parameter below.  1 min is the default.
                    ds = ws.RunQuery(ActualCO, sSQL, MaxSeconds, NorteVo.Globals.GenCert("RunQuery"))
                    'Translate to the DataTable...
                    If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
                        ' A first table named "ERRORS" with a non-null ERRORMESSAGE becomes an
                        ' exception. An ERRORS table that has no rows, or a null message, yields
                        ' an empty DataTable instead.
                        If ds.Tables(0).TableName = "ERRORS" Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                If IsDBNull(ds.Tables(0).Rows(0).Item("ERRORMESSAGE")) = False Then
                                    Throw New Exception(ds.Tables(0).Rows(0).Item("ERRORMESSAGE"))
                                Else
                                    dt = New DataTable
                                End If
                            Else
                                dt = New DataTable
                            End If
                        Else
                            dt = ds.Tables(0)
                        End If
                    End If

                End If

            End If

        Catch ex As Exception
            Throw ex
        Finally
        End Try
        Return dt
    End Function


#End Region

#End Region

#Region " Export SQL "

    ''' <summary>
    ''' Opens the export wizard on ViewGrid only when its default view has at least one row.
    ''' </summary>
    Private Sub btnExportResultset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportResultset.Click

        If Me.ViewGrid.DefaultView.RowCount = 0 Then
            NorteVo.Globals.bsMessageBox("Nothing to export...", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Warning")
            Return
        End If
        Dim expWizard As New ExportGridDataWizard
        expWizard.Grid = Me.ViewGrid
        expWizard.ShowDialog()
        expWizard = Nothing

    End Sub

#End Region

#Region " Tool Tip Support "

    ''' <summary>
    ''' Supplies the cached WorldSuperTip only for a TextEdit named "lblWorldName"; other controls
    ''' get no info from this handler.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        Dim info As ToolTipControlInfo = Nothing

        If TypeOf e.SelectedControl Is DevExpress.XtraEditors.TextEdit AndAlso _
        CType(e.SelectedControl, DevExpress.XtraEditors.TextEdit).Name = "lblWorldName" Then
            info = New ToolTipControlInfo()
            info.Object = e.SelectedControl.Name
            info.ToolTipType = ToolTipType.SuperTip
            info.SuperTip = WorldSuperTip
            e.Info = info
        End If

    End Sub

    ''' <summary>
    ''' Builds the world tooltip and caches it in WorldSuperTip for GetActiveObjectInfo. When xDoc
    ''' is Nothing it returns Nothing and leaves the cache unchanged.
    ''' </summary>
    Private Function CreateWorldSuperTip() As SuperToolTip
        Dim sBR As String = Chr(13) & Chr(10)
        Dim sNextTableCaption As String

        Dim myTTips As New SuperToolTip()
        Dim mySTArgs As New SuperToolTipSetupArgs(myTTips)
        Dim sDesc As String = ""
        If xDoc Is Nothing Then Return Nothing

        sNextTableCaption = ""

        sNextTableCaption = sNextTableCaption & "Source Location: " & Me.m_Location.ToString & sBR
        ' The unique identifier line appears only when the source location is WebService.
        If m_Location = Documents.QueryDocument.SourceLocale.WebService Then
            sNextTableCaption = sNextTableCaption & "Unique Identifier: " & xDoc.Id.ToString & sBR
        End If


        If Not xDoc.Description Is Nothing Then
            sDesc = xDoc.Description
        Else
            sDesc = ""
        End If

        ' A description that is Nothing or only whitespace, such as "   ", is replaced with the
        ' three-line placeholder text.
        If sDesc.Trim = "" Then
            sDesc = ""
            sDesc = sDesc & "No description given.  Please ask your" & sBR
            sDesc = sDesc & "administrator to provide a description" & sBR
            sDesc = sDesc & "in the World definition."
        End If

        sNextTableCaption = sNextTableCaption & sBR & "Description:" & sBR & sDesc
        mySTArgs.Title.Text = xDoc.WorldName
        mySTArgs.Contents.Text = sNextTableCaption
        mySTArgs.ShowFooterSeparator = False
        myTTips.Setup(mySTArgs)

        WorldSuperTip = myTTips

        Return myTTips


    End Function

#End Region

End Class
