' Handles the events of the query builder's tab pages, keeping the on-screen lists and options in
' step with the query object xQuery, while xDoc supplies the world tree, tables and document-level
' conditions. Option controls write straight into xQuery properties, and the Back and Next buttons
' step through the tab control one page at a time. Calculated columns, conditions and sort fields
' each have an add, edit and delete flow: a dialog gathers the definition, then the item is
' written to the matching xQuery collection and to its list or tree widget. Calculated columns and
' conditions are found again by the text shown in their list, so that text must stay equal to the
' stored name. Sort order is kept in SortsTree, and RebuildSortsArray is called after every
' removal or move.
Imports RSIDBAccess
Imports RSIDBAccess.RSIDBParameter
Imports System.Data.SqlClient
Imports RSIDomainControls
Imports QueryDesigner.QueryDesignObjects
Imports BrasaZa.DatabaseClasses
Imports NorteVo
Imports Aspose.Cells
Imports Dev = DevExpress.XtraTreeList

Partial Public Class WorldQueryBuilder
    Inherits System.Windows.Forms.UserControl

#Region "Member Attributes and local variables"

   ' Codes that indicate a field type of GENERIC_FIELD, IMAGE_FIELD, etc.
   Const GENERIC_FIELD As Integer = 12
   Const IMAGE_FIELD As Integer = 13
   Const NUMBER_FIELD As Integer = 14
   Const TEXT_FIELD As Integer = 15
   Const SQL_AGGR_FIELD As Integer = 17

#End Region

