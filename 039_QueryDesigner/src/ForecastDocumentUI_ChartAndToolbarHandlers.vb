' Manages the chart that sits above the pivot grid and handles the pivot toolbar buttons. The
' chart is either bound live to the grid (UnlockChart) or bound to a snapshot list of records
' stored on the report view (LockChart). ShowChart picks between the two from the view's
' cChartLockChart flag, and HideChart and TurnOffChart collapse the chart again. Most toolbar
' handlers change one grid option and set Def.IsDirty so the definition is treated as changed.
' Paired buttons (totals near/far, data items in row/column area) keep each other in the opposite
' state.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraVerticalGrid
Imports System.IO
Imports NorteVo

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Grids "

    ''' <summary>
    ''' Binds the chart straight to the pivot grid, so the chart follows later grid changes.
    ''' Existing series are removed, and series come from the template using the "Series",
    ''' "Arguments" and "Values" members with a qualitative argument scale. Any error is swallowed
    ''' and the chart is left as far as it got.
    ''' </summary>
    Private Sub UnlockChart()
        Try

            Chart.Series.Clear()

            ' The source is cleared first and only assigned again at the end, so the template is
            ' fully set up before the grid's data reaches the chart.
            Chart.DataSource = Nothing
            Chart.SeriesDataMember = "Series"
            Chart.SeriesTemplate.ArgumentDataMember = "Arguments"
            Chart.SeriesTemplate.ArgumentScaleType = ScaleType.Qualitative
            Chart.SeriesTemplate.ValueDataMembers.AddRange(New String() {"Values"})
            ' Only an XYDiagram has an X axis, so the type check keeps the TryCast results from
            ' being Nothing when the title is cleared and hidden.
            If Chart.Diagram IsNot Nothing AndAlso TypeOf (Chart.Diagram) Is XYDiagram Then
                If TryCast(Chart.Diagram, XYDiagram).AxisX IsNot Nothing Then
                    TryCast(Chart.Diagram, XYDiagram).AxisX.Title.Text = ""
                    TryCast(Chart.Diagram, XYDiagram).AxisX.Title.Visible = False
                End If
            End If
            Chart.SeriesTemplate.Label.ResolveOverlappingMode = ResolveOverlappingMode.JustifyAroundPoint
            Chart.SeriesTemplate.Label.ResolveOverlappingMinIndent = 5

            ' The pivot grid itself is the data source, so the chart reads the grid's current
            ' cells rather than a copy.
            Chart.DataSource = grd
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Leaves the chart with no data. ShowChart uses this before UpdateChart on the unlocked path,
    ''' and HideChart uses it when the panel is hidden.
    ''' </summary>
    Private Sub UnHookTheChartFromPivotGrid()
        Chart.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Freezes the chart on a snapshot of the grid held on the view (v.cachedData) and rebinds the
    ''' chart to that list. The snapshot is rebuilt only when Update is True or forced below.
    ''' Otherwise the existing cached list is reused. Nothing happens when v is Nothing.
    ''' </summary>
    Private Sub LockChart(ByVal v As Documents.BlueSkyOlapReportView, ByVal Update As Boolean, ByVal CalledFrom As String)
        Try
            Dim i As Integer
            If v IsNot Nothing Then

                ' A cached selection of exactly one cell forces a rebuild. For example, 1 cached
                ' point gives upper bound 0, so the data is refreshed. 3 cached points give upper
                ' bound 2, so the old snapshot is kept.
                If Update = False AndAlso v.cachedSelectedCells IsNot Nothing AndAlso v.cachedSelectedCells.GetUpperBound(0) = 0 Then
                    Update = True
                End If
                If Update = True Then
                    v.cachedData = Nothing
                    v.cachedData = New List(Of Object)

                    Dim s As Object
                    Dim l As System.Collections.IList = grd
                    ' The grid's ITypedList supplies the row properties, and their position
                    ' matters. Index 2 becomes the Decimal value, index 1 is the second Record
                    ' argument and index 0 is the third.
                    Dim pdc As System.ComponentModel.PropertyDescriptorCollection = CType(grd, System.ComponentModel.ITypedList).GetItemProperties(Nothing)
                    Dim r As QueryDesignObjects.Record
                    Dim x1, x2, x3 As Object
                    For i = 0 To l.Count - 1
                        s = l.Item(i)
                        x1 = pdc(0).GetValue(s)
                        x2 = pdc(1).GetValue(s)
                        x3 = pdc(2).GetValue(s)
                        ' DBNull is turned into Nothing so Record never receives DBNull. A missing
                        ' value becomes 0. For example, x3 = DBNull gives value 0, and x3 = "12.5"
                        ' gives 12.5D.
                        If IsDBNull(x3) Then x3 = Nothing
                        If IsDBNull(x2) Then x2 = Nothing
                        If IsDBNull(x1) Then x1 = Nothing
                        r = New QueryDesignObjects.Record(IIf(x3 Is Nothing, 0, Convert.ToDecimal(x3)), x2, x1)
                        v.cachedData.Add(r)
                    Next i
                    ' The selection is stored with the data so the one-cell check above can
                    ' compare against it on the next call.
                    v.cachedSelectedCells = GetCellSelection()
                End If

                ' The chart is bound to the cached list rather than to grd, so later grid edits do
                ' not reach the chart until the snapshot is rebuilt.
                Chart.DataSource = v.cachedData
                Chart.SeriesDataMember = "Series"
                Chart.SeriesTemplate.ArgumentDataMember = "Arguments"
                Chart.SeriesTemplate.ValueDataMembers.AddRange(New String() {"Values"})
                Chart.SeriesTemplate.Label.ResolveOverlappingMode = ResolveOverlappingMode.JustifyAroundPoint
                Chart.SeriesTemplate.Label.ResolveOverlappingMinIndent = 5
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the chart panel at 30% of the form height and sets the chart height from the view's
    ''' cChartHeight. It then either locks the chart to a snapshot or rebinds it through
    ''' UpdateChart. The toggle button is switched to its hide image. Errors, including a Nothing
    ''' view, end the method silently.
    ''' </summary>
    Private Sub ShowChart(ByVal v As Documents.BlueSkyOlapReportView, ByVal Update As Boolean, ByVal CalledFrom As String)
        Try

            SplitterControl1.Enabled = True
            ' The Double result is converted to the Integer height. For example, a 900-pixel form
            ' gives a 270-pixel panel.
            pnlTop.Height = Me.Height * 0.3
            pnlTop.Visible = True
            Chart.Height = v.cChartHeight
            btnHideChart.ImageIndex = HideChartImage
            If v.cChartLockChart Then
                LockChart(v, Update, CalledFrom)
            Else
                UnHookTheChartFromPivotGrid()
                UpdateChart()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hides the chart panel, disables the splitter, detaches the chart data and switches the
    ''' toggle button to its show image. The parameters do not affect the result.
    ''' </summary>
    Private Sub HideChart(ByVal v As Documents.BlueSkyOlapReportView, ByVal Update As Boolean, ByVal CalledFrom As String)
        Try

            pnlTop.Visible = False
            SplitterControl1.Enabled = False
            UnHookTheChartFromPivotGrid()
            btnHideChart.ImageIndex = ShowChartImage
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stores HideChart = True on the first view of the definition when it exists, so the setting
    ''' persists with the definition. It then collapses the chart to zero height and disables the
    ''' splitter. Unlike HideChart, it leaves pnlTop visible and the chart's data source unchanged.
    ''' </summary>
    Public Sub TurnOffChart()

        Try
            If Def IsNot Nothing AndAlso Def.Views IsNot Nothing AndAlso Def.Views(0) IsNot Nothing Then
                Def.Views(0).HideChart = True
            End If
            Chart.Height = 0
            SplitterControl1.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Restores a stored selection on the grid, and only when the data table has rows and the point
    ''' array is non-empty. The points are first passed through AdjustSelectedCells with the grid's
    ''' current row and column counts. The last point becomes the focused cell, which matches
    ''' GetCellSelection appending an unselected focused cell at the end.
    ''' </summary>
    Private Sub SelectCells(ByVal p() As Drawing.Point)
        Try
            If m_DataTable IsNot Nothing AndAlso m_DataTable.Rows.Count > 0 AndAlso p IsNot Nothing AndAlso p.GetUpperBound(0) >= 0 Then
                Try
                    ' The inner Try keeps a selection failure from reaching the outer handler.
                    ' Either way the grid keeps whatever selection it had.
                    Dim p2() As Drawing.Point = AdjustSelectedCells(p, grd.Cells.RowCount, grd.Cells.ColumnCount)
                    grd.Cells.FocusedCell = p2(p2.GetUpperBound(0))
                    grd.Cells.MultiSelection.SetSelection(p2)
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the selected cells as points, adding the focused cell as an extra last element when
    ''' it is not already among them. For example, a selection of (1,2),(1,3) with focus at (4,0)
    ''' gives three points ending in (4,0). With focus at (1,3) it gives just the two. With no
    ''' selected cells, ReDim res(-1) makes an empty array, so the result is the focused cell alone.
    ''' The result is Nothing when MultiSelection or its SelectedCells is absent.
    ''' </summary>
    Private Function GetCellSelection() As Drawing.Point()
        Dim c As Integer = 0
        Dim skipAdd As Boolean
        Dim res() As Drawing.Point = Nothing
        Dim i As Integer
        skipAdd = False
        Try
            If grd.Cells.MultiSelection IsNot Nothing AndAlso grd.Cells.MultiSelection.SelectedCells IsNot Nothing Then
                c = grd.Cells.MultiSelection.SelectedCells.Count
                ReDim res(c - 1)
                For i = 0 To c - 1
                    res(i) = CType(grd.Cells.MultiSelection.SelectedCells(i), System.Drawing.Point)
                Next i
                For i = 0 To c - 1
                    If res(i).X = grd.Cells.FocusedCell.X And res(i).Y = grd.Cells.FocusedCell.Y Then
                        skipAdd = True
                    End If
                Next i
                If skipAdd = False Then
                    ' ReDim Preserve grows the array by one slot while keeping the copied points,
                    ' so index c is the new last slot.
                    ReDim Preserve res(c)
                    res(c) = grd.Cells.FocusedCell
                End If

            End If
        Catch ex As Exception

        End Try

        Return res
    End Function
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' Toolbar toggle for column grand totals. The public ShowColumnGrandTotals below applies the
    ''' same change from code and also moves the button's checked state.
    ''' </summary>
    Private Sub btnShowColumnGrandTotals_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowColumnGrandTotals.CheckedChanged
        grd.OptionsView.ShowColumnGrandTotals = btnShowColumnGrandTotals.Checked
        Def.IsDirty = True
    End Sub
    ''' <summary>
    ''' Lets other code set column grand totals. The button, the grid option and the dirty flag stay
    ''' in step.
    ''' </summary>
    Public Sub ShowColumnGrandTotals(ByVal Checked As Boolean)
        btnShowColumnGrandTotals.Checked = Checked
        grd.OptionsView.ShowColumnGrandTotals = btnShowColumnGrandTotals.Checked
        Def.IsDirty = True
    End Sub

    Private Sub btnShowColumnTotals_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowColumnTotals.CheckedChanged
        grd.OptionsView.ShowColumnTotals = btnShowColumnTotals.Checked
        Def.IsDirty = True
    End Sub

    ''' <summary>
    ''' Code-side counterpart of the column totals button. It sets the button state, applies it to
    ''' the grid and marks the definition dirty.
    ''' </summary>
    Public Sub ShowColumnTotals(ByVal Checked As Boolean)
        btnShowColumnTotals.Checked = Checked
        grd.OptionsView.ShowColumnTotals = btnShowColumnTotals.Checked
        Def.IsDirty = True
    End Sub


    Private Sub btnShowRowGrandTotals_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowRowGrandTotals.CheckedChanged
        grd.OptionsView.ShowRowGrandTotals = btnShowRowGrandTotals.Checked
        Def.IsDirty = True
    End Sub

    ''' <summary>
    ''' Code-side counterpart of the row grand totals button. It follows the same sequence as the
    ''' other setters.
    ''' </summary>
    Public Sub ShowRowGrandTotals(ByVal Checked As Boolean)
        btnShowRowGrandTotals.Checked = Checked
        grd.OptionsView.ShowRowGrandTotals = btnShowRowGrandTotals.Checked
        Def.IsDirty = True
    End Sub

    Private Sub btnShowRowTotals_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowRowTotals.CheckedChanged
        grd.OptionsView.ShowRowTotals = btnShowRowTotals.Checked
        Def.IsDirty = True
    End Sub

    ''' <summary>
    ''' Far and near act as a two-way choice. Checking one unchecks the other, and unchecking one
    ''' checks the other. TotalsLocation is set to match.
    ''' </summary>
    Private Sub btnShowTotalsFar_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowTotalsFarB.CheckedChanged
        Def.IsDirty = True
        If btnShowTotalsFarB.Checked Then
            grd.OptionsView.TotalsLocation = PivotTotalsLocation.Far
            btnShowTotalsNearB.Checked = False
        Else
            grd.OptionsView.TotalsLocation = PivotTotalsLocation.Near
            btnShowTotalsNearB.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the far handler. An unchecked near button means totals go far and the far button
    ''' is checked.
    ''' </summary>
    Private Sub btnShowTotalsNear_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowTotalsNearB.CheckedChanged
        Def.IsDirty = True
        If btnShowTotalsNearB.Checked = True Then
            grd.OptionsView.TotalsLocation = PivotTotalsLocation.Near
            btnShowTotalsFarB.Checked = False
        Else
            grd.OptionsView.TotalsLocation = PivotTotalsLocation.Far
            btnShowTotalsFarB.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Only the four header buttons are changed here. Applying the settings to the grid is left to
    ''' the buttons' own CheckedChanged handlers below.
    ''' </summary>
    Private Sub btnShowAllHeaders_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowAllHeaders.ItemClick
        Def.IsDirty = True
        btnShowColumnHeaders.Checked = True
        btnShowRowHeaders.Checked = True
        btnShowDataHeaders.Checked = True
        btnShowFilterHeaders.Checked = True
        btnShowFilterHeaders.Checked = True
    End Sub

    ''' <summary>
    ''' Same as the show-all handler, but it unchecks the buttons and relies on their handlers to
    ''' hide the headers.
    ''' </summary>
    Private Sub btnHideAllHeaders_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnHideAllHeaders.ItemClick
        Def.IsDirty = True
        btnShowColumnHeaders.Checked = False
        btnShowRowHeaders.Checked = False
        btnShowDataHeaders.Checked = False
        btnShowFilterHeaders.Checked = False
        btnShowFilterHeaders.Checked = False
    End Sub

    Private Sub btnShowColumnHeaders_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowColumnHeaders.CheckedChanged
        Def.IsDirty = True
        grd.OptionsView.ShowColumnHeaders = btnShowColumnHeaders.Checked
    End Sub

    Private Sub btnShowRowHeaders_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowRowHeaders.CheckedChanged
        Def.IsDirty = True
        grd.OptionsView.ShowRowHeaders = btnShowRowHeaders.Checked
    End Sub

    Private Sub btnShowDataHeaders_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowDataHeaders.CheckedChanged
        Def.IsDirty = True
        grd.OptionsView.ShowDataHeaders = btnShowDataHeaders.Checked
    End Sub

    ''' <summary>
    ''' The filter header area and its separator bar are shown or hidden together.
    ''' </summary>
    Private Sub btnShowFilterHeaders_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowFilterHeaders.CheckedChanged
        Def.IsDirty = True
        grd.OptionsView.ShowFilterHeaders = btnShowFilterHeaders.Checked
        grd.OptionsView.ShowFilterSeparatorBar = btnShowFilterHeaders.Checked
    End Sub

    Private Sub btnShowHorizontalLines_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowHorizontalLines.CheckedChanged
        Def.IsDirty = True
        grd.OptionsView.ShowHorzLines = btnShowHorizontalLines.Checked
    End Sub

    Private Sub btnShowVerticalLines_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowVerticalLines.CheckedChanged
        Def.IsDirty = True
        grd.OptionsView.ShowVertLines = btnShowVerticalLines.Checked
    End Sub

    Private Sub btnShowGrandTotalsForSingleValues_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
    End Sub

    Private Sub btnShowSubTotalsForSingleValues_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
    End Sub

    ''' <summary>
    ''' Row and column data areas form a two-way choice in the same way as totals near/far.
    ''' Unchecking one puts the data fields in the other area and checks its button.
    ''' </summary>
    Private Sub btnDataItemsInColumnArea_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDataItemsInColumnAreaB.CheckedChanged
        Def.IsDirty = True
        If btnDataItemsInColumnAreaB.Checked = True Then
            grd.OptionsDataField.Area = PivotDataArea.ColumnArea
            btnDataItemsInRowAreaB.Checked = False
        Else
            grd.OptionsDataField.Area = PivotDataArea.RowArea
            btnDataItemsInRowAreaB.Checked = True
        End If
    End Sub

    Private Sub btnDataItemsInRowArea_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDataItemsInRowAreaB.CheckedChanged
        Def.IsDirty = True
        If btnDataItemsInRowAreaB.Checked = True Then
            grd.OptionsDataField.Area = PivotDataArea.RowArea
            btnDataItemsInColumnAreaB.Checked = False
        Else
            grd.OptionsDataField.Area = PivotDataArea.ColumnArea
            btnDataItemsInColumnAreaB.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The Excel export is not run here. It is passed to whatever handles the DoExceleration event,
    ''' with this form as the argument.
    ''' </summary>
    Private Sub btnExportToExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportToExcel.ItemClick
        RaiseEvent DoExceleration(Me)
    End Sub

    ''' <summary>
    ''' Text, PDF, HTML and XML exports pass indexes 1 to 4 to ExportData, which uses them as the
    ''' wizard's starting export type.
    ''' </summary>
    Private Sub btnExportToText_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportToText.ItemClick
        ExportData(1)
    End Sub

    Private Sub btnExportToPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportToPDF.ItemClick
        ExportData(2)
    End Sub

    Private Sub btnExportToHTML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportToHTML.ItemClick
        ExportData(3)
    End Sub

    Private Sub btnExportToXML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportToXML.ItemClick
        ExportData(4)
    End Sub

    ''' <summary>
    ''' Runs the export wizard on the pivot grid, starting at the given type index. The wizard's own
    ''' open-file question is turned off because this method asks instead after a successful export.
    ''' Failures to open the file are ignored. Other errors are shown in an error box.
    ''' </summary>
    Private Sub ExportData(ByVal TypeIndex As Integer)
        Dim fRM As ExportGridDataWizard
        Try
            fRM = New ExportGridDataWizard
            fRM.AskToOpenExportedFile = False
            ' Field formats are reset before the wizard receives the grid, so the export uses the
            ' fields' default native-format setting.
            SetupFieldLevelNativeFormats()
            fRM.Grid = grd
            fRM.StartingTypeIndex = TypeIndex
            fRM.ShowDialog()
            If fRM.Status = True Then
                ' Lets pending window messages run so the wizard has closed and the form has
                ' repainted before the next message box appears.
                Application.DoEvents()
                If NorteVo.Globals.bsMessageBox("Export has completed!" & vbCrLf & vbCrLf & "Would you like to open the file?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Information, "Export") = bsMsgBox.ReturnValues.Yes Then
                    Try
                        ' Opens the exported file through RSIProcess with RunNoWait, so this form
                        ' does not wait for the opened file's program.
                        With New NorteVo.IxviVio.RSIProcess(fRM.FileName, "") : .RunNoWait() : End With
                    Catch ex As Exception

                    End Try
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.btnOK, bsMsgBox.MsgBoxStyle.OKOnlyRedX, "Error")
        End Try
        fRM = Nothing
    End Sub

    ''' <summary>
    ''' Sets every grid field's UseNativeFormat back to Default. An error stops the loop and leaves
    ''' the remaining fields unchanged.
    ''' </summary>
    Private Sub SetupFieldLevelNativeFormats()
        Dim f As PivotGridField
        Try
            For Each f In grd.Fields
                f.UseNativeFormat = DevExpress.Utils.DefaultBoolean.Default
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the busy flag and calls EndUpdate on the grid before recalculating. The Finally block
    ''' resets the cursor, repaints the grid and updates the chart even when Recalculate fails.
    ''' </summary>
    Private Sub btnRefreshAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRefreshAll.ItemClick
        Try
            m_Busy = False
            grd.EndUpdate()
        Catch ex As Exception

        End Try
        Try
            Recalculate()
        Catch ex As Exception

        Finally
            SetCursor(Cursors.Default)
            grd.Refresh()
            UpdateChart()
        End Try
    End Sub

    Private Sub btnWizard_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnWizard.ItemClick
        RaiseEvent RunWizard(Me)
    End Sub

    ''' <summary>
    ''' Opens the grid's field customization form and places it 500 pixels in from the right and
    ''' bottom of the primary screen at 400 by 400. For example, on a 1920 by 1080 screen it sits at
    ''' (1420, 580), leaving a 100-pixel margin on both sides.
    ''' </summary>
    Private Sub btnExcelLikeCustomizationForm_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExcelLikeCustomizationForm.ItemClick

        'http://devexpress.com/Support/Center/Question/Details/D20783/How-can-I-position-the-PivotGrid-Field-List-on-the-upper-left-corner-of-the-screen?_ga=1.74383447.1654396361.1491236111
        '[ Function to show the available field list on the New Form ]

        Dim wid As Integer
        Dim hgt As Integer
        Try
            wid = Screen.PrimaryScreen.Bounds.Width
            hgt = Screen.PrimaryScreen.Bounds.Height
            grd.FieldsCustomization()
            If grd.CustomizationForm IsNot Nothing Then
                grd.CustomizationForm.Location = New System.Drawing.Point(wid - 500, hgt - 500)
                grd.CustomizationForm.FormLayout = DevExpress.XtraPivotGrid.Customization.CustomizationFormLayout.BottomPanelOnly2by2
                grd.CustomizationForm.Size = New Size(400, 400)
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.btnOK, bsMsgBox.MsgBoxStyle.OKOnlyRedX, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Resizes the grid's rows and columns to fit their content.
    ''' </summary>
    Private Sub btnBestFitPivotGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBestFitPivotGrid.ItemClick
        grd.BestFit()
    End Sub

    ''' <summary>
    ''' Asks whether to copy the chart, the grid or both, then places a JPEG-encoded image on the
    ''' clipboard. Nothing happens if the question dialog is cancelled.
    ''' </summary>
    Private Sub btnCopyImage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCopyImage.ItemClick
        Dim ms As New IO.MemoryStream
        Dim p1 As Image = Nothing
        Dim p2 As Image = Nothing
        Dim p3 As Image = Nothing
        Dim screenShot As System.Drawing.Bitmap = Nothing
        Dim sc As New ScreenshotGenerator
        Dim g As Graphics = Nothing
        Dim iCombinedHeight As Integer = 0
        Dim iCombinedWidth As Integer = 0

        Dim f As New ImageSnapshotQuestion
        f.ShowDialog()
        If f.Status = True Then
            Dim s As ImageSnapshotQuestion.Selections = f.Selection
            f = Nothing
            ' Lets pending repaints run after the dialog closes and before any capture.
            Application.DoEvents()
            Select Case s

                Case ImageSnapshotQuestion.Selections.Chart
                    Try
                        ' A chart with zero width or height is skipped, and nothing is copied for
                        ' it.
                        If Chart IsNot Nothing AndAlso (Chart.Width > 0 And Chart.Height > 0) Then
                            Chart.ExportToImage(ms, Drawing.Imaging.ImageFormat.Jpeg)
                            If ms IsNot Nothing Then
                                ' The stream is rewound after writing, because Image.FromStream
                                ' reads from the current position.
                                ms.Seek(0, SeekOrigin.Begin)
                                p1 = Image.FromStream(ms)
                                If p1 IsNot Nothing Then Clipboard.SetImage(p1)
                            End If
                        End If
                    Catch ex As Exception
                        NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.btnOK, bsMsgBox.MsgBoxStyle.OKOnlyRedX, "Error")
                    Finally
                        ms = Nothing
                        If p1 IsNot Nothing Then p1.Dispose()
                        p1 = Nothing
                    End Try

                Case ImageSnapshotQuestion.Selections.Grid
                    Try
                        ' The grid is captured from its window handle with ScreenshotGenerator
                        ' rather than rendered by the grid itself.
                        sc.Window = grd.Handle
                        screenShot = sc.Capture()
                        screenShot.Save(ms, Drawing.Imaging.ImageFormat.Jpeg)
                        ms.Seek(0, SeekOrigin.Begin)
                        p1 = Image.FromStream(ms)
                        If p1 IsNot Nothing Then Clipboard.SetImage(p1)
                    Catch ex As Exception
                        NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.btnOK, bsMsgBox.MsgBoxStyle.OKOnlyRedX, "Error")
                    Finally
                        ms = Nothing
                        If p1 IsNot Nothing Then p1.Dispose()
                        p1 = Nothing
                    End Try

                ' Combines both images into one, with the grid on top and the chart below it at y
                ' equal to the grid height. For example, a 800x300 grid and a 600x200 chart give a
                ' 600x500 bitmap, with the grid clipped to 600 wide. If the chart image fails,
                ' only the grid is copied.
                Case ImageSnapshotQuestion.Selections.Both
                    Try
                        Try
                            p1 = Nothing
                            If Chart IsNot Nothing AndAlso (Chart.Width > 0 And Chart.Height > 0) Then
                                Chart.ExportToImage(ms, Drawing.Imaging.ImageFormat.Jpeg)
                                If ms IsNot Nothing Then
                                    ms.Seek(0, SeekOrigin.Begin)
                                    p1 = Image.FromStream(ms)
                                End If
                            End If
                        Catch ex As Exception
                            ' A chart export failure is not reported here. The combined image just
                            ' leaves the chart out.
                            p1 = Nothing
                        End Try
                        ms = Nothing

                        ' A fresh stream is used for the grid because the earlier stream already
                        ' holds the chart's JPEG bytes.
                        ms = New IO.MemoryStream()
                        sc.Window = grd.Handle
                        screenShot = sc.Capture()
                        screenShot.Save(ms, Drawing.Imaging.ImageFormat.Jpeg)
                        ms.Seek(0, SeekOrigin.Begin)
                        p2 = Image.FromStream(ms)
                        ms = Nothing

                        ms = New IO.MemoryStream()
                        If p1 IsNot Nothing Then
                            iCombinedHeight = p1.Height + p2.Height
                        Else
                            iCombinedHeight = p2.Height
                        End If
                        If p1 IsNot Nothing Then
                            ' The combined width comes from the chart image when it exists,
                            ' otherwise from the grid image.
                            iCombinedWidth = p1.Width
                        Else
                            iCombinedWidth = p2.Width
                        End If
                        screenShot = New Bitmap(iCombinedWidth, iCombinedHeight)
                        g = Graphics.FromImage(screenShot)
                        If p2 IsNot Nothing Then
                            g.DrawImage(p2, New Point(0, 0))
                        End If
                        If p1 IsNot Nothing Then
                            g.DrawImage(p1, New Point(0, p2.Height))
                        End If
                        g.Dispose()
                        g = Nothing
                        screenShot.Save(ms, Drawing.Imaging.ImageFormat.Jpeg)
                        If ms IsNot Nothing Then
                            ms.Seek(0, SeekOrigin.Begin)
                            p3 = Image.FromStream(ms)
                            If p3 IsNot Nothing Then Clipboard.SetImage(p3)
                        End If

                    Catch ex As Exception
                        NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.btnOK, bsMsgBox.MsgBoxStyle.OKOnlyRedX, "Error")
                    Finally
                        ms = Nothing
                        If p1 IsNot Nothing Then p1.Dispose()
                        If p2 IsNot Nothing Then p2.Dispose()
                        If g IsNot Nothing Then
                            g.Dispose()
                            g = Nothing
                        End If
                        If p3 IsNot Nothing Then p3.Dispose()
                        p1 = Nothing
                    End Try

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Adds one decimal place through AddDecimals and marks the definition dirty.
    ''' </summary>
    Private Sub btnAddDecimals_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddDecimals.ItemClick
        Def.IsDirty = True
        AddDecimals(1)
    End Sub

    ''' <summary>
    ''' Removes one decimal place through SubtractDecimals and marks the definition dirty.
    ''' </summary>
    Private Sub btnSubtractDecimals_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSubtractDecimals.ItemClick
        Def.IsDirty = True
        SubtractDecimals(1)
    End Sub

#End Region

End Class
