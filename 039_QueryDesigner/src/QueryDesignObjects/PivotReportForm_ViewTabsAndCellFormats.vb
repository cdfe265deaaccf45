' Handles switching between a pivot report's view tabs, drill-down on double-clicked cells, saving
' and restoring per-view data-level sorts, and toolbar formatting of the focused data field. On a
' tab change, the outgoing page's layout is saved before the incoming page's layout, highlights,
' sorts, collapsed state and global filters are loaded. Each stage's timing is appended to
' m_LastLoadOverview. Sorts round-trip through BlueSkyOlapSortedFields: they are read off row-area
' fields into the view, and written back after the grid's existing sorts and hidden sort fields
' are cleared. The formatting actions rebuild the field's format string from its detected
' decimals, grouping and currency sign.
Imports System.Collections.Generic
Imports System.Data

Imports System.Security.Permissions

Imports NorteVo
Imports DataControls
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraTab
Imports QueryDesigner.Documents
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPrinting

Imports DevExpress.XtraWizard
Imports DevExpress.XtraLayout
Imports VIS.Core.Utility

Namespace QueryDesignObjects


Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Member Variables"

#End Region

#Region "Tab Control Functions"
    ''' <summary>
    ''' Runs on every tab change unless m_IsLoading is set. SW2 times each stage and is reset
    ''' between stages. sw3 times the whole handler for the status bar message built in Finally.
    ''' </summary>
    Private Sub ViewTabs_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles ViewTabs.SelectedPageChanged
        Dim rptView As QueryDesigner.Documents.BlueSkyOlapReportView = Nothing
        Dim sMsg As String = ""
        Dim exMsg As String = ""
        Dim SW2 As New Stopwatch
        Dim sw3 As New Stopwatch
        Dim lastSW2Load As String = ""
        Dim crlf As String = ControlChars.CrLf

        ' Cleared first so the overview describes only this switch.
        m_LastLoadOverview = ""

        If m_IsLoading = True Then Exit Sub

        If e Is Nothing Then Exit Sub

        Try
            sw3.Start()

            ' When a whole workbook is loading, the cursor and status bar are left alone here, and
            ' Finally skips its status update for the same reason.
            If m_InLoadingWorkbook = False Then Me.Cursor = Cursors.WaitCursor

            ' Saving before loading keeps the previous view's settings in that view and out of the
            ' new one; PrevPage is Nothing on the first selection.
            If e.PrevPage IsNot Nothing Then
                m_LastLoadOverview += "Entering Save View Layout" & crlf
                SaveViewLayout(e.PrevPage)
            End If

            If e.Page IsNot Nothing Then
                m_LastLoadOverview += "Entering Load View Layout" & crlf
                ' Views are identified by the tab caption, so the caption must match the view's
                ' name in m_Report.Views.
                LoadViewLayout(e.Page.Text)

                SW2.Start()
                Try
                    ' A failure loading highlights is swallowed so sorts, collapsed state and
                    ' filters still load.
                    m_Report.ExceptionHighlights.LoadHighlights(grd, e.Page.Text)
                Catch ex As Exception
                End Try

                SW2.Stop()
                m_LastLoadOverview += "Loading exception highlights: " & SW2.ElapsedMilliseconds.ToString() & " ms" & crlf
                ' Stopwatch.Start after Stop resumes the running total, so without Reset the sort
                ' timing would include the highlight time.
                SW2.Reset()

                SW2.Start()

                ' When no view is found for the caption, sorts, collapsed state and chart lock are
                ' left unchanged.
                rptView = m_Report.Views.ItemData(e.Page.Text)
                m_CurrentView = GetCurrentViewName()

                If rptView IsNot Nothing Then
                    ' The saved sorts are applied before the collapsed state is restored from the
                    ' view's stream.
                    SetPreCreatedDataLevelSort(rptView.SortedFields)
                    SetPreCreatedCustomSorts(rptView, True)
                    Try
                        grd.LoadCollapsedStateFromStream(rptView.ViewCollapsedStateMemoryStream)
                        ' DoEvents pumps pending window messages before the chart is relocked.
                        Application.DoEvents()
                    Catch ex As Exception
                        'sometimes the dds are recreated
                    End Try
                    Me.RelockTheChartIfLocked()
                End If

                SW2.Stop()
                m_LastLoadOverview += "Loading sorts: " & SW2.ElapsedMilliseconds.ToString() & " ms" & crlf
                SW2.Reset()

                Try
                    ' Global filters are reapplied only when the report enables them; the argument
                    ' names the caller and any error is ignored.
                    If m_Report.GlobalFiltersEnabled = True Then
                        Me.SetCurrentFilters("SelectedPageChanged")
                    End If
                Catch ex As Exception

                End Try

                FireWorkbookInfoEvent()
                m_LastLoadOverview += "Completed" & crlf

            End If

        Catch ex As Exception
            ' The wait cursor is dropped before the message box so the dialog is not shown under
            ' it.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            If sw3 IsNot Nothing Then
                sw3.Stop()
                ' Example: "Total report load time: 250 ms (Record count: 1200)"; the record count
                ' is added only when dataset results exist.
                exMsg = "Total report load time: " & sw3.ElapsedMilliseconds.ToString() & " ms "
                If m_Report IsNot Nothing AndAlso m_Report.DatasetResults IsNot Nothing Then
                    exMsg += "(Record count: " & m_Report.DatasetResults.Rows.Count.ToString & ")"
                End If
                sw3.Reset()
            End If


            If m_InLoadingWorkbook = False Then
                Me.Cursor = Cursors.Default

                ' Kept so the last load result can be shown again after other status messages.
                m_LastLoadStatusMsg = exMsg

                'default to showing the last result
                UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Selects the first tab whose caption equals RptName exactly. Setting SelectedTabPage raises
    ''' SelectedPageChanged, which does the save and load work. With no match the selection stays,
    ''' and any exception is ignored.
    ''' </summary>
    Public Sub SwitchToReport(ByVal RptName As String)
        Try
            Dim rptTabPg As DevExpress.XtraTab.XtraTabPage
            For Each rptTabPg In ViewTabs.TabPages
                If rptTabPg.Text = RptName Then
                    ViewTabs.SelectedTabPage = rptTabPg
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Drilldown Related Functions"
    ''' <summary>
    ''' A double-click on a cell of an unbound (calculated) data field opens its definition for
    ''' editing. Any other data field shows the cell's underlying records.
    ''' </summary>
    Private Sub grd_CellDoubleClick(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCellEventArgs) Handles grd.CellDoubleClick
        Dim fld As PivotGridField = Nothing
        Dim sUnboundExpr As String

        fld = e.DataField

        sUnboundExpr = fld.UnboundFieldName
        ' Nothing is turned into an empty string so Trim below cannot fail.
        If (sUnboundExpr Is Nothing) Then
            sUnboundExpr = ""
        End If

        If sUnboundExpr.Trim() <> "" Then
            EditExistingFunction(fld) 'lets you edit the definition
        Else
            'drill down 
            ShowDrilldown(e.CreateDrillDownDataSource)
        End If

    End Sub
    ''' <summary>
    ''' Shows the drill-down records in a modal preview dialog, passing the row count along with the
    ''' source, and disposes the dialog once it closes.
    ''' </summary>
    Private Sub ShowDrilldown(ByVal ds As PivotDrillDownDataSource)
        Dim dlg As BrasaZa.PreviewDataForm

        dlg = New BrasaZa.PreviewDataForm()
        dlg.SetDataSource(ds, ds.RowCount)
        dlg.SetTitle("Drill in...")
        dlg.ShowDialog()
        dlg.Dispose()
        dlg = Nothing

    End Sub
#End Region

#Region "Cross Tab Specific"
    ''' <summary>
    ''' Replaces grid column headers that show a pivot field's FieldName with that field's Caption.
    ''' Example: a column headed "cust_id" for a field captioned "Customer" becomes "Customer". A
    ''' null or blank caption leaves the header as is, and only the first matching column per field
    ''' is renamed.
    ''' </summary>
    Private Sub grid_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs)
        Dim Grid As DataGridView = CType(sender, DataGridView)

        Dim f As PivotGridField
        Dim col As System.Windows.Forms.DataGridViewColumn
        Try
            For Each f In grd.Fields
                For Each col In Grid.Columns
                    If col.HeaderText = f.FieldName Then
                        If f.Caption Is Nothing Then
                        ElseIf f.Caption.Trim() <> "" Then
                            col.HeaderText = f.Caption
                        End If
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            'ignore
        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the grid's sort-by-summary settings from a view's saved list. Each entry names the
    ''' field to sort by, the row field it applies to, a direction and optional conditions. An entry
    ''' is applied only when its target is currently in the row area.
    ''' </summary>
    Private Sub SetPreCreatedDataLevelSort(ByVal SortedFields As QueryDesigner.Documents.BlueSkyOlapSortedFields)
        'all functions of this are contained in just one field. maybe later its worth it to make it 
        'an emtier list as this applies to multiple fields. But for now maybe save present for presets

        Dim TempField As PivotGridField = Nothing
        Dim SortByField As PivotGridField
        Dim FieldAppliedToField As PivotGridField = Nothing
        Dim iCtr As Integer = -1
        Dim ConditionField As PivotGridField = Nothing
        Dim SortBySummaryFieldName As String
        Dim sw As String
        Dim sOrder As PivotSortOrder
        Dim FieldCondition As DevExpress.XtraPivotGrid.PivotGridFieldSortCondition
        Dim SortedField As QueryDesigner.Documents.BlueSkyOlapSortedField
        Dim rpv As QueryDesigner.Documents.BlueSkyOlapReportView = Nothing
        Dim FieldToBeSortedBy As DevExpress.XtraPivotGrid.PivotGridField

        Try
            ' BeginUpdate is paired with EndUpdate in Finally, so the grid resumes drawing even
            ' after an error.
            grd.BeginUpdate()

            ' Existing sorts and hidden sort fields are removed first so the previous view's sorts
            ' do not linger.
            ClearDataLevelSorts()
            Me.Cursor = Cursors.WaitCursor

            If SortedFields IsNot Nothing AndAlso SortedFields.SortCount > 0 Then
                For Each SortedField In SortedFields
                    ' Reset per entry so a match from the previous entry cannot carry over.
                    TempField = Nothing
                    FieldAppliedToField = Nothing
                    For Each SortByField In grd.Fields
                        If SortByField.FieldName = SortedField.SortField Then
                            TempField = SortByField
                            Exit For
                        End If
                    Next

                    ' This loop has no Exit For, so if several row fields share the name the last
                    ' one wins.
                    For Each SortByField In grd.Fields
                        If SortByField.Area = PivotArea.RowArea Then
                            If SortByField.FieldName = SortedField.SortFieldAppliedTo Then
                                FieldAppliedToField = SortByField
                            End If
                        End If
                    Next

                    If FieldAppliedToField IsNot Nothing Then
                        ' Compared upper-cased. Example: "ascending" becomes Ascending, while
                        ' "asc", an empty string or any other text falls to Descending.
                        sw = SortedField.Direction.ToUpper
                        Select Case sw
                            Case "ASCENDING"
                                sOrder = PivotSortOrder.Ascending
                            Case "DESCENDING"
                                sOrder = PivotSortOrder.Descending
                            Case Else
                                sOrder = PivotSortOrder.Descending
                        End Select

                        ' TempField is Nothing when the sort-by field is not in the grid, which
                        ' leaves the target with no summary field while its order is still set.
                        FieldAppliedToField.SortBySummaryInfo.Field = TempField
                        FieldAppliedToField.SortOrder = sOrder
                        ' Cleared before adding so conditions from an earlier load do not pile up.
                        FieldAppliedToField.SortBySummaryInfo.Conditions.Clear()

                        For Each SortCondFieldDefinition As SortCondition In SortedField.SortConditions
                            ConditionField = Nothing
                            For Each SortByField In grd.Fields
                                If SortByField.FieldName = SortCondFieldDefinition.FieldName Then
                                    ConditionField = SortByField
                                    Exit For
                                End If
                            Next
                            If Not ConditionField Is Nothing Then
                                ' Conditions naming a field no longer in the grid are dropped
                                ' silently.
                                FieldAppliedToField.SortBySummaryInfo.Conditions.Add(New PivotGridFieldSortCondition(ConditionField, SortCondFieldDefinition.Value))
                            End If
                        Next

                    End If
                Next
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            grd.EndUpdate()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Works in two passes. First it removes sort-by-summary settings from every field. Then it
    ''' deletes hidden helper fields named "bsFnXHiddenSort_&lt;selected tab caption&gt;_…" from the
    ''' grid and from the report's functions. Errors are swallowed, so a failure midway leaves a
    ''' partial clear.
    ''' </summary>
    Private Sub ClearDataLevelSorts()
        Dim sData As System.Collections.ArrayList
        Dim sCntr As Integer = 0
        Dim sField As PivotGridField
        Dim SortFieldIndex As PivotFieldIndexes
        Dim rpv As QueryDesigner.Documents.BlueSkyOlapReportView = Nothing

        Try
            For Each sField In grd.Fields
                If Not sField.SortBySummaryInfo Is Nothing Then
                    sField.SortBySummaryInfo.Field = Nothing
                    sField.SortBySummaryInfo.FieldName = ""
                    If Not sField.SortBySummaryInfo.Conditions Is Nothing Then sField.SortBySummaryInfo.Conditions.Clear()
                End If
            Next

            sData = New System.Collections.ArrayList

            For Each sField In grd.Fields
                ' During a tab change the selected page is already the new one, so only that
                ' view's hidden sort fields match.
                If sField.FieldName.StartsWith("bsFnXHiddenSort_" & Me.ViewTabs.SelectedTabPage.Text & "_") Then
                    SortFieldIndex = New PivotFieldIndexes
                    SortFieldIndex.FieldName = sField.FieldName
                    SortFieldIndex.FieldIndex = sCntr
                    sData.Add(SortFieldIndex)
                End If
                ' Counts every field, not just matches, so FieldIndex is the field's position in
                ' grd.Fields.
                sCntr += 1
            Next

            sCntr = 0
            SortFieldIndex = Nothing
            'remove from the highest index down so the remaining indexes stay valid
            sData.Reverse()
            ' Example: matches at positions 3 and 7 are removed as 7 then 3; removing 3 first
            ' would shift the old 7 to 6.
            For Each SortFieldIndex In sData
                'remove the column
                grd.Fields.RemoveAt(SortFieldIndex.FieldIndex)
                ' Removing the function by name as well keeps it from coming back with the
                ' report's other functions.
                m_Report.Functions.Remove(SortFieldIndex.FieldName)
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Captures the sort-by-summary settings of every row-area field into a new list, the reverse
    ''' of SetPreCreatedDataLevelSort. Fields without a summary field are skipped. The view receives
    ''' a clone, so later edits to this list do not reach it. When v is Nothing, the captured sorts
    ''' are discarded.
    ''' </summary>
    Private Sub UpdateSortValues(ByRef v As QueryDesigner.Documents.BlueSkyOlapReportView)
        Dim SortField As DevExpress.XtraPivotGrid.PivotGridField
        Dim ssc As QueryDesigner.Documents.SortCondition
        Dim pff As DevExpress.XtraPivotGrid.PivotGridFieldSortCondition
        Dim SortedFields As New QueryDesigner.Documents.BlueSkyOlapSortedFields
        Dim sf As BlueSkyOlapSortedField = Nothing

        For Each SortField In grd.Fields
            If SortField.Area = PivotArea.RowArea Then
                If Not SortField.SortBySummaryInfo Is Nothing Then
                    If Not SortField.SortBySummaryInfo.Field Is Nothing Then
                        sf = New BlueSkyOlapSortedField
                        sf.SortField = SortField.SortBySummaryInfo.Field.FieldName
                        sf.SortFieldAppliedTo = SortField.FieldName
                        ' Stored as the enum name ("Ascending" or "Descending"), which the loader
                        ' matches after upper-casing.
                        sf.Direction = SortField.SortOrder.ToString
                        sf.SortConditions.Clear()
                        For Each pff In SortField.SortBySummaryInfo.Conditions
                            ' Each condition is saved as the condition field's name plus its
                            ' value, and restored later by looking the name up in grd.Fields.
                            ssc = New QueryDesigner.Documents.SortCondition(pff.Field.FieldName, pff.Value)
                            sf.SortConditions.Add(ssc)
                        Next
                        SortedFields.Add(sf)
                    End If
                End If
            End If
        Next

        If Not v Is Nothing Then
            v.SortedFields = SortedFields.Clone
        End If
    End Sub