#Region "Handles"
   ''' <summary>
   ''' Shows the short description of the field selected in the world tree, or leaves the label
   ''' empty when the selection is not a field.
   ''' </summary>
   Private Sub WorldTree_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorldTree.SelectionChanged
      Dim TableAlias As String = ""
      Dim FileNo As Integer = 0
      Dim ColumnName As String = ""
      Dim xField As DBInstance.DatabaseClasses.FileStructure = Nothing
      Dim DefaultAggr As Integer = 0     ' AGGR_NOAGGR
      Dim SelectType As String = ""

      Dim xNode As Dev.Nodes.TreeListNode = Nothing

      ' The label is cleared first, so it stays empty when nothing is selected, the node is not a
      ' field, the table alias is unknown or the field number has no entry.
      lblFieldDescription.Text = ""

      Dim nd As Dev.Nodes.TreeListNode = Nothing
      If Not WorldTree.Selection Is Nothing AndAlso _
            WorldTree.Selection.Count > 0 AndAlso _
            Not WorldTree.Selection(0) Is Nothing Then
         nd = WorldTree.Selection(0)
         If BrasaZa.Globals.IsNodeAFieldNode(nd) Then
            ' ParseFieldIds fills FileNo, ColumnName and TableAlias by reference from the node;
            ' only the alias and the field number are used below.
            BrasaZa.Globals.ParseFieldIds(nd, FileNo, ColumnName, TableAlias)

            ' The alias selects the query's table, and FileNo then indexes that table's
            ' FileStructure to get the field definition.
            Dim xTable As QueryDesignObjects.TableDesignObject = xDoc.Tables.GetTableByQueryAlias(TableAlias)
            If Not xTable Is Nothing AndAlso _
                  Not xTable.Table Is Nothing AndAlso _
                  Not xTable.Table.FileStructure Is Nothing Then

               xField = xTable.Table.FileStructure.ItemData(FileNo)
               If Not xField Is Nothing Then
                  Dim strDescription As String = xField.ShortDescription
                  ' A missing description is shown as an empty label rather than passing Nothing
                  ' to the label text.
                  If strDescription Is Nothing Then
                     strDescription = ""
                  End If
                  lblFieldDescription.Text = strDescription
               End If
            End If
         End If
      End If
   End Sub

   Private Sub chkShowSQLTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowSQLTab.CheckedChanged
      ' In order to make the "SQL" tab visible (or to hide it),
      ' we need to set the PageVisible attribute for the tab.
      ' The actual visual tab is a control of type XtraTabControl;
      ' but the "tab" itself is a XtraTabPage object.
      tpSQL.PageVisible = chkShowSQLTab.Checked
   End Sub

   Private Sub chkPublish_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPublish.CheckStateChanged
      ' The published flag follows the checkbox directly, with no confirmation and no check of the
      ' loading state.
      xQuery.IsPublished = chkPublish.Checked
   End Sub

   ''' <summary>
   ''' Both focus loss and a list selection copy EditValue into the query, so a value the user typed
   ''' without choosing from the list is still stored once focus leaves the combo.
   ''' </summary>
   Private Sub cboPostDateFormat_LostFocus(sender As System.Object, e As System.EventArgs) Handles cboPostDateFormat.LostFocus
      xQuery.PostDateFormat = cboPostDateFormat.EditValue
   End Sub

   Private Sub cboPostDateFormat_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPostDateFormat.SelectedIndexChanged
      xQuery.PostDateFormat = cboPostDateFormat.EditValue
   End Sub

   Private Sub chkSingleSelection_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSingleSelection.CheckedChanged
      ' While the control is being filled, setting the checkbox from the saved query raises this
      ' event; leaving early keeps that from writing the value straight back into xQuery.
      If m_IsLoading Then Exit Sub
      If chkSingleSelection.Checked Then
         xQuery.LOVSelectionType = Documents.QueryDocument.LOVSelectionTypes.SingleSelection
      Else
         xQuery.LOVSelectionType = Documents.QueryDocument.LOVSelectionTypes.MultiSelection
      End If
   End Sub

   ''' <summary>
   ''' Moves one tab forward and stops at the last one; with six tabs, index 5 stays at 5 and index
   ''' 3 becomes 4.
   ''' </summary>
   Private Sub MoveToNextTab()
      If XtraTabControl1.SelectedTabPageIndex < XtraTabControl1.TabPages.Count - 1 Then
         XtraTabControl1.SelectedTabPageIndex += 1
      End If
   End Sub

   ''' <summary>
   ''' Moves one tab back and stops at the first one, so index 0 stays at 0.
   ''' </summary>
   Private Sub MoveToPrevTab()
      If XtraTabControl1.SelectedTabPageIndex > 0 Then
         XtraTabControl1.SelectedTabPageIndex -= 1
      End If
   End Sub

   ''' <summary>
   ''' Each tab's Back and Next buttons only step one tab through the shared helpers, so the page
   ''' order in XtraTabControl1 sets the wizard order.
   ''' </summary>
   Private Sub btnSelectNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNext.Click
      MoveToNextTab()
   End Sub
   Private Sub btnCalcsBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcsBack.Click
      MoveToPrevTab()
   End Sub
   Private Sub btnCalcsNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcsNext.Click
      MoveToNextTab()
   End Sub
   Private Sub btnConditionsBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConditionsBack.Click
      MoveToPrevTab()
   End Sub
   Private Sub btnConditionsNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConditionsNext.Click
      MoveToNextTab()
   End Sub
   Private Sub btnSortBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortBack.Click
      MoveToPrevTab()
   End Sub
   Private Sub btnSortNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortNext.Click
      MoveToNextTab()
   End Sub
   Private Sub btnSQLBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSQLBack.Click
      MoveToPrevTab()
   End Sub
   Private Sub btnSQLNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSQLNext.Click
      MoveToNextTab()
   End Sub

   Private Sub btnAutomationBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      MoveToPrevTab()
   End Sub

   Private Sub btnBackViewResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackViewResults.Click
      MoveToPrevTab()
   End Sub


   ''' <summary>
   ''' Asks for a name, opens the calculation editor, and on confirmation adds a new calculated
   ''' column to xQuery.Calculations and to the checked list. Cancelling either dialog adds nothing,
   ''' and the name is not checked for duplicates.
   ''' </summary>
   Private Sub btnNewCalculatedColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCalculatedColumn.Click
      Dim nameform As New GetNameForm
      nameform.Setup("Calculated column name:", "New Calculated Column")
      nameform.ShowDialog()
      If nameform.Status = True Then
         Dim NewCalcName As String = nameform.NewName

         Dim worldTreeObject As Documents.WorldTreeObject = xDoc.WorldTree
         Dim frm As New CalculatedColumnEditor(worldTreeObject, xDoc)
         frm.Text = "Calculated Column: " & NewCalcName
         ' The editor is offered the typed name and a proposed alias with punctuation and spaces
         ' removed; for example "Net Sales (%)" proposes "NetSales".
         frm.SetNameAndAlias(NewCalcName, StripSpecialChars(NewCalcName))
         frm.ShowDialog()

         If frm.Status = True Then
            ' Add new calculation to the XQuery object
            Dim xCalcField As New FileStructure
            ' The column id comes from xQuery.GetNextFieldId, the same call that supplies
            ' condition keys below.
            xCalcField.Id = xQuery.GetNextFieldId()
            xCalcField.IsCalcColumn = True
            ' ActualColumnName holds the name shown in lstCalculatedColumns; the edit, delete and
            ' check handlers find the calculation by that text.
            xCalcField.ActualColumnName = frm.GetName()
            ' The alias is stripped again because the editor can return an alias the user changed,
            ' which may contain the removed characters.
            xCalcField.AliasColumnName = StripSpecialChars(frm.GetAliasName())
            xCalcField.DescriptiveColumnName = frm.GetName()
            xCalcField.Calculation = frm.CalculatedColumnSQL
            ' GroupByFlag maps onto two values only. Any other aggregation previously set on a
            ' calculation becomes AsDefined once it is saved through the editor.
            If (frm.GroupByFlag = True) Then
               xCalcfield.DefaultAggregation = FileStructure.DefaultAggrFunctions.GROUP
            Else
               xCalcfield.DefaultAggregation = FileStructure.DefaultAggrFunctions.AsDefined
            End If

            ' A new calculation starts selected for the query and is listed as checked, so the
            ' flag and the check box agree.
            xCalcField.SelectedForQuery = True
            xQuery.Calculations.Add(xCalcField)

            ' Add new calculation to the list of calculations.
            lstCalculatedColumns.Items.Add(frm.GetName(), CheckState.Checked, True)
         End If

         nameform = Nothing
         frm = Nothing
      End If
   End Sub

   ''' <summary>
   ''' Returns the input with every character in arrChars removed, including space, quote and
   ''' backslash. Letters, digits and characters not in the list, such as underscore, are kept;
   ''' "Cost-Per_Unit #2" becomes "CostPer_Unit2".
   ''' </summary>
   Private Function StripSpecialChars(ByVal str As String) As String
      Dim arrChars As String() = New String() {".", ",", "<", ">", ":", "?", ChrW(34), "/", "{", "[", "}", "]", _
                                               "`", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", "-", "+", _
                                               "=", "|", " ", "\"}
      Dim temp As String = str
      ' Each pass removes all occurrences of one character from the running result in temp, so
      ' after the loop no listed character remains.
      For i As Integer = 0 To arrChars.Length - 1
         str = Replace(temp, arrChars(i), "")
         temp = str
      Next
      Return temp
   End Function

   ''' <summary>
   ''' Opens the selected calculated column in the editor, pre-filled from the stored definition,
   ''' and writes the changes back on confirmation. Without a selection it shows a message; with an
   ''' empty list it does nothing.
   ''' </summary>
   Private Sub btnEditCalculatedColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditCalculatedColumn.Click
      If lstCalculatedColumns.Items.Count = 0 Then Exit Sub

      If lstCalculatedColumns.SelectedItem Is Nothing Then
         Dim s As String = "Select a calculation to edit in this list"
         NorteVo.Globals.bsMessageBox(s, bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.Exclamation, "Nothing selected...")
         Exit Sub
      End If

      ' The list item text is the key; if no calculation has that ActualColumnName, the handler
      ' ends without opening the editor.
      Dim CalcName As String = lstCalculatedColumns.SelectedItem.Value
      Dim worldTreeObject As Documents.WorldTreeObject = xDoc.WorldTree
      Dim xCalcField As FileStructure = xQuery.Calculations.GetByActualColumnName(CalcName)
      If Not xCalcField Is Nothing Then
         Dim frm As New CalculatedColumnEditor(worldTreeObject, xDoc)
         frm.Text = "Calculated Column: " & CStr(lstCalculatedColumns.SelectedItem.Value)
         frm.CalculatedColumnSQL = xCalcField.Calculation
         frm.SetNameAndAlias(xCalcField.ActualColumnName, xCalcField.AliasColumnName)
         ' Only GROUP becomes a ticked group-by box; every other stored aggregation shows unticked
         ' and is saved back as AsDefined if the user confirms.
         If xCalcField.DefaultAggregation = FileStructure.DefaultAggrFunctions.GROUP Then
            frm.GroupByFlag = True
         Else
            frm.GroupByFlag = False
         End If

         frm.ShowDialog()
         If frm.Status = True Then
            xCalcField.Calculation = frm.CalculatedColumnSQL
            xCalcField.ActualColumnName = frm.GetName()
            xCalcField.AliasColumnName = StripSpecialChars(frm.GetAliasName())
            xCalcField.DescriptiveColumnName = frm.GetName()
            If (frm.GroupByFlag = True) Then
               xCalcfield.DefaultAggregation = FileStructure.DefaultAggrFunctions.GROUP
            Else
               xCalcfield.DefaultAggregation = FileStructure.DefaultAggrFunctions.AsDefined
            End If
            ' The list text is renamed to match the new ActualColumnName so that later lookups by
            ' list text still find this calculation.
            lstCalculatedColumns.Items.Item(lstCalculatedColumns.SelectedIndex).Value = frm.GetName()
         End If
      End If
   End Sub

   ''' <summary>
   ''' Removes the selected calculated column, after a Yes answer, from xQuery.Calculations by name
   ''' and then from the list. It does nothing when no item is selected.
   ''' </summary>
   Private Sub btnDeleteCalculatedColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCalculatedColumn.Click
      If Not lstCalculatedColumns.SelectedItem Is Nothing Then
         Dim CalcName As String = lstCalculatedColumns.SelectedItem.Value
         Dim style As bsMsgBox.MsgBoxStyle = bsMsgBox.MsgBoxStyle.Question
         If NorteVo.Globals.bsMessageBox("Delete: " & CStr(lstCalculatedColumns.SelectedItem.Value) & "?", bsMsgBox.Buttons.YesNo, style, "Question") = bsMsgBox.ReturnValues.Yes Then
            ' Delete is selected. Remove from the query object.
            xQuery.Calculations.RemoveByActualColumnName(lstCalculatedColumns.SelectedItem.Value)

            lstCalculatedColumns.Items.Remove(lstCalculatedColumns.SelectedItem)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Mirrors a check box change onto the calculation's SelectedForQuery flag; e.state is the new
   ''' state. The calculation is looked up through the list's selected item.
   ''' </summary>
   Private Sub lstCalculatedColumns_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles lstCalculatedColumns.ItemCheck
      Dim calcColumnName As String = lstCalculatedColumns.SelectedItem.Value
      Dim xCalcField As FileStructure = xQuery.Calculations.GetByActualColumnName(calcColumnName)
      If e.state = CheckState.Checked Then
         xCalcField.SelectedForQuery = True
      Else
         xCalcField.SelectedForQuery = False
      End If
   End Sub

   ''' <summary>
   ''' Asks for a condition name, refuses one that already exists in xQuery.Conditions, then opens
   ''' the condition builder and, on confirmation, adds the condition to the query and to the list
   ''' as checked.
   ''' </summary>
   Private Sub btnNewCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCondition.Click
      Dim frm As ConditionBuilder
      Dim namefrm As New GetNameForm
      namefrm.Setup("Condition name", "New condition name:")
      namefrm.ShowDialog()
      If namefrm.Status = True Then
         Dim strTemp As String = namefrm.NewName

         ' The duplicate check runs before the builder opens, so the user is not asked to build a
         ' condition that would then be rejected.
         If xQuery.Conditions.ItemData(strTemp) IsNot Nothing Then
            ' That condition name already exists. Display error message and exit
            NorteVo.Globals.bsMessageBox("Unable to create condition, that condition name already exists", bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.OKOnly, "Error")
            namefrm = Nothing
            Exit Sub
         End If

         strTemp = namefrm.NewName

         Dim worldTreeObject As Documents.WorldTreeObject = xDoc.WorldTree
         ' The builder gets the connection of the document's first table, so this path assumes
         ' xDoc holds at least one table.
         frm = New ConditionBuilder(worldTreeObject, strTemp, xDoc, xDoc.Tables.Item(0).Table.OriginalConnection, m_WebServiceDescriptor, xQuery)
         frm.WorldsUserHasAccessTo = m_WorldsUserCanAccess
         frm.UserId = m_RunAsUserId
         frm.UserName = m_RunAsUserName
         frm.Text = "Condition Builder: " & strTemp
         frm.ShowDialog()
         If frm.Status = True Then
            ' Conditions created here are always user conditions, start enabled to match their
            ' checked list entry, and take a key from GetNextFieldId.
            frm.ConditionsObject.ConditionType = Documents.Conditions.ConditionTypes.UserCondition
            frm.ConditionsObject.Enabled = True
            frm.ConditionsObject.ConditionKey = xQuery.GetNextFieldId()
            xQuery.Conditions.Add(frm.ConditionsObject)
            lstConditions.Items.Add(strTemp, CheckState.Checked, True)
         End If
      End If
      namefrm = Nothing
      frm = Nothing
   End Sub

   ''' <summary>
   ''' Copies the selected condition under a new name. The copy is a disabled user condition with a
   ''' fresh key, listed unchecked. An existing name, no selection or an empty list stops the copy.
   ''' </summary>
   Private Sub btnSaveConditionAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveConditionAs.Click
      Dim NewCondName As String
      Dim xOrigConditions As Documents.Conditions
      Dim xNewConditions As Documents.Conditions
      Dim CalcName As String = ""

      xNewConditions = Nothing

      If lstConditions.Items.Count = 0 Then Exit Sub

      If lstConditions.SelectedItem Is Nothing Then
         ' Nothing has been selected
         Dim s As String = "Please select a condition to Save As..."
         NorteVo.Globals.bsMessageBox(s, bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.Exclamation, "Nothing selected...")
      Else
         Dim nameform As New GetNameForm
         nameform.Setup("Condition name", "New condition name:")
         nameform.ShowDialog()
         If nameform.Status = True Then
            NewCondName = nameform.NewName
            xOrigConditions = Nothing
            ' The new name is checked against existing conditions first; a match shows an error
            ' and nothing is copied.
            xOrigConditions = xQuery.Conditions.ItemData(NewCondName)
            If Not xOrigConditions Is Nothing Then
               ' That condition already exists; dont save it
               Dim s As String = "That condition name already exists, please use a different condition name"
               NorteVo.Globals.bsMessageBox(s, bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
               Exit Sub
            Else
               ' Create new condition
               xOrigConditions = Nothing
               xOrigConditions = xQuery.Conditions.ItemData(CStr(lstConditions.SelectedItem.Value))
               If Not xOrigConditions Is Nothing Then
                  ' Clone the definition to the new xNewConditions object
                  xNewConditions = xOrigConditions.Clone
                  ' Whatever type the source had, the copy becomes a user condition, so it can be
                  ' edited later without read-only mode.
                  xNewConditions.ConditionType = Documents.Conditions.ConditionTypes.UserCondition
                  ' The copy starts disabled and is listed unchecked, so it does not change the
                  ' query's results until the user ticks it.
                  xNewConditions.Enabled = False
                  xNewConditions.ConditionName = NewCondName
                  xNewConditions.ConditionKey = xQuery.GetNextFieldId
                  xQuery.Conditions.Add(xNewConditions)
                  lstConditions.Items.Add(NewCondName, CheckState.Unchecked, True)
               End If
            End If
         End If
      End If

   End Sub

   ''' <summary>
   ''' Opens the selected condition in the condition builder and stores the result under the same
   ''' name when the user confirms.
   ''' </summary>
   Private Sub btnEditCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditCondition.Click
      Dim xConditionDefinition As Documents.Conditions = Nothing
      If lstConditions.Items.Count = 0 Then Exit Sub

      If lstConditions.SelectedItem Is Nothing Then
         ' Nothing has been selected
         Dim s As String = "Select a condition to edit in the list"
         NorteVo.Globals.bsMessageBox(s, bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.Exclamation, "Nothing selected...")
         Exit Sub
      End If
      xConditionDefinition = xQuery.Conditions.ItemData(CStr(lstConditions.SelectedItem.Value))
      If Not xConditionDefinition Is Nothing Then
         Dim ConditionName As String = xConditionDefinition.ConditionName
         Dim worldTreeObject As Documents.WorldTreeObject = xDoc.WorldTree
         Dim frm As New ConditionBuilder(worldTreeObject, xConditionDefinition, xDoc, xDoc.Tables.Item(0).Table.OriginalConnection, m_WebServiceDescriptor, xQuery)

         frm.WorldsUserHasAccessTo = m_WorldsUserCanAccess
         frm.UserId = m_RunAsUserId
         frm.UserName = m_RunAsUserName

         ' If its a promptuser or a world condition (common or not), then it cant be edited
         If (xConditionDefinition.ConditionType <> Documents.Conditions.ConditionTypes.UserCondition) Then
            frm.IsReadOnly = True
         End If

         frm.Text = "Condition Builder: " & ConditionName
         frm.ShowDialog()
         If frm.Status = True Then
            ' The update is keyed by the name read before the dialog opened, so it replaces the
            ' entry the user selected.
            xQuery.Conditions.Update(ConditionName, frm.ConditionsObject)
         End If
         frm = Nothing
      End If
   End Sub

   ''' <summary>
   ''' Removes the selected condition, after a Yes answer, from xQuery.Conditions by its list text
   ''' and then from the list.
   ''' </summary>
   Private Sub btnDeleteCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCondition.Click
      If Not lstConditions.SelectedItem Is Nothing Then
         Dim SelectedCondition As String = lstConditions.SelectedItem.Value
         Dim style As bsMsgBox.MsgBoxStyle = bsMsgBox.MsgBoxStyle.Question
         If NorteVo.Globals.bsMessageBox("Delete: " & CStr(lstConditions.SelectedItem.Value) & "?", bsMsgBox.Buttons.YesNo, style, "Question") = bsMsgBox.ReturnValues.Yes Then
            ' Delete is selected. Remove from the query object.
            xQuery.Conditions.Remove(CStr(lstConditions.SelectedItem.Value))

            lstConditions.Items.Remove(lstConditions.SelectedItem)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Mirrors a check box change onto the condition's Enabled flag. The item is found through
   ''' e.Index, and e.State is the state after the change.
   ''' </summary>
   Private Sub lstConditions_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles lstConditions.ItemCheck
      Dim xOrigConditions As Documents.Conditions = Nothing
      xOrigConditions = xQuery.Conditions.ItemData(CStr(lstConditions.Items(e.Index).Value))
      If e.State = CheckState.Checked Then
         xOrigConditions.Enabled = True
      Else
         xOrigConditions.Enabled = False
      End If
   End Sub

   ''' <summary>
   ''' Copies the conditions of the document into the query object
   ''' and lists the visible ones; then removes disabled common world
   ''' conditions that the document no longer holds.
   ''' </summary>
   Private Sub CreateOrReplaceWorldLevelConditions()
      Dim xCondition As Documents.Conditions
      Dim bEnabledBeforeChange As Boolean = False
      Dim bAlreadyExistsInListWidget As Boolean = False
      Dim CheckedListBoxItem1 As DevExpress.XtraEditors.Controls.CheckedListBoxItem
      Dim CheckedListBoxItem2 As DevExpress.XtraEditors.Controls.CheckedListBoxItem
      Dim sCheckedListBoxItem As String = ""
      Dim ConditionName As String = ""

      '---------------------------------------------------------------
      ' Add or replace conditions in Query object with corresponding
      ' conditions from the Document object.
      '---------------------------------------------------------------
      For Each xCondition In xDoc.Conditions
         ' An existing condition is replaced by a copy of the document's version, but its Enabled
         ' flag is carried over, so a refresh from the document keeps the user's on/off choice.
         If xQuery.Conditions.ItemData(xCondition.ConditionName) IsNot Nothing Then
            bEnabledBeforeChange = xQuery.Conditions.ItemData(xCondition.ConditionName).Enabled
            xQuery.Conditions.Update(xCondition.ConditionName, xCondition.Clone)
            xQuery.Conditions.ItemData(xCondition.ConditionName).Enabled = bEnabledBeforeChange
         Else
            ' A condition new to the query keeps the Enabled value it has in the document.
            xQuery.Conditions.Add(xCondition.Clone)
         End If

         ' Add condition Caption to the Conditions Listbox
         If Not xCondition.Hidden Then
            ' Does it already exist in the list?
            bAlreadyExistsInListWidget = False
            ' Names are compared case-insensitively, so "Region" and "REGION" count as the same
            ' list entry and no second item is added.
            For Each CheckedListBoxItem1 In lstConditions.Items
               sCheckedListBoxItem = CheckedListBoxItem1.Value
               If sCheckedListBoxItem.ToUpper = xCondition.ConditionName.ToUpper Then
                  bAlreadyExistsInListWidget = True
               End If
            Next
            If Not bAlreadyExistsInListWidget Then
               ' Add it to the list box with the same checked status
               ' as the condition's "Enabled" attribute.
               If xCondition.Enabled Then
                  lstConditions.Items.Add(xCondition.ConditionName, CheckState.Checked, True)
               Else
                  lstConditions.Items.Add(xCondition.ConditionName, CheckState.Unchecked, True)
               End If

            End If
         End If
      Next

      ' Names are gathered first and removed in a second loop, because removing items from
      ' xQuery.Conditions while a For Each walks it would break the enumeration.
      Dim arr As New ArrayList
      Try
         '-----------------------------------------------------
         ' Collect the conditions of type WorldConditionCommonCondition
         ' that no longer exist on xDoc and are not enabled,
         ' so that they can be removed from xQuery.Conditions
         ' and from the list box that displays the available conditions.
         ' Enabled ones become user conditions.
         '-----------------------------------------------------
         For Each xCondition In xQuery.Conditions
            ' Only common world conditions that the document no longer defines are considered;
            ' disabled ones are queued for removal.
            If (xCondition.ConditionType = Documents.Conditions.ConditionTypes.WorldConditionCommonCondition) Then
               If xDoc.Conditions.ItemData(xCondition.ConditionName) Is Nothing Then
                  If Not xCondition.Enabled Then
                     arr.Add(xCondition.ConditionName)
                  Else
                     ' Exists and enabled:
                     ' if we do not do as below, you cannot even
                     ' try to open the condition dialog
                     xCondition.ConditionType = Documents.Conditions.ConditionTypes.UserCondition
                  End If
               End If
            End If
         Next
         For Each strName As String In arr
            '----------------------------------------------------------------
            ' REMOVE FROM THE CONDITIONS COLLECTION
            '----------------------------------------------------------------
            xQuery.Conditions.Remove(strName)
            '----------------------------------------------------------------
            ' REMOVE FROM THE CONDITION LIST WIDGET
            '----------------------------------------------------------------
            Dim cbiToDelete As DevExpress.XtraEditors.Controls.CheckedListBoxItem = Nothing
            ' The list item is matched without regard to case and only the first match is removed,
            ' in line with the case-insensitive duplicate check above.
            For Each CheckedListBoxItem2 In lstConditions.Items
               If (CheckedListBoxItem2.Value.ToString.ToUpper = strName.ToUpper) Then
                  cbiToDelete = CheckedListBoxItem2
                  Exit For
               End If
            Next
            If Not cbiToDelete Is Nothing Then
               lstConditions.Items.Remove(cbiToDelete)
            End If
         Next

      Catch ex As Exception
         ' do nuttin
      End Try
   End Sub

   ''' <summary>
   ''' Shows the world tree plus the query's calculated columns in a picker, and adds the chosen
   ''' node as an ascending sort to SortsTree and to xQuery.Sorts.
   ''' </summary>
   Private Sub btnAddSortedField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSortedField.Click
      '----------------------------------------------------------------
      ' 1. Create a new Column Picker dialog and initialize it with the contents of 
      '    the World Tree widget.
      '----------------------------------------------------------------
      Dim PickerDialog As New SelectFromWorldTree()
      PickerDialog.WorldTreeObject = xDoc.WorldTree
      '----------------------------------------------------------------
      ' 2. Add a "Calculated Columns" node to contain all saved calculated columns.
      '----------------------------------------------------------------
      Dim NewNode As Dev.Nodes.TreeListNode
      ' The "Calculated Columns" group node is a root with no Tag, and each calculation is
      ' appended beneath it.
      NewNode = PickerDialog.WorldTree.AppendNode(New Object() {"Calculated Columns"}, Nothing)
      NewNode.Tag = Nothing
      NewNode.StateImageIndex = 0
      '----------------------------------------------------------------
      ' 3. FOR EACH item in xQuery.Calculations (an object of class FileStructure)
      '    add a node below "Calculated Columns".
      '----------------------------------------------------------------
      For Each xCalculatedColumn As FileStructure In xQuery.Calculations
         Dim newWorldTreeNode As New Documents.WorldTreeNode
         newWorldTreeNode.NodeImageIndex = 16
         newWorldTreeNode.NodeAction = "AsDefined"
         newWorldTreeNode.NodeText = xCalculatedColumn.ActualColumnName
         ' The tag joins the calculation id and its SQL text with a fixed marker string, so the
         ' sort entry carries the expression itself along with the id.
         newWorldTreeNode.NodeTag = xCalculatedColumn.Id.ToString + "<TDx7570>" + xCalculatedColumn.Calculation
         Dim CalcNode As Dev.Nodes.TreeListNode = Nothing
         CalcNode = PickerDialog.WorldTree.AppendNode(New Object() {xCalculatedColumn.ActualColumnName}, NewNode)
         CalcNode.Tag = newWorldTreeNode.NodeTag
         ' Image index 16 is used for the node, and later for the sort entry, to mark it as a
         ' calculated column.
         CalcNode.StateImageIndex = 16
      Next
      '----------------------------------------------------------------
      ' 4. Display this new thing we just made to the user.
      '----------------------------------------------------------------
      PickerDialog.ShowDialog()
      '----------------------------------------------------------------
      ' 5. If the user clicks select:
      '----------------------------------------------------------------
      If (PickerDialog.Status) Then
         Dim SelectedItem As Dev.Nodes.TreeListNode = PickerDialog.SelectedNode
         If Not SelectedItem Is Nothing Then
            '----------------------------------------------------------------
            ' 5.1 Add the selected item to the Sorted Fields List. 
            ' This entails 5.1.1 putting the item in the SortsTree;
            ' and 5.1.2 putting it in the sorts collection on xQuery (xQuery.Sorts).
            '----------------------------------------------------------------
            ' 5.1.1 Put the item in the SortsTree.  
            '----------------------------------------------------------------
            Dim SortNode As Dev.Nodes.TreeListNode = AddSortTreeNodeFromWorldNode(SelectedItem, Nothing)
            '----------------------------------------------------------------
            ' 5.1.2 Put the item in the Sorts collection on xQuery (xQuery.Sorts).
            '----------------------------------------------------------------
            Dim xSortObject As New Documents.SortObject()
            ' Every new sort starts ascending and takes its text, tag and image from the picked
            ' node.
            xSortObject.NodeText = SelectedItem.Item(0)
            xSortObject.SortDirection = "ASC"
            xSortObject.NodeTag = SelectedItem.Tag
            xSortObject.NodeImageIndex = SelectedItem.StateImageIndex
            ' Ordinal is the new node's position among SortsTree's top-level nodes; appended at
            ' the root, it is the last index, for example 2 when two sorts already exist.
            xSortObject.Ordinal = SortsTree.Nodes.IndexOf(SortNode)
            xQuery.Sorts.Add(xSortObject)
         End If
      End If

   End Sub

   ''' <summary>
   ''' Appends a node to SortsTree under ParentNode, or at the root when ParentNode is Nothing. The
   ''' node shows the source text and "ASC" and copies the source Tag and image. The values parsed
   ''' from the source node are not used.
   ''' </summary>
   Private Function AddSortTreeNodeFromWorldNode(ByVal FromWorldNode As Dev.Nodes.TreeListNode, _
                                                 ByVal ParentNode As Dev.Nodes.TreeListNode) _
                                                 As Dev.Nodes.TreeListNode

      Dim FieldId As Integer
      Dim ColumnName As String = ""
      Dim TableAlias As String = ""
      Dim ColTag As String = ""
      Dim TS As FileStructure = Nothing

      Dim newNode As Dev.Nodes.TreeListNode = Nothing

      BrasaZa.Globals.ParseFieldIds(FromWorldNode, FieldId, TableAlias, ColumnName)

      newNode = SortsTree.AppendNode(New Object() {FromWorldNode.Item(0), "ASC"},
                                     ParentNode)
      newNode.Tag = FromWorldNode.Tag
      newNode.StateImageIndex = FromWorldNode.StateImageIndex

      ' The state image is also used as the normal and selected image, so the icon does not change
      ' when the node is selected.
      newNode.ImageIndex = FromWorldNode.StateImageIndex
      newNode.SelectImageIndex = FromWorldNode.StateImageIndex

      Return newNode
   End Function

   ''' <summary>
   ''' Removes the selected sort from the tree and then rebuilds the sort list; RebuildSortsArray
   ''' also runs when nothing was selected.
   ''' </summary>
   Private Sub btnRemoveSortedField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSortedField.Click
      Dim xSortObject As Documents.SortObject = Nothing
      Dim bFound As Boolean = False

      ' Remove the selected node from the sort tree.
      Dim CurrentNode As Dev.Nodes.TreeListNode = GetSelectedSortTreeNode()
      If Not CurrentNode Is Nothing Then
         SortsTree.Nodes.Remove(CurrentNode)
      End If

      ' Rebuild the Sort List
      RebuildSortsArray()
   End Sub


   ''' <summary>
   ''' Moves the selected sort up by giving it its previous sibling's index; with A, B, C and C
   ''' selected, C takes index 1 and the order becomes A, C, B. The first node has no previous
   ''' sibling and stays put.
   ''' </summary>
   Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
      Dim CurrentNode As Dev.Nodes.TreeListNode = GetSelectedSortTreeNode()
      If Not CurrentNode Is Nothing Then
         If Not CurrentNode.PrevNode Is Nothing Then
            SortsTree.SetNodeIndex(CurrentNode, SortsTree.GetNodeIndex(CurrentNode.PrevNode))
            SortsTree.Refresh()
            ' DoEvents lets the refreshed tree repaint before the sort list is rebuilt from it.
            Application.DoEvents()
         End If
      End If
      ' Rebuild the Sort List
      RebuildSortsArray()
   End Sub

   ''' <summary>
   ''' Moves the selected sort down by giving it its next sibling's index, so with A, B, C and A
   ''' selected the order becomes B, A, C. The last node stays put.
   ''' </summary>
   Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
      Dim CurrentNode As Dev.Nodes.TreeListNode = GetSelectedSortTreeNode()
      If Not CurrentNode Is Nothing Then
         If Not CurrentNode.NextNode Is Nothing Then
            SortsTree.SetNodeIndex(CurrentNode, SortsTree.GetNodeIndex(CurrentNode.NextNode))
            SortsTree.Refresh()
            Application.DoEvents()
         End If
      End If
      ' Rebuild the Sort List
      RebuildSortsArray()
   End Sub

#End Region

End Class
