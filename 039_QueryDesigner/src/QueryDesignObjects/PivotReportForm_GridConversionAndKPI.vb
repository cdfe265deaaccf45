' Converts the pivot grid's field layout to and from a flat description, and handles the form's
' grid-related toolbar, menu and keyboard commands. BuildFieldAttributesForOlapToGrid visits every
' view tab and records each tab's row, column, data and filter fields as a ConversionReport.
' ConvertGridToOlap replays such a description by reselecting each tab by its stored index and
' then setting caption, visibility, format and area. LoadRunModeCombo and
' repRunModesEdit_SelectedIndexChanged translate between run-mode labels and
' m_Report.QueryExecutionType. The KPI menu items all go through SetKPIGraphic, and
' grd_CustomFieldValueCells removes all-zero rows when the current view asks for it.
Imports PelreTo.Report
Imports BeldeTia
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Customization
Imports FPLibClassLib
Imports NorteVo
Imports NorteVo.bsMsgBox
Imports RSIUIControls
Imports QueryDesigner.Documents
Imports QueryDesigner.Documents.Data
Imports QueryDesigner.QueryDesignObjects.Grouping.CustomGroups

Namespace QueryDesignObjects

Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fields are recorded in area order (row, column, data, filter), each area sorted by key.
    ''' VisibleIndex runs across all four areas of one tab, so the visible fields of a tab are
    ''' numbered 0, 1, 2 and so on without gaps. SortedList.Add throws on a duplicate key, and the
    ''' method has no handler, so such an exception reaches the caller.
    ''' </summary>
    Public Function BuildFieldAttributesForOlapToGrid() As ConversionAttributes
        Dim pvt As PivotGridField = Nothing
        Dim attr As ConversionAttributes = Nothing
        Dim conv As ConversionField = Nothing
        Dim rpt As ConversionReport = Nothing
        Dim VisibleIndex As Integer = 0
        ' Offset added to a hidden field's AreaIndex so that hidden fields sort after visible
        ' ones. It is never reset, so the offset keeps growing across areas and tabs.
        Dim NonVisibleCounter As Integer = 1000

        attr = New ConversionAttributes

        ' grd.Fields is read right after the selection, so selecting the tab and pumping messages
        ' must come first for each report to capture that tab's layout.
        For Each tab As DevExpress.XtraTab.XtraTabPage In ViewTabs.TabPages
            ViewTabs.SelectedTabPage = tab
            System.Windows.Forms.Application.DoEvents()

            ' Numbering restarts for every tab, but NonVisibleCounter carries on.
            VisibleIndex = 0
            Dim list As SortedList = Nothing

            rpt = New ConversionReport
            ' ConvertGridToOlap later uses this position to reselect the same tab.
            rpt.TabIndex = ViewTabs.TabPages.IndexOf(tab)
            list = New SortedList

            For Each pvt In grd.Fields
                If pvt.Area = PivotArea.RowArea Then
                    conv = New ConversionField
                    conv.FieldName = pvt.FieldName
                    conv.Caption = pvt.Caption
                    conv.FormatString = pvt.CellFormat.FormatString
                    conv.FormatType = pvt.CellFormat.FormatType
                    conv.IsVisible = pvt.Visible

                    If pvt.Visible Then
                        list.Add(pvt.AreaIndex, conv)
                    Else
                        list.Add(pvt.AreaIndex + NonVisibleCounter, conv)
                    End If
                End If
                ' The counter advances for every field, matched or not. For example, a hidden
                ' field with AreaIndex 2 met while the counter is 1003 gets key 1005.
                NonVisibleCounter += 1
            Next

            ' SortedList.Values enumerates in ascending key order, so visible fields come first,
            ' in area order. For example, visible keys 0 and 1 plus hidden key 1005 give
            ' VisibleIndex 0 and 1, and the hidden field keeps no VisibleIndex.
            For Each conv In list.Values
                If conv.IsVisible Then
                    conv.VisibleIndex = VisibleIndex
                    VisibleIndex += 1
                End If
                rpt.Fields.Add(conv)
            Next

            list = New SortedList
            For Each pvt In grd.Fields
                If pvt.Area = PivotArea.ColumnArea Then
                    conv = New ConversionField
                    conv.FieldName = pvt.FieldName
                    conv.Caption = pvt.Caption
                    conv.FormatString = pvt.CellFormat.FormatString
                    conv.FormatType = pvt.CellFormat.FormatType
                    conv.IsVisible = pvt.Visible

                    If pvt.Visible Then
                        list.Add(pvt.AreaIndex, conv)
                    Else
                        list.Add(pvt.AreaIndex + NonVisibleCounter, conv)
                    End If
                End If
                NonVisibleCounter += 1
            Next

            For Each conv In list.Values
                If conv.IsVisible Then
                    conv.VisibleIndex = VisibleIndex
                    VisibleIndex += 1
                End If
                rpt.Fields.Add(conv)
            Next

            list = New SortedList
            For Each pvt In grd.Fields
                ' Data fields with a non-default SummaryDisplayType are left out of the
                ' description.
                If pvt.Area = PivotArea.DataArea AndAlso pvt.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.Default Then
                    conv = New ConversionField
                    conv.FieldName = pvt.FieldName
                    conv.Caption = pvt.Caption
                    conv.FormatString = pvt.CellFormat.FormatString
                    conv.FormatType = pvt.CellFormat.FormatType
                    conv.IsVisible = pvt.Visible

                    If pvt.Visible Then
                        list.Add(pvt.AreaIndex, conv)
                    Else
                        list.Add(pvt.AreaIndex + NonVisibleCounter, conv)
                    End If
                End If
                NonVisibleCounter += 1
            Next

            For Each conv In list.Values
                If conv.IsVisible Then
                    conv.VisibleIndex = VisibleIndex
                    VisibleIndex += 1
                End If
                rpt.Fields.Add(conv)
            Next

            list = New SortedList
            For Each pvt In grd.Fields
                ' Filter fields are always stored with IsVisible False, so the loop below never
                ' gives them a VisibleIndex. Their sort key still depends on the grid's Visible
                ' flag.
                If pvt.Area = PivotArea.FilterArea AndAlso pvt.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.Default Then
                    conv = New ConversionField
                    conv.FieldName = pvt.FieldName
                    conv.Caption = pvt.Caption
                    conv.FormatString = pvt.CellFormat.FormatString
                    conv.FormatType = pvt.CellFormat.FormatType
                    conv.IsVisible = False

                    If pvt.Visible Then
                        list.Add(pvt.AreaIndex, conv)
                    Else
                        list.Add(pvt.AreaIndex + NonVisibleCounter, conv)
                    End If
                End If
                NonVisibleCounter += 1
            Next

            For Each conv In list.Values
                If conv.IsVisible Then
                    conv.VisibleIndex = VisibleIndex
                    VisibleIndex += 1
                End If
                rpt.Fields.Add(conv)
            Next
            attr.Reports.Add(rpt)
        Next

        Return attr

    End Function

    ''' <summary>
    ''' Fields are matched by name, and names the grid lacks are skipped. Each report runs inside
    ''' its own Try, so an exception only abandons the rest of that tab, and EndUpdate still closes
    ''' the BeginUpdate. Visible fields are first parked in the filter area; the two loops after the
    ''' field pass then choose one row field and the data fields.
    ''' </summary>
    Public Sub ConvertGridToOlap(ByVal attr As ConversionAttributes)
        Dim pvt As PivotGridField = Nothing
        Dim conv As ConversionField = Nothing
        Dim usedFields As Hashtable = Nothing
        Dim VisibleIndex As Integer = 0

        Dim rpt As ConversionReport = Nothing

        Try
            Cursor = Cursors.WaitCursor

            For Each rpt In attr.Reports
                Try
                    grd.BeginUpdate()

                    ' Tracks names already applied in this report so that a repeated entry can be
                    ' detected.
                    usedFields = New Hashtable

                    ViewTabs.SelectedTabPageIndex = rpt.TabIndex
                    System.Windows.Forms.Application.DoEvents()


                    For Each conv In rpt.Fields
                        pvt = grd.Fields.Item(conv.FieldName)
                        ' A missing field is created only when the entry is visible and its name
                        ' starts with "bsFnX"; it starts in the filter area.
                        If pvt Is Nothing AndAlso conv.IsVisible AndAlso conv.FieldName.StartsWith("bsFnX") Then
                            pvt = grd.Fields.Add(conv.FieldName, PivotArea.FilterArea)
                        End If

                        If Not (pvt Is Nothing) Then
                            If usedFields.Item(conv.FieldName) Is Nothing Then
                                usedFields.Add(conv.FieldName, conv.FieldName)
                            Else
                                ' For a repeated name, the field stays visible if either the grid
                                ' field or this entry is visible, so a later hidden duplicate
                                ' cannot hide it.
                                If pvt.Visible Or conv.IsVisible Then
                                    conv.IsVisible = True
                                End If
                            End If

                            pvt.Caption = conv.Caption
                            pvt.Visible = conv.IsVisible

                            pvt.CellFormat.FormatType = conv.FormatType
                            ' Only Numeric and DateTime entries keep their format string; every
                            ' other type gets an empty string.
                            If conv.FormatType = DevExpress.Utils.FormatType.Numeric Or conv.FormatType = DevExpress.Utils.FormatType.DateTime Then
                                pvt.CellFormat.FormatString = conv.FormatString
                            Else
                                pvt.CellFormat.FormatString = ""
                            End If

                            ' Numeric fields are right-aligned. Other types keep whatever
                            ' alignment they already had.
                            If conv.FormatType = DevExpress.Utils.FormatType.Numeric Then
                                pvt.Appearance.Value.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                            End If

                            ' Every visible field is moved to the filter area, and the loops below
                            ' pull some of them out again.
                            If pvt.Visible Then
                                pvt.Area = PivotArea.FilterArea
                            End If
                        End If
                    Next

                    ' Exit For stops after the first visible field with FormatType None, in
                    ' grd.Fields order. That field may belong to any report, not only this one.
                    For Each pvt In grd.Fields
                        If pvt.CellFormat.FormatType = DevExpress.Utils.FormatType.None AndAlso pvt.Visible Then
                            pvt.Area = PivotArea.RowArea
                            Exit For
                        End If
                    Next

                    ' Every visible Numeric field, in any area, becomes a data field.
                    For Each pvt In grd.Fields
                        If pvt.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric AndAlso pvt.Visible Then
                            pvt.Area = PivotArea.DataArea
                        End If
                    Next

                Catch ex As Exception
                Finally
                    grd.EndUpdate()
                End Try
            Next

        Catch ex As Exception
            Cursor = Cursors.Default
        Finally
            ' rpt holds the last report reached, so that tab is left selected. rpt is Nothing when
            ' attr has no reports.
            If rpt IsNot Nothing Then
                ViewTabs.SelectedTabPageIndex = rpt.TabIndex
            End If
            System.Windows.Forms.Application.DoEvents()
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens the field list and places it relative to the primary screen. For example, on a 1920 by
    ''' 1080 screen the form sits at (1420, 580) and, being 400 by 400, ends 100 pixels short of the
    ''' right and bottom edges.
    ''' </summary>
    Private Sub btnExcelLikeCustomizationForm_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExcelLikeCustomizationForm.ItemClick
        Dim w As Integer
        Dim h As Integer
        Try
            w = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
            h = Screen.PrimaryScreen.Bounds.Height
            grd.FieldsCustomization()
            ' CustomizationForm is checked because it can be Nothing after FieldsCustomization; in
            ' that case placement is skipped.
            If Not grd.CustomizationForm Is Nothing Then
                grd.CustomizationForm.Location = New Point(w - 500, h - 500)
                grd.CustomizationForm.FormLayout = CustomizationFormLayout.BottomPanelOnly2by2
                grd.CustomizationForm.Size = New Size(400, 400)
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Any exception is swallowed, and EndUpdate in the Finally block still runs.
    ''' </summary>
    Private Sub btnRemoveFilters_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRemoveFilters.ItemClick
        Dim pvt As PivotGridField

        Try
            grd.OptionsFilterPopup.AllowFilterTypeChanging = False
            grd.BeginUpdate()
            For Each pvt In grd.Fields
                ' An empty excluded-values array means no value of that field is filtered out.
                pvt.FilterValues.ValuesExcluded = New Object() {}
            Next

            ' The cleared state is recorded while the grid is still inside BeginUpdate.
            CaptureCurrentFilters("btnRemoveFilters_ItemClick")
        Catch ex As Exception
        Finally
            grd.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Maps the combo text back to an execution type. Any other text, including an empty one, gives
    ''' EnterpriseWithCache, the same result as "Run &amp; Save Cube".
    ''' </summary>
    Private Sub repRunModesEdit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles repRunModesEdit.SelectedIndexChanged
        Dim sel As String = CType(sender, DevExpress.XtraEditors.ComboBoxEdit).Text
        If sel = "Run Direct" Then
            m_Report.QueryExecutionType = QueryDesigner.Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseLocal
        ElseIf sel = "Run via Web Service" Then
            m_Report.QueryExecutionType = QueryDesigner.Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseViaWebService
        ElseIf sel = "Run & Save Cube" Then
            m_Report.QueryExecutionType = QueryDesigner.Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseWithCache
        Else
            m_Report.QueryExecutionType = QueryDesigner.Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseWithCache
        End If

    End Sub

    ''' <summary>
    ''' Each label is added when RunModeOptions contains it as a substring, always in the same
    ''' order. "Run &amp; Save Cube" is added as a fallback so that the list is never empty.
    ''' </summary>
    Public Sub LoadRunModeCombo()
        repRunModesEdit.Items.Clear()

        If InStr(RunModeOptions, "Run Direct") > 0 Then
            repRunModesEdit.Items.Add("Run Direct")
        End If
        If InStr(RunModeOptions, "Run via Web Service") > 0 Then
            repRunModesEdit.Items.Add("Run via Web Service")
        End If
        If InStr(RunModeOptions, "Run & Save Cube") > 0 Then
            repRunModesEdit.Items.Add("Run & Save Cube")
        End If

        If repRunModesEdit.Items.Count = 0 Then
            repRunModesEdit.Items.Add("Run & Save Cube")
        End If

        ' The current execution type selects its own label only when that option is allowed;
        ' otherwise "Run & Save Cube" is chosen. For example, options "Run Direct, Run & Save
        ' Cube" with type EnterpriseViaWebService select "Run & Save Cube".
        Select Case m_Report.QueryExecutionType
            Case ValtaTecOlapReport.QueryExecutionTypes.EnterpriseWithCache
                cboRunModes.EditValue = "Run & Save Cube"
            Case ValtaTecOlapReport.QueryExecutionTypes.EnterpriseLocal
                If InStr(RunModeOptions, "Run Direct") > 0 Then
                    cboRunModes.EditValue = "Run Direct"
                Else
                    cboRunModes.EditValue = "Run & Save Cube"
                End If
            Case ValtaTecOlapReport.QueryExecutionTypes.EnterpriseViaWebService
                If InStr(RunModeOptions, "Run via Web Service") > 0 Then
                    cboRunModes.EditValue = "Run via Web Service"
                Else
                    cboRunModes.EditValue = "Run & Save Cube"
                End If
            Case Else
                cboRunModes.EditValue = "Run & Save Cube"
        End Select

    End Sub

    Private Sub btnCustomGrouping_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCustomGrouping.ItemClick
        Dim editor As GroupsEditor = Nothing
    End Sub


    Private Sub btnFilterLists_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFilterLists.ItemClick
    End Sub

    ''' <summary>
    ''' Shortcut keys act only when the focused cell has a data field. No modifier is checked, so a
    ''' plain C, D, L or R press triggers them. Any exception, including one from reading the
    ''' focused cell, is shown in an error box.
    ''' </summary>
    Private Sub grd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles grd.KeyDown
        Dim info As PivotCellEventArgs = Nothing
        Dim pvt As PivotGridField = Nothing
        Try
            info = grd.Cells.GetFocusedCellInfo()
            pvt = info.DataField
            If pvt IsNot Nothing Then
                If e.KeyCode = Keys.C Then
                    FormatFieldWithCommas()
                End If
                If e.KeyCode = Keys.D Then
                    FormatFieldToDollars()
                End If
                If e.KeyCode = Keys.L Then
                    pvt.Appearance.Value.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                End If
                If e.KeyCode = Keys.R Then
                    pvt.Appearance.Value.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Each KPI menu handler passes one PivotKPIGraphic value to SetKPIGraphic.
    ''' </summary>
    Private Sub mnuKPINone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPINone.Click
        SetKPIGraphic(PivotKPIGraphic.None)
    End Sub

    Private Sub mnuKPICylinders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPICylinders.Click
        SetKPIGraphic(PivotKPIGraphic.Cylinder)
    End Sub

    Private Sub mnuKPIFaces_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIFaces.Click
        SetKPIGraphic(PivotKPIGraphic.Faces)
    End Sub

    Private Sub mnuKPIGauges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIGauges.Click
        SetKPIGraphic(PivotKPIGraphic.Gauge)
    End Sub

    Private Sub mnuKPIRoadSigns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIRoadSigns.Click
        SetKPIGraphic(PivotKPIGraphic.RoadSigns)
    End Sub

    Private Sub mnuKPIShapes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIShapes.Click
        SetKPIGraphic(PivotKPIGraphic.Shapes)
    End Sub

    Private Sub mnuKPIStandardArrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIStandardArrows.Click
        SetKPIGraphic(PivotKPIGraphic.StandardArrow)
    End Sub

    Private Sub mnuKPIStatusArrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIStatusArrows.Click
        SetKPIGraphic(PivotKPIGraphic.StatusArrow)
    End Sub

    Private Sub mnuKPIThermometer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIThermometer.Click
        SetKPIGraphic(PivotKPIGraphic.Thermometer)
    End Sub

    Private Sub mnuKPITrafficLights_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPITrafficLights.Click
        SetKPIGraphic(PivotKPIGraphic.TrafficLights)
    End Sub

    Private Sub mnuKPIVarianceArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIVarianceArrow.Click
        SetKPIGraphic(PivotKPIGraphic.VarianceArrow)
    End Sub

    Private Sub mnuKPIReversedCylinders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIReversedCylinders.Click
        SetKPIGraphic(PivotKPIGraphic.ReversedCylinder)
    End Sub

    Private Sub mnuKPIReversedGauges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIReversedGauges.Click
        SetKPIGraphic(PivotKPIGraphic.ReversedGauge)
    End Sub

    Private Sub mnuKPIReversedThermometers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIReversedThermometers.Click
        SetKPIGraphic(PivotKPIGraphic.ReversedThermometer)
    End Sub

    Private Sub mnuKPIReversedStatusArrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKPIReversedStatusArrows.Click
        SetKPIGraphic(PivotKPIGraphic.ReversedStatusArrow)
    End Sub

    ''' <summary>
    ''' Applies the graphic to the data field of the focused cell. When that cell has no data field,
    ''' pvt is Nothing, and the resulting NullReferenceException is shown in an error box.
    ''' </summary>
    Private Sub SetKPIGraphic(ByVal kpi As PivotKPIGraphic)
        Dim info As PivotCellEventArgs = Nothing
        Dim pvt As PivotGridField = Nothing

        Try
            info = grd.Cells.GetFocusedCellInfo()
            pvt = info.DataField
            pvt.KPIGraphic = kpi
        Catch ex As Exception
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Only row headers are processed, because isColumn is False. Exceptions are swallowed, so a
    ''' failure leaves the cells as the grid produced them.
    ''' </summary>
    Private Sub grd_CustomFieldValueCells(ByVal sender As Object, ByVal e As PivotCustomFieldValueCellsEventArgs) Handles grd.CustomFieldValueCells
        Try
            If m_CurrentViewObject IsNot Nothing AndAlso m_CurrentViewObject.HideEmptyRows Then
                HideEmptyValues(False, e)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Walks backward so that removing a cell does not shift the indexes still to be visited. Only
    ''' innermost-level cells, where EndLevel equals the last level, are tested, using the last data
    ''' index they span (MaxIndex).
    ''' </summary>
    Private Sub HideEmptyValues(ByVal isColumn As Boolean, ByVal e As PivotCustomFieldValueCellsEventArgs)
        For i As Integer = e.GetCellCount(isColumn) - 1 To 0 Step -1
            Dim cell As FieldValueCell = e.GetCell(isColumn, i)
            If cell Is Nothing Then
                Continue For
            End If
            If cell.EndLevel = e.GetLevelCount(isColumn) - 1 AndAlso IsValueEmpty(isColumn, cell.MaxIndex, e) Then
                e.Remove(cell)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Dispatches to the column or row test with the same index.
    ''' </summary>
    Private Function IsValueEmpty(ByVal isColumn As Boolean, ByVal valueIndex As Integer, ByVal e As PivotCustomFieldValueCellsEventArgs) As Boolean
        If isColumn Then
            Return IsColumnEmpty(valueIndex, e)
        End If
        Return IsRowEmpty(valueIndex, e)
    End Function

    ''' <summary>
    ''' A row counts as empty when every cell value converts to 0, and Convert.ToDecimal turns
    ''' Nothing into 0. For example, values {0, Nothing, 0} return True, while {0, 5} returns False
    ''' at column 1. A non-numeric value throws, and grd_CustomFieldValueCells swallows that
    ''' exception.
    ''' </summary>
    Private Function IsRowEmpty(ByVal rowIndex As Integer, ByVal e As PivotCustomFieldValueCellsEventArgs) As Boolean
        For i As Integer = 0 To e.ColumnCount - 1
            Dim val As Decimal = Convert.ToDecimal(e.GetCellValue(i, rowIndex))
            If val <> 0 Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Same test down one column: the column counts as empty when every row's value converts to 0.
    ''' </summary>
    Private Function IsColumnEmpty(ByVal columnIndex As Integer, ByVal e As PivotCustomFieldValueCellsEventArgs) As Boolean
        For i As Integer = 0 To e.RowCount - 1
            Dim val As Decimal = Convert.ToDecimal(e.GetCellValue(columnIndex, i))
            If val <> 0 Then
                Return False
            End If
        Next
        Return True
    End Function

End Class
End Namespace