#End Region

#Region "Formatting of grid cells"
    Private Sub bbFormat_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbFormat.ItemClick
        ' Both menu items open the same dialog and differ only in the argument passed.
        ShowFormatDialog(0)
    End Sub
    Private Sub bbExceptionHighlighting_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbExceptionHighlighting.ItemClick
        ShowFormatDialog(1)
    End Sub
    Private Sub btnBestFitColumns_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBestFitColumns.ItemClick
        grd.BestFit()
    End Sub
    Private Sub btnDollars_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDollars.ItemClick
        FormatFieldToDollars()
    End Sub
    Private Sub btnCommas_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCommas.ItemClick
        FormatFieldWithCommas()
    End Sub
    Private Sub btnAddDecimals_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddDecimals.ItemClick
        ' Both buttons step the focused data field's format by one decimal place.
        AddDecimals(1)
    End Sub
    Private Sub btnSubtractDecimals_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSubtractDecimals.ItemClick
        SubtractDecimals(1)
    End Sub
    ''' <summary>
    ''' Gives the focused cell's data field a dollar format, keeping the decimal count GuessDecimals
    ''' reports and whether the old format grouped digits. A euro sign in the old format is replaced
    ''' by "$". A field with no format string is left unchanged.
    ''' </summary>
    Private Sub FormatFieldToDollars()
        Dim Decimals As Integer = 0
        Dim PivForField As PivotGridField = Nothing
        Dim pcell As PivotCellEventArgs

        Try
            pcell = grd.Cells.GetFocusedCellInfo
            PivForField = pcell.DataField
            If Not PivForField Is Nothing Then
                If Not PivForField.CellFormat Is Nothing Then
                    If Not PivForField.CellFormat.FormatString Is Nothing Then
                        Decimals = GuessDecimals(PivForField.CellFormat.FormatString)
                        ' The format type is forced to Numeric so the new pattern is applied as a
                        ' number format.
                        PivForField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        ' A comma in the old format picks the grouped pattern; without one the
                        ' ungrouped "$##########0" pattern is used.
                        If PivForField.CellFormat.FormatString.Contains(",") = True Then
                            PivForField.CellFormat.FormatString = "$##,###,###,##0" & BuildDecimals(Decimals)
                        Else
                            PivForField.CellFormat.FormatString = "$##########0" & BuildDecimals(Decimals)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'column totals for instance dont have a PivotGridField
        End Try
    End Sub
    ''' <summary>
    ''' Adds digit grouping only to formats without a comma; a format that already has one is left
    ''' untouched. The decimal count is kept, and so is the currency sign.
    ''' </summary>
    Private Sub FormatFieldWithCommas()
        Dim Decimals As Integer = 0
        Dim PivForField As PivotGridField = Nothing
        Dim pcell As PivotCellEventArgs
        Dim DollarSign As String = ""

        Try
            pcell = grd.Cells.GetFocusedCellInfo
            PivForField = pcell.DataField
            If Not PivForField Is Nothing Then
                If Not PivForField.CellFormat Is Nothing Then
                    If Not PivForField.CellFormat.FormatString Is Nothing Then
                        If PivForField.CellFormat.FormatString.Contains(",") = False Then
                            Decimals = GuessDecimals(PivForField.CellFormat.FormatString)
                            PivForField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            If PivForField.CellFormat.FormatString.Contains("$") = True Then
                                DollarSign = "$"
                            End If
                            ' Checked after "$", so a format containing both signs ends up with
                            ' the euro sign.
                            If PivForField.CellFormat.FormatString.Contains("€") = True Then
                                DollarSign = "€"
                            End If
                            Select Case DollarSign
                                Case "$"
                                    PivForField.CellFormat.FormatString = "$##,###,###,##0" & BuildDecimals(Decimals)
                                Case "€"
                                    PivForField.CellFormat.FormatString = "€##,###,###,##0" & BuildDecimals(Decimals)
                                Case Else
                                    ' Example: with no currency sign the result is
                                    ' "##,###,###,##0" plus BuildDecimals of the detected decimal
                                    ' count.
                                    PivForField.CellFormat.FormatString = "##,###,###,##0" & BuildDecimals(Decimals)
                            End Select

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'column totals for instance dont have a PivotGridField
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the focused field's format with NumToAdd more decimals than GuessDecimals reports.
    ''' Currency sign and grouping are kept, with the euro sign again winning over "$". Example: a
    ''' grouped dollar format reporting 2 decimals, with NumToAdd 1, becomes "$##,###,###,##0" &amp;
    ''' BuildDecimals(3).
    ''' </summary>
    Private Sub AddDecimals(ByVal NumToAdd As Integer)
        Dim Decimals As Integer = 0
        Dim PivForField As PivotGridField = Nothing
        Dim pcell As PivotCellEventArgs
        Dim DollarSign As String = ""
        Dim FieldHasCommas As Boolean = True

        Try
            pcell = grd.Cells.GetFocusedCellInfo
            PivForField = pcell.DataField

            If Not PivForField Is Nothing Then
                If Not PivForField.CellFormat Is Nothing Then
                    If Not PivForField.CellFormat.FormatString Is Nothing Then
                        Decimals = GuessDecimals(PivForField.CellFormat.FormatString)
                        PivForField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        ' The True initial value of FieldHasCommas is always overwritten here, so
                        ' grouping follows the current format.
                        If PivForField.CellFormat.FormatString.Contains(",") = True Then
                            FieldHasCommas = True
                        Else
                            FieldHasCommas = False
                        End If
                        If PivForField.CellFormat.FormatString.Contains("$") = True Then
                            DollarSign = "$"
                        End If
                        If PivForField.CellFormat.FormatString.Contains("€") = True Then
                            DollarSign = "€"
                        End If
                        Select Case DollarSign
                            Case "$"
                                If FieldHasCommas Then
                                    PivForField.CellFormat.FormatString = "$##,###,###,##0" & BuildDecimals(Decimals + NumToAdd)
                                Else
                                    PivForField.CellFormat.FormatString = "$##########0" & BuildDecimals(Decimals + NumToAdd)
                                End If
                            Case "€"
                                If FieldHasCommas Then
                                    PivForField.CellFormat.FormatString = "€##,###,###,##0" & BuildDecimals(Decimals + NumToAdd)
                                Else
                                    PivForField.CellFormat.FormatString = "€##########0" & BuildDecimals(Decimals + NumToAdd)
                                End If
                            Case Else
                                If FieldHasCommas Then
                                    PivForField.CellFormat.FormatString = "##,###,###,##0" & BuildDecimals(Decimals + NumToAdd)
                                Else
                                    PivForField.CellFormat.FormatString = "##########0" & BuildDecimals(Decimals + NumToAdd)
                                End If
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            'column totals for instance dont have a PivotGridField
        End Try
    End Sub
#End Region


End Class
End Namespace
