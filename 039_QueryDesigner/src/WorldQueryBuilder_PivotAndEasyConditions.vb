Imports DevExpress.XtraTreeList.Nodes

Imports QueryDesigner.Documents
Imports BrasaZa.DatabaseClasses
Imports NorteVo

Imports DevExpress.Utils
Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports VIS.VISUtils

Partial Public Class WorldQueryBuilder
    Inherits System.Windows.Forms.UserControl

#Region " Load Requested Observations "

    ''' <summary>
    ''' Rebuilds SelectedTree as a flat list from xQuery's selected nodes and focuses the first one.
    ''' </summary>
    Private Sub LoadSelectedFields()
        Dim ParentNode As TreeListNode = Nothing
        Dim MyNewNode As TreeListNode = Nothing

        SelectedTree.Nodes.Clear()

        Dim sTreeNode As WorldTreeNode
        If Not xQuery Is Nothing AndAlso Not xQuery.SelectedTree Is Nothing AndAlso Not xQuery.SelectedTree.Nodes Is Nothing Then
            For Each sTreeNode In xQuery.SelectedTree.Nodes
                ' ParentNode stays Nothing, so every node is added at root level.
                MyNewNode = SelectedTree.AppendNode(New Object() {sTreeNode.NodeText, sTreeNode.NodeAction}, ParentNode)
                MyNewNode.Tag = sTreeNode.NodeTag
                ' The same index is used for state, normal and selected images so the icon doesn't
                ' change on selection.
                MyNewNode.StateImageIndex = sTreeNode.NodeImageIndex
                MyNewNode.ImageIndex = sTreeNode.NodeImageIndex
                MyNewNode.SelectImageIndex = sTreeNode.NodeImageIndex
            Next

        End If
        If Not SelectedTree.Nodes Is Nothing AndAlso SelectedTree.Nodes.Count > 0 Then
            SelectedTree.Selection.Clear()
            ' Focus is cleared first so the first node is focused afresh.
            SelectedTree.FocusedNode = Nothing
            SelectedTree.Invalidate()
            SelectedTree.FocusedNode = SelectedTree.Nodes.Item(0)
        End If

    End Sub


#End Region

#Region "Load Calculated Columns"

    Private Sub LoadCalculatedColumns()
        Dim CheckVar As CheckState

        Dim CalCol As FileStructure = Nothing
        lstCalculatedColumns.Items.Clear()
        If Not xQuery Is Nothing Then
            If Not xQuery.Calculations Is Nothing Then
                ' Each calculated column is listed as checked exactly when SelectedForQuery is
                ' True.
                For Each CalCol In xQuery.Calculations
                    If CalCol.SelectedForQuery = True Then
                        CheckVar = CheckState.Checked
                    Else
                        CheckVar = CheckState.Unchecked
                    End If
                    lstCalculatedColumns.Items.Add(CalCol.ActualColumnName, CheckVar, True)
                Next
            End If
        End If
    End Sub

#End Region

#Region "Load Conditions"

    Private Sub LoadConditions()
        Try
            Dim MyQuickQueryCondition As QuickQueryCondition

            Dim ObjToAdd As QuickQueryConditionObject = Nothing

            Dim CheckVar As CheckState
            Dim MyNewNode As TreeListNode = Nothing

            'Go thru all of the conditions and check them
            lstConditions.Items.Clear()
            For i As Integer = cScroller.Controls.Count - 1 To 0 Step -1
                cScroller.Controls(i).Dispose()
            Next
            cScroller.Controls.Clear()

            If Not xQuery Is Nothing Then

                'Re-Create all existing conditions
                If Not xQuery.Conditions Is Nothing Then
                    For Each thisCondition As Conditions In xQuery.Conditions
                        If thisCondition.Enabled Then
                            CheckVar = CheckState.Checked
                        Else
                            CheckVar = CheckState.Unchecked
                        End If
                        ' Hidden conditions are left out of the list but stay in
                        ' xQuery.Conditions.
                        If Not thisCondition.Hidden Then
                            lstConditions.Items.Add(thisCondition.ConditionName, CheckVar, True)
                        End If

                    Next
                End If

                cScroller.Controls.Clear()


                'Re-Create all existing QuickQuery Conditions

                If WizardMode = QueryBuildModes.Wizard Then

                    Dim addedFieldTags As New Hashtable

                    For Each MyQuickQueryCondition In xQuery.QuickQueryConditions
                        ' Only the first quick condition for each FieldTag gets a control; later
                        ' ones with the same tag are skipped. The Hashtable indexer returns
                        ' Nothing for a missing key rather than throwing.
                        If addedFieldTags(MyQuickQueryCondition.FieldTag) Is Nothing Then

                            ObjToAdd = New QuickQueryConditionObject
                            ObjToAdd.InitFromQuickQueryCondition(MyQuickQueryCondition, xDoc, m_WebServiceDescriptor)
                            ObjToAdd.Dock = DockStyle.Top

                            AddHandler ObjToAdd.ConditionUpdated, AddressOf Me.ConditionUpdatedEventHandler
                            cScroller.Controls.Add(ObjToAdd)
                            addedFieldTags.Add(MyQuickQueryCondition.FieldTag, MyQuickQueryCondition.FieldTag)

                        End If

                    Next

                    ' The filters tree is rebuilt and its nodes re-checked from the quick
                    ' conditions. MyNewNode is still Nothing here, so checking starts from every
                    ' root.
                    BuildEasyConditionsTree()
                    Dim previouslySelectedConditionsHashTable As New Hashtable

                    CheckPreviouslySelectedConditionNodes(MyNewNode, xQuery.QuickQueryConditions, previouslySelectedConditionsHashTable)

                End If
            End If


        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "[LoadConditions]", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region

#Region " Load Sort Fields "

    Private Sub LoadSorts()
        Dim ParentNode As TreeListNode = Nothing
        Dim MyNewNode As TreeListNode = Nothing

        ' Clear existing sort records
        SortsTree.Nodes.Clear()

        ' Re-Load sort fields into sort treelist
        Dim sTreeObject As SortObject
        If Not xQuery Is Nothing AndAlso Not xQuery.Sorts Is Nothing Then
            For Each sTreeObject In xQuery.Sorts
                ' Added flat at root level, in the order of xQuery.Sorts.
                MyNewNode = SortsTree.AppendNode(New Object() {sTreeObject.NodeText, sTreeObject.SortDirection}, ParentNode)
                MyNewNode.Tag = sTreeObject.NodeTag
                MyNewNode.StateImageIndex = sTreeObject.NodeImageIndex
                MyNewNode.ImageIndex = sTreeObject.NodeImageIndex
                MyNewNode.SelectImageIndex = sTreeObject.NodeImageIndex
            Next
        End If

    End Sub
#End Region

#Region "Handle Tab control changing page"

    Private Sub XtraTabControl1_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged

        Dim PreviouslySelectedConditions As New Hashtable
        Dim DummyParent As TreeListNode = Nothing

        ' A blank world path sends the user back and exits, skipping the SQL rebuild below for
        ' this page change.
        If e.Page Is tpSelectColumns And e.PrevPage Is tpSelectWorld Then

            If txtSelectedWorldPath.Text.Trim <> "" Then
                LoadWorld(txtSelectedWorldPath.Text, QueryDocument.SourceLocale.WebService)
            Else
                NorteVo.Globals.bsMessageBox("Please select a World to query...", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
                XtraTabControl1.SelectedTabPage = tpSelectWorld
                Application.DoEvents()
                Exit Sub
            End If


        End If

        If e.Page Is tpEasyConditions1 And e.PrevPage Is tpSelectColumns Then
            BuildEasyConditionsTree()

            CheckPreviouslySelectedConditionNodes(DummyParent, xQuery.QuickQueryConditions, PreviouslySelectedConditions)

        End If

        ' Runs when leaving the second easy-conditions page for any page, including going back.
        If e.PrevPage Is tpEasyConditions2 Then
            RebuildConditionsBasedOnEasyConditions()

        End If


        'Set the starting text for the pnlResultsGridMessage
        'and start the countdown timer.
        If e.Page Is tpViewResults Then
            ' DoEvents lets the panel paint before the timer starts; the tick handler hides it
            ' again.
            lblResultsMessage.Text = m_ResultsMessageText
            pnlResultsMessage.Visible = True
            Application.DoEvents()
            ResultsMessageTimer.Enabled = True
        End If

        If e.Page Is tpEasyConditions2 And e.PrevPage Is tpEasyConditions1 Then
            'Sync up Ranges and Discreets, etc.
            SyncEasyConditionObjects()

        End If

        ' In wizard mode this can run in addition to the sync above for the same page change.
        If WizardMode = QueryBuildModes.Wizard AndAlso XtraTabControl1.SelectedTabPageIndex > 4 Then
            SyncEasyConditionObjects()
        End If

        'Done here to ensure that any changes to the 
        'fields in the QueryPreview tab are reflected in the Post Date Processing tab.
        RebuildSelectedFieldsObject()    'Need to re-build the Selected Fields object for 
        'Post-Data Processing to work correctly

        RebuildSQL()

        ' Comes after the selected fields and SQL are rebuilt, so the pivot tab is initialized
        ' from the current selection.
        If e.Page Is tpPivotData Then
            InitializePivotTab()
        End If


    End Sub

#End Region


    Private Sub ResultsMessageTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultsMessageTimer.Tick
        ' Disabling the timer first makes the message hide after a single tick.
        ResultsMessageTimer.Enabled = False
        pnlResultsMessage.Visible = False
        Application.DoEvents()

    End Sub

#Region " Pivot Table Post-Processing "

    Private Sub InitializePivotTab()
        Try
            Dim PivotField As PivotField = Nothing
            Dim VariableColumnName As String = ""
            m_InInitializePivotTab = True

            chkDoPostPivoting.Checked = xQuery.DoPostPivoting
            ShowHidePivotingFields(xQuery.DoPostPivoting)

            If xQuery.DoPostPivoting Then

                'populate the pivot gridview
                xQuery.ResyncPivotFields()
                cboPivotFields.Properties.Items.Clear()

                If Not xQuery.PivotFields Is Nothing Then
                    For Each PivotField In xQuery.PivotFields
                        ' Only key and variable fields are offered as the pivot column; measure
                        ' fields are left out.
                        If PivotField.PivotType = QueryDesigner.PivotField.PivotTypes.Key Or PivotField.PivotType = QueryDesigner.PivotField.PivotTypes.Variable Then
                            cboPivotFields.Properties.Items.Add(PivotField.FieldName)
                        End If
                    Next

                End If

                VariableColumnName = xQuery.PivotFields.GetVariableField
                If VariableColumnName Is Nothing Then VariableColumnName = ""
                ' The combo is set only when a variable field name is present.
                If VariableColumnName.Trim <> "" Then cboPivotFields.EditValue = VariableColumnName

                Application.DoEvents()
                BuildPivotSampleGrid()
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "[InitializePivotTab]", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' Reset in Finally so an error during initialization doesn't leave the checkbox
            ' handler permanently disabled.
            m_InInitializePivotTab = False
        End Try



    End Sub

    Private Sub BuildPivotSampleGrid()
        Dim MyPivotGrid As PivotTable
        Try
            ' With no last results or no rows, nothing is pivoted and the preview keeps its
            ' current data source.
            If Not m_LastQueryResults Is Nothing AndAlso m_LastQueryResults.Rows.Count > 0 Then

                If Not m_LastPivotedQueryResults Is Nothing Then
                    m_LastPivotedQueryResults.Dispose()
                    m_LastPivotedQueryResults = Nothing
                End If

                MyPivotGrid = New PivotTable
                MyPivotGrid.SourceData = m_LastQueryResults

                MyPivotGrid.KeyColumns = xQuery.PivotFields.GetKeyFields
                MyPivotGrid.MeasureColumns = xQuery.PivotFields.GetMeasureFields
                MyPivotGrid.VariableColumnName = xQuery.PivotFields.GetVariableField

                MyPivotGrid.CamelCaseColumns = xQuery.PivotFieldCamelCase
                MyPivotGrid.ColumnNameSeparator = xQuery.PivotFieldSeparator
                MyPivotGrid.DefaultNULLs = xQuery.PivotDefaultNulls
                MyPivotGrid.DateFormat = xQuery.PostDateFormat

                m_LastPivotedQueryResults = MyPivotGrid.Pivot

                PivotPreviewGrid.DataSource = m_LastPivotedQueryResults
                PivotPreviewGrid.DefaultView.PopulateColumns()
                PivotPreviewGrid.Refresh()


            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            MyPivotGrid = Nothing
        End Try

    End Sub

    Private Sub chkDoPostPivoting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDoPostPivoting.CheckedChanged
        ' InitializePivotTab sets chkDoPostPivoting.Checked itself, which raises this event; the
        ' flag stops that from writing back to xQuery and re-entering InitializePivotTab.
        If m_InInitializePivotTab Then Exit Sub
        xQuery.DoPostPivoting = chkDoPostPivoting.Checked
        InitializePivotTab()


    End Sub

    Private Sub ShowHidePivotingFields(ByVal Show As Boolean)
        lblSelectPivotColumn.Visible = Show
        cboPivotFields.Visible = Show
        btnPivotPreview.Visible = Show
        PivotPreviewGrid.Visible = Show
        ' The progress bar is hidden whatever the value of Show.
        ProgressBar2.Visible = False
    End Sub

    Private Sub btnPivotPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPivotPreview.Click
        ProgressBar2.Visible = True
        Application.DoEvents()
        ' The preview runs the full query; DoEvents lets the progress bar paint first.
        btnExecuteQuery_Click(sender, e)
    End Sub

    Private Sub cboPivotFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPivotFields.SelectedIndexChanged
        Dim VariableFieldName As String = ""
        VariableFieldName = cboPivotFields.EditValue
        xQuery.PivotFields.SwapVariableField(VariableFieldName)
        ' The sample is rebuilt only if a pivot has already been produced; otherwise only the
        ' variable field changes.
        If Not m_LastPivotedQueryResults Is Nothing Then BuildPivotSampleGrid()
    End Sub

    Private Sub llAdvancedPivotOptions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llAdvancedPivotOptions.LinkClicked
        Dim args As New System.EventArgs
        ' Shares the configuration handler; the link's event args aren't needed there.
        lblPivotConfiguration_Click(sender, args)
    End Sub

    Private Sub lblPivotConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPivotConfiguration.Click
        Dim objPT As PivotTableConfiguration = Nothing
        Try
            If Not chkDoPostPivoting.Checked Then
                'Set the DoPostPivoting = True
                chkDoPostPivoting.Checked = True
                Application.DoEvents()
            End If
            objPT = New PivotTableConfiguration(xQuery.PivotFields, xQuery.PivotFieldSeparator, xQuery.PivotFieldCamelCase, xQuery.PivotDefaultNulls)
            objPT.ShowDialog()
            ' Settings are copied back only when the dialog reports success; otherwise the query's
            ' pivot settings stay as they were.
            If objPT.Status = True Then
                xQuery.PivotFields = objPT.PivotFields
                xQuery.PivotFieldSeparator = objPT.ColumnSeparator
                xQuery.PivotFieldCamelCase = objPT.CamelCase
                xQuery.PivotDefaultNulls = objPT.DefaultNulls
                InitializePivotTab()
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            If Not objPT Is Nothing Then objPT.Dispose()
            objPT = Nothing
        End Try
    End Sub


    Private Sub mnuExportPivotData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportPivotData.Click
        Dim VExportFrm As ExportGridDataWizard
        If PivotPreviewGrid.DefaultView.RowCount = 0 Then
            NorteVo.Globals.bsMessageBox("Nothing to export...", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Warning")
            Exit Sub
        End If
        VExportFrm = New ExportGridDataWizard
        VExportFrm.Grid = Me.PivotPreviewGrid
        VExportFrm.ShowDialog()
        VExportFrm = Nothing
    End Sub

    Private Sub mnuCopyPivotDataToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyPivotDataToClipboard.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            gvPivotData.CopyToClipboard()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")

        Finally
            ' Finally restores the cursor whether or not copying succeeded.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Easy Conditions Support Methods"

    ' This Function Rebuilds the Conditions Object whenever the user clicks the "Next"
    ' button on the Select Filters Tab.  This is done because the Conditions Object
    ' is not used directly by the Easy Conditions Tab or the Select Filters Tree 
    ' Checkbox Tree in the Easy Conditions Tab.  It is rebuilt from the selections
    ' after the user does a real-Conditions test, just prior to Showing the Easy
    ' Conditions Tab 
    Private Sub RebuildConditionsBasedOnEasyConditions()
        'Create an array and fill it with the names of all of the conditions 
        'in the Condition Tree. 
        'THEN go through the WQB's Conditions Tree and remove them

        Dim AllReadyToReAdd As New ArrayList
        Dim CTL As Control
        Dim MyCondition As Conditions
        Dim ConditionName As String = ""

        Dim objQuickQueryCondition As QuickQueryConditionObject

        Try

            'Look for the NodeTexts in the ArrayList
            If Not xQuery Is Nothing Then
                For Each MyCondition In xQuery.Conditions
                    ' Conditions that always apply to this world, profile conditions and
                    ' always-applied world conditions are kept; every other condition is rebuilt
                    ' from the quick-condition controls below.
                    If Not MyCondition.AlwaysApplyToThisWorld AndAlso (Not MyCondition.ConditionType = Conditions.ConditionTypes.ProfileCondition And Not MyCondition.ConditionType = Conditions.ConditionTypes.WorldConditionAlwaysApplied) Then
                        AllReadyToReAdd.Add(MyCondition.ConditionName)

                    End If

                Next
                ' Names are gathered first and removed in a separate loop so xQuery.Conditions
                ' isn't changed while it is being enumerated.
                For Each ConditionName In AllReadyToReAdd
                    xQuery.Conditions.Remove(ConditionName)
                Next


                ' Every control adds a QuickQueryCondition, but only those whose
                ' BuildConditionObject returns something add to Conditions. Controls that yield no
                ' condition keep their quick settings without filtering the query.
                xQuery.QuickQueryConditions.Clear()

                For Each CTL In cScroller.Controls
                    If TypeOf CTL Is QuickQueryConditionObject Then
                        objQuickQueryCondition = CType(CTL, QuickQueryConditionObject)

                        'Only add a Condition to the Conditions object for those Conditions that
                        'have has something being checked in the Condition Tree on the Easy Criteria
                        'Wizard page
                        MyCondition = Nothing
                        MyCondition = CType(CTL, QuickQueryConditionObject).BuildConditionObject
                        If Not MyCondition Is Nothing Then xQuery.Conditions.Add(MyCondition)


                        xQuery.QuickQueryConditions.Add(objQuickQueryCondition.BuildQuickQueryCondition)

                    End If

                Next
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally


            ' Runs even after an error, so the condition list and controls are redrawn from
            ' whatever state xQuery reached.
            LoadConditions()
        End Try



    End Sub

    Private Function GetSelectedEasyConditionTreeNodes() As ArrayList

        Dim ReturnArray As New ArrayList
        Dim ParentNode As TreeListNode = Nothing

        For Each ParentNode In SelectFiltersTree.Nodes

            GetSelectedEasyConditionTreeNodesRecurse(ReturnArray, ParentNode)

        Next

        Return ReturnArray

    End Function


    ''' <summary>
    ''' Roots are never added, only checked descendants; unchecked nodes are still searched for
    ''' checked children.
    ''' </summary>
    Private Sub GetSelectedEasyConditionTreeNodesRecurse(ByRef NodeArray As ArrayList, ByVal ParentNode As TreeListNode)
        Dim sTreeNode As TreeListNode
        For Each sTreeNode In ParentNode.Nodes
            If sTreeNode.CheckState = CheckState.Checked Then
                NodeArray.Add(sTreeNode)

            End If
            If sTreeNode.Nodes.Count > 0 Then
                GetSelectedEasyConditionTreeNodesRecurse(NodeArray, sTreeNode)
            End If

        Next

    End Sub


    ''' <summary>
    ''' Walks the filters tree from every root when StartingNode is Nothing. Roots themselves are
    ''' never checked, only their descendants, and AlreadySelected is shared across the recursion.
    ''' </summary>
    Private Sub CheckPreviouslySelectedConditionNodes(ByVal StartingNode As TreeListNode, ByVal Conditions As QuickQueryConditions, ByRef AlreadySelected As Hashtable)

        Dim MyQuickCondition As QuickQueryCondition
        Dim ParentNode As TreeListNode = Nothing
        Dim sTreeNode As TreeListNode


        If StartingNode Is Nothing Then
            For Each ParentNode In SelectFiltersTree.Nodes
                CheckPreviouslySelectedConditionNodes(ParentNode, Conditions, AlreadySelected)

            Next

        Else
            For Each sTreeNode In StartingNode.Nodes
                'Find the previously selected conditions and re-check them in the CheckedTree

                If sTreeNode.StateImageIndex >= 9 Or sTreeNode.StateImageIndex <= 16 Then
                    For Each MyQuickCondition In Conditions
                        ' The TypeOf test has to come before the comparison, because AndAlso stops
                        ' at the first False and the Tag is compared as a String. AlreadySelected
                        ' is keyed by Tag, so a field found under both "Selected Fields" and
                        ' "World" is checked only once, and the "Selected Fields" copy comes
                        ' first. Root nodes have a Nothing Tag and are never checked.
                        If Not sTreeNode(0) Is Nothing AndAlso Not sTreeNode.Tag Is Nothing AndAlso TypeOf sTreeNode.Tag Is String AndAlso sTreeNode.Tag = MyQuickCondition.FieldTag AndAlso AlreadySelected(sTreeNode.Tag) Is Nothing Then
                            sTreeNode.Checked = True
                            AlreadySelected.Add(sTreeNode.Tag, sTreeNode.Tag)
                        End If
                    Next
                End If

                If sTreeNode.Nodes.Count > 0 Then
                    CheckPreviouslySelectedConditionNodes(sTreeNode, Conditions, AlreadySelected)
                End If
            Next
        End If



    End Sub

    Private Sub BuildEasyConditionsTree()
        'This method paints the Checked List box used on the Easy Conditions Criteria
        'tab.  It is a duplicate of the Select Columns tree built when the user selected
        'a world and has ready access to the info if he uses the back button.

        'In this tree we are going to copy the root nodes and all of the nodes
        'that have data elements in them as well.

        Dim MyNewNode As TreeListNode
        Dim MyParentNode As TreeListNode = Nothing
        Dim ConditionParentNode As TreeListNode = Nothing

        SelectFiltersTree.Nodes.Clear()

        'Create a Parent Node to hold the Selected Conditions
        ConditionParentNode = SelectFiltersTree.AppendNode(New Object() {"Selected Fields"}, MyParentNode)

        ConditionParentNode.StateImageIndex = 0
        ' A Nothing Tag keeps the group nodes from matching any quick condition when nodes are
        ' re-checked.
        ConditionParentNode.Tag = Nothing

        'Go thru the node list from the "Select Fields" tree and add the fields to the 
        'Selected Conditions Parent Node.  (The user couldn't select a field for conditionals
        'until he had moved it to the Select Fields tree box
        Dim sTreeNode As TreeListNode
        ' Only the top level of SelectedTree is copied, flattened under "Selected Fields".
        For Each sTreeNode In SelectedTree.Nodes
            MyNewNode = SelectFiltersTree.AppendNode(New Object() {sTreeNode(0)}, ConditionParentNode)
            MyNewNode.Tag = sTreeNode.Tag
            MyNewNode.StateImageIndex = sTreeNode.StateImageIndex
        Next

        ConditionParentNode.ExpandAll()

        'Create a parent node for "World Conditions"
        ConditionParentNode = SelectFiltersTree.AppendNode(New Object() {"World"}, MyParentNode)
        ConditionParentNode.StateImageIndex = 0
        ConditionParentNode.Tag = Nothing

        ' Only the children of WorldTree's first root are copied, not that root itself.
        If WorldTree.Nodes.Count > 0 Then
            'Copy the nodes with children one level down

            LoadWorldIntoFiltersTree(WorldTree.Nodes(0), ConditionParentNode)

        End If

        ' "World" starts collapsed, while "Selected Fields" is fully expanded.
        ConditionParentNode.Expanded = False

    End Sub


    Private Sub LoadWorldIntoFiltersTree(ByVal WorldParentNode As TreeListNode, ByVal FilterParentNode As TreeListNode)
        'Limit this by looking for nodes with children only

        Dim sTreeNode As TreeListNode
        Dim sTreeSubNode As TreeListNode

        For Each sTreeNode In WorldParentNode.Nodes

            sTreeSubNode = SelectFiltersTree.AppendNode(New Object() {sTreeNode(0)}, FilterParentNode)
            sTreeSubNode.Tag = sTreeNode.Tag
            sTreeSubNode.StateImageIndex = sTreeNode.StateImageIndex

            ' Nodes whose state image index lies from 9 to 16 are copied without their children;
            ' all others are copied recursively.
            If sTreeNode.Nodes.Count > 0 AndAlso (sTreeNode.StateImageIndex < 9 Or sTreeNode.StateImageIndex > 16) Then 'Don't need to add table and/or Query node children unless one of the fields should be selected first could be some missing instances where the table node only has a query node child
                LoadWorldIntoFiltersTree(sTreeNode, sTreeSubNode)
            End If
        Next

    End Sub

    ''' <summary>
    ''' For nodes with children, this draws tree lines and the state image where the checkbox would
    ''' be and sets Handled, so group nodes show no checkbox. If the tree has no line brush, the
    ''' default checkbox is drawn.
    ''' </summary>
    Private Sub SelectFiltersTree_CustomDrawNodeCheckBox(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCheckBoxEventArgs) Handles SelectFiltersTree.CustomDrawNodeCheckBox
        'Used to custom draw the checkbox tree in the Easy Conditions Tab.
        'Don't do the checked list box in the SelectFieldPage because it sort
        'of works by itself out there-----was detailed enough to work correctly

        ' this node has children 
        If e.Node.HasChildren Then
            Dim iIndent As DevExpress.XtraTreeList.ViewInfo.IndentInfo
            ' get its indent info 
            iIndent = SelectFiltersTree.ViewInfo.RowsInfo(e.Node).IndentInfo

            ' CInt rounds halves to even. With Bounds.Left 40 and LevelWidth 17, x = CInt(48.5) =
            ' 48. With Top 100 and Height 17, y = CInt(108.5) = 108 and hSize = CInt(9.5) = 10.
            Dim x, y As Integer
            Dim hSize As Integer
            ' center of horizontal line 
            x = CInt((CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Left + iIndent.LevelWidth / 2))
            ' center of vertical and horizontal lines 
            y = CInt(CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Top + CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Height / 2)
            ' half of vertical line's height 
            hSize = CInt(CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Height / 2 + 1)
            ' create the horizontal line's bounds 
            Dim horzRect As New Rectangle(CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Left, y, CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Width, 1)
            ' create the vertical line's bounds 
            Dim vertRect As New Rectangle(x, y, 1, hSize)
            ' if a brush for drawing is created 
            If SelectFiltersTree.ViewInfo.RC.TreeLineBrush IsNot Nothing Then
                ' draw the horizontal line 
                CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Graphics.FillRectangle(SelectFiltersTree.ViewInfo.RC.TreeLineBrush, horzRect)
                ' draw the vertical line 
                If e.Node.Expanded Then
                    ' only if the node is expanded 
                    CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Graphics.FillRectangle(SelectFiltersTree.ViewInfo.RC.TreeLineBrush, vertRect)
                End If
                ' draw the node image (ie the folder icon) 
                ' in this case we dont care about checkbox state images 
                ' because we are only concerned with the root nodes in these trees.
                CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Graphics.DrawImage(WorldTreeImages.Images(e.Node.StateImageIndex), New Rectangle(New Point(CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.X + 3, CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Y), New Size(16, 16)))
                ' we are done 
                CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws only the horizontal line for nodes with children and sets Handled, so their node
    ''' images are suppressed; the checkbox handler draws the image in the checkbox's place.
    ''' </summary>
    Private Sub SelectFiltersTree_CustomDrawNodeImages(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeImagesEventArgs) Handles SelectFiltersTree.CustomDrawNodeImages
        'Used to custom draw the checkbox tree in the Easy Conditions Tab.

        ' this node has children 
        If e.Node.HasChildren Then
            Dim iIndent As DevExpress.XtraTreeList.ViewInfo.IndentInfo
            ' get its indent info 
            iIndent = SelectFiltersTree.ViewInfo.RowsInfo(e.Node).IndentInfo

            Dim x, y As Integer
            Dim hSize As Integer
            ' center of horizontal line 
            x = CInt((CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Left + iIndent.LevelWidth / 2))
            ' center of vertical and horizontal lines 
            y = CInt(CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Top + CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Height / 2)
            ' half of vertical line's height 
            hSize = CInt(CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Height / 2 + 1)
            ' create the horizontal line's bounds 
            Dim horzRect As New Rectangle(CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Left, y, CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Bounds.Width, 1)
            ' create the vertical line's bounds 
            Dim vertRect As New Rectangle(x, y, 1, hSize)
            ' if a brush for drawing is created 
            If SelectFiltersTree.ViewInfo.RC.TreeLineBrush IsNot Nothing Then
                ' draw the horizontal line 
                CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Graphics.FillRectangle(SelectFiltersTree.ViewInfo.RC.TreeLineBrush, horzRect)
                ' we are done 
                CType(e, DevExpress.XtraTreeList.CustomDrawEventArgs).Handled = True
            End If
        End If

    End Sub

#End Region

End Class
