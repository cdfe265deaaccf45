' Drives the pivot report form's chart panel, the summary-variation menu command and the workbook
' information event. The chart is either bound live to the pivot grid grd or, when a view locks
' its chart, bound to a snapshot of grid rows. That snapshot is cached on the view together with
' the cell selection taken at that moment. ShowChart, HideChart and SetLastChartType size the
' chart from the view's stored height settings and pick its series type. The summary-variation
' handler adds a data field derived from the focused cell's field using a dialog's choices.
' FireWorkbookInfoEvent gathers report name, tabs, filters, parameters and refresh time into a
' WorkbookInfo and raises UpdateWorkbookInfoTree, while every method in the chart region catches
' and discards its exceptions.
Imports System.ComponentModel
Imports QueryDesigner.Documents
Imports QueryDesigner.FlatTextOLAPGridControl
Imports System.IO
Imports DevExpress.XtraPivotGrid
Imports QueryDesigner.DataSources
Imports CyroVia
Imports DorbeTo

Imports QueryDesigner.QueryDesignObjects
Imports PBLib
Imports System.Xml
Imports FPSpec.FPUtility
Imports NorteVo
Imports NorteVo.bsMsgBox
Imports QueryDesigner.QueryDesignObjects.Constants
Imports DevExpress.Data.PivotGrid
Imports QueryDesigner.Utility
Imports RSICONVERT

Namespace QueryDesignObjects

    Partial Public Class PivotReportForm
        Inherits DevExpress.XtraEditors.XtraForm

#Region " Chart Functions "

        ''' <summary>
        ''' Binds the chart straight to the pivot grid, so the chart follows whatever the grid
        ''' currently shows. The member names "Series", "Arguments" and "Values" are the same ones
        ''' LockChart uses for its cached records.
        ''' </summary>
        Private Sub UnlockChart()
            Try

                Chart.DataSource = grd


                Chart.SeriesDataMember = "Series"
                Chart.SeriesTemplate.ArgumentDataMember = "Arguments"
                Chart.SeriesTemplate.ValueDataMembers.AddRange((New String() {"Values"}))

                ' Set some properties to represent text options 
                ' so that all series' labels are displayed
                Chart.SeriesTemplate.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.JustifyAllAroundPoint
                Chart.SeriesTemplate.Label.ResolveOverlappingMinIndent = 5
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Binds the chart to a snapshot of grid rows held in v.cachedData instead of the live
        ''' grid, so later grid changes reach the chart only when the snapshot is rebuilt. Does
        ''' nothing when v is Nothing, and CalledFrom is not read here.
        ''' </summary>
        Private Sub LockChart(ByVal v As BlueSkyOlapReportView, ByVal Update As Boolean, ByVal CalledFrom As String)
            Try
                Dim i As Integer = 0
                If Not v Is Nothing Then
                    If Update = False Then
                        If Not v.cachedSelectedCells Is Nothing Then
                            ' When no update was asked for but the cached selection holds exactly
                            ' one cell (upper bound 0), the snapshot is rebuilt anyway.
                            ' GetCellSelection returns such a one-point array when only the
                            ' focused cell is selected.
                            If v.cachedSelectedCells.GetUpperBound(0) = 0 Then
                                Update = True
                            End If
                        End If
                    End If
                    If Update = True Then
                        ' Rebuild: the old list is dropped and each grid row is read through the
                        ' grid's ITypedList property descriptors, taking only its first three
                        ' columns.
                        v.cachedData = Nothing
                        v.cachedData = New System.Collections.Generic.List(Of Object)()
                        Dim list As IList = CType(grd, IList)
                        Dim properties As PropertyDescriptorCollection = CType(grd, ITypedList).GetItemProperties(Nothing)
                        Dim obj1, obj2, obj3 As Object
                        Dim r As Record
                        Dim o As Object
                        For i = 0 To list.Count - 1
                            o = list(i)
                            obj1 = properties(0).GetValue(o)
                            obj2 = properties(1).GetValue(o)
                            obj3 = properties(2).GetValue(o)
                            ' DBNull in any of the three columns becomes Nothing, so Record never
                            ' receives DBNull.
                            If IsDBNull(obj3) Then obj3 = Nothing
                            If IsDBNull(obj2) Then obj2 = Nothing
                            If IsDBNull(obj1) Then obj1 = Nothing

                            ' The third column becomes the Decimal value. IIf evaluates both
                            ' branches, and Convert.ToDecimal(Nothing) is 0, so a null cell yields
                            ' 0. A value that can't be converted throws; the catch leaves the
                            ' chart's binding as it was while v.cachedData holds only the rows
                            ' read so far.
                            r = New Record((CType(IIf(obj3 Is Nothing, 0, Convert.ToDecimal(obj3)), Decimal)), obj2, obj1)
                            v.cachedData.Add(r)
                        Next
                        ' The selection is stored with the data so SelectCells can restore it and
                        ' so the single-cell check above can force the next rebuild.
                        v.cachedSelectedCells = GetCellSelection()
                    End If
                    ' Reached even when Update stays False, in which case the earlier snapshot is
                    ' reused.
                    Chart.DataSource = v.cachedData

                    Chart.SeriesDataMember = "Series"
                    Chart.SeriesTemplate.ArgumentDataMember = "Arguments"

                    Chart.SeriesTemplate.ValueDataMembers.AddRange((New String() {"Values"}))

                    '' Set some properties to represent text options 
                    '' so that all series' labels are displayed
                    Chart.SeriesTemplate.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.JustifyAllAroundPoint
                    Chart.SeriesTemplate.Label.ResolveOverlappingMinIndent = 5
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Sizes the chart from the view, then binds it locked or live. A cChartHeightPercent of 0
        ''' or less means cChartHeight is an absolute pixel height; otherwise it is a fraction of
        ''' the form height.
        ''' </summary>
        Private Sub ShowChart(ByVal v As BlueSkyOlapReportView, ByVal Update As Boolean, ByVal CalledFrom As String)
            Try
                SplitterControl1.Enabled = True
                If v.cChartHeightPercent <= 0 Then
                    Chart.Height = v.cChartHeight
                    ' Example: form height 800 and cChartHeight 600 give 75, above 60, so the
                    ' chart drops to 800 * 0.35 = 280 pixels. With a form height of 0 the ratio is
                    ' not finite, the Decimal conversion throws, and the catch skips the rest,
                    ' binding included.
                    Dim p As Decimal = CType(CType(Chart.Height, Double) / CType(Me.Height, Double) * 100, Decimal)
                    If p > 60 Then
                        p = CType(Me.Height * 0.35, Decimal)
                        Chart.Height = CType(p, Integer)
                    End If
                Else
                    If Me.Height > 0 Then
                        ' Example: a fraction of 0.25 on an 800-pixel form gives 200 pixels; a
                        ' zero form height leaves the chart height unchanged.
                        Chart.Height = CType(Me.Height * v.cChartHeightPercent, Integer)
                    End If
                End If
                ' A locked view gets the cached snapshot; otherwise the chart is rebound to the
                ' live grid.
                If v.cChartLockChart = True Then
                    LockChart(v, Update, CalledFrom)
                Else
                    UnlockChart()
                End If

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Collapses the chart and disables the splitter but still runs LockChart, so the view's
        ''' cached data and selection stay current while the chart is hidden.
        ''' </summary>
        Private Sub HideChart(ByVal v As BlueSkyOlapReportView, ByVal Update As Boolean, ByVal CalledFrom As String)
            Try
                Chart.Height = 0
                SplitterControl1.Enabled = False
                LockChart(v, Update, CalledFrom)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Records on the first view that its chart is hidden, then collapses the chart. The checks
        ''' against Nothing only guard the flag; the chart is collapsed even when no report is
        ''' loaded.
        ''' </summary>
        Public Sub TurnOffChart()
            Try
                If Not m_Report Is Nothing Then
                    If Not m_Report.Views Is Nothing Then
                        If Not m_Report.Views(0) Is Nothing Then
                            m_Report.Views(0).HideChart = True
                        End If
                    End If
                End If
                Chart.Height = 0
                SplitterControl1.Enabled = False
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Restores a saved selection only when the report's dataset has rows and p has at least
        ''' one point. Points pass through AdjustSelectedCells with the grid's current row and
        ''' column counts, and the last one becomes the focused cell, matching GetCellSelection,
        ''' which appends the focused cell at the end.
        ''' </summary>
        Private Sub SelectCells(ByVal p As Point())
            Try
                If Not m_Report.DatasetResults Is Nothing Then
                    If m_Report.DatasetResults.Rows.Count > 0 Then
                        If Not p Is Nothing AndAlso p.GetUpperBound(0) >= 0 Then
                            Try

                                Dim p2() As Point = AdjustSelectedCells(p, grd.Cells.RowCount, grd.Cells.ColumnCount)
                                grd.Cells.FocusedCell = p2(p2.GetUpperBound(0))
                                grd.Cells.MultiSelection.SetSelection(p2)

                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Returns the selected cells with the focused cell always included, or Nothing when
        ''' MultiSelection or its cell list is missing or an exception occurs. Example: selection
        ''' (1,2),(1,3) with focus on (4,4) gives three points ending in (4,4). When the focused
        ''' cell is already selected the order is kept, so the last point need not be the focused
        ''' one.
        ''' </summary>
        Private Function GetCellSelection() As Point()
            Dim cnt As Integer = 0
            Dim found As Boolean
            Dim i As Integer
            Dim cells() As Point = Nothing
            found = False
            Try
                If Not grd.Cells.MultiSelection Is Nothing AndAlso Not grd.Cells.MultiSelection.SelectedCells Is Nothing Then
                    cnt = grd.Cells.MultiSelection.SelectedCells.Count
                    ' A count of 0 gives an empty array (upper bound -1), which the ReDim below
                    ' grows to hold just the focused cell.
                    cells = New Point(cnt - 1) {}
                    For i = 0 To cnt - 1
                        cells(i) = grd.Cells.MultiSelection.SelectedCells(i)
                    Next
                    For i = 0 To cnt - 1
                        If cells(i).X = grd.Cells.FocusedCell.X And cells(i).Y = grd.Cells.FocusedCell.Y Then
                            found = True
                        End If
                    Next
                    If Not found Then
                        ReDim Preserve cells(cnt)
                        cells(cnt) = grd.Cells.FocusedCell
                    End If
                End If
            Catch ex As Exception
            End Try
            Return cells
        End Function

        ''' <summary>
        ''' Applies a view's stored chart height and chart type to the chart. A missing or blank
        ''' LastChartType is saved back on the view as "Bar" before use.
        ''' </summary>
        Private Sub SetLastChartType(ByVal ViewName As String)
            Try
                Dim v As BlueSkyOlapReportView = m_Report.Views.ItemData(ViewName)
                Dim lct As String
                If Not v Is Nothing Then
                    'Check the view's LastChartType
                    If m_Report.Views.ItemData(ViewName).LastChartType Is Nothing Then
                        m_Report.Views.ItemData(ViewName).LastChartType = "Bar"
                    End If
                    If m_Report.Views.ItemData(ViewName).LastChartType.Trim = "" Then
                        m_Report.Views.ItemData(ViewName).LastChartType = "Bar"
                    End If
                    Try
                        ' Absolute mode: a stored height within 60% of the form height is kept as
                        ' is.
                        If v.cChartHeightPercent <= 0 Then
                            Chart.Height = v.cChartHeight
                            Dim h As Decimal = CType(CType(Chart.Height, Double) / CType(Me.Height, Double) * 100, Decimal)
                            If h <= 60 Then
                                'Ok to set to view object's value
                                Exit Try
                            Else
                                ' Above 60%, the chart is set to 35% of the form and the view is
                                ' switched to percent mode with 0.35, so later sizing uses the
                                ' fraction.
                                h = CType(Me.Height * 0.35, Decimal)
                                Chart.Height = CType(h, Integer)
                                v.cChartHeightPercent = 0.35D 'Reset
                                Exit Try
                            End If
                        End If
                        ' Percent mode: a fraction above 0.60 gives 35% of the form for this call
                        ' only, without changing the stored value; a zero form height falls back
                        ' to 200 pixels.
                        If Me.Height > 0 Then
                            If v.cChartHeightPercent * 100 > 60 Then
                                Dim h As Decimal = CType(Me.Height * 0.35, Decimal)
                                Chart.Height = CType(h, Integer)
                            Else
                                Chart.Height = CType(Me.Height * v.cChartHeightPercent, Integer)
                            End If
                        Else
                            Chart.Height = 200
                        End If
                    Catch ex As Exception
                    End Try
                    lct = m_Report.Views.ItemData(ViewName).LastChartType
                    ' Spaced and unspaced spellings of a name map to the same DevExpress view
                    ' type; any name not listed falls back to a bar chart.
                    Select Case lct
                        Case "Bar"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Bar)
                        Case "Bar Stacked"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.StackedBar)
                        Case "BarStacked"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.StackedBar)
                        Case "Bar Stacked 100%"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedBar)
                        Case "BarStacked100%"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedBar)
                        Case "Pie"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Pie)
                        Case "Doughnut"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut)
                        Case "Point"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Point)
                        Case "Line"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Line)
                        Case "Step Line"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine)
                        Case "StepLine"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine)
                        Case "Spline"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Spline)
                        Case "Area"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Area)
                        Case "Spline Area"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.SplineArea)
                        Case "SplineArea"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.SplineArea)
                        Case "Pie 3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Pie3D)
                        Case "Pie3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Pie3D)
                        Case "Bar 3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Bar3D)
                        Case "Bar3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Bar3D)
                        Case "Doughnut 3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut3D)
                        Case "Doughnut3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut3D)
                        Case "Line 3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Line3D)
                        Case "Line3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Line3D)
                        Case "Step Line 3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine3D)
                        Case "StepLine3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine3D)
                        Case "Area 3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Area3D)
                        Case "Area3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Area3D)
                        Case "Spline 3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Spline3D)
                        Case "Spline3D"
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Spline3D)
                        Case Else
                            ChangeChartType(DevExpress.XtraCharts.ViewType.Bar)
                    End Select
                End If
            Catch ex As Exception
            End Try
        End Sub

#End Region

#Region " SummaryVariation "

        ''' <summary>
        ''' Adds a new data-area field over the same FieldName as the focused cell's data field,
        ''' shown as the variation or percentage chosen in a dialog. Nothing is added when the
        ''' focused cell has no data field or the dialog's Status is False.
        ''' </summary>
        Private Sub mnuSummaryVariation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSummaryVariation.Click
            'Allow them to create a new field with a variation based on the selected field
            Dim pce As PivotCellEventArgs
            Dim f As PivotGridField = Nothing
            Dim caption As String = ""
            Dim nf As PivotGridField = Nothing
            Dim v As BlueSkyOlapReportView = Nothing
            Dim lvn As String = ""
            Dim st As String = "###,##0.00%"
            Try
                pce = grd.Cells.GetFocusedCellInfo()
                f = pce.DataField
                If Not f Is Nothing Then
                    Dim t As New BlueSkyOlapReportSummaryVariation
                    t.DataFieldName = f.FieldName
                    ' The default caption prefers the field's caption and falls back to FieldName
                    ' when it is Nothing or blank; for example FieldName "Sales" with no caption
                    ' gives "Sales Variance".
                    If f.Caption Is Nothing Then
                        caption = f.FieldName & " Variance"
                    Else
                        If f.Caption.Trim = "" Then
                            caption = f.FieldName & " Variance"
                        Else
                            caption = f.Caption & " Variance"
                        End If
                    End If
                    lvn = GetCurrentViewName()
                    v = m_Report.Views.ItemData(lvn)
                    If Not v Is Nothing Then
                        ' Percent formats come from the current view's cChartPercentFormat,
                        ' keeping "###,##0.00%" when no view is found or its format is Nothing or
                        ' blank.
                        st = v.cChartPercentFormat
                        If st Is Nothing Then st = "###,##0.00%"
                        If st.Trim = "" Then st = "###,##0.00%"
                    End If
                    ' The dialog starts from the default caption built above. Its HeaderCaption becomes
                    ' both the new field's Caption and its Name.
                    t.HeaderCaption = caption
                    t.ShowDialog()
                    If t.Status Then
                        ' The field is added before the type is examined, so a VariationType
                        ' outside the four cases below still leaves a new field with only its
                        ' caption set.
                        nf = grd.Fields.Add(f.FieldName, PivotArea.DataArea)
                        nf.Caption = t.HeaderCaption
                        Select Case t.VariationType
                            Case PivotSummaryDisplayType.PercentVariation
                                '% Variation
                                nf.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                nf.CellFormat.FormatString = st
                                nf.SummaryDisplayType = PivotSummaryDisplayType.PercentVariation
                                nf.Name = t.HeaderCaption
                                nf.Options.HideEmptyVariationItems = True
                                nf.KPIGraphic = PivotKPIGraphic.None

                            Case PivotSummaryDisplayType.AbsoluteVariation
                                'Difference
                                nf.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                ' A difference is in the same units as the source values, so it
                                ' keeps the source field's format string rather than the percent
                                ' format.
                                nf.CellFormat.FormatString = f.CellFormat.FormatString
                                nf.SummaryDisplayType = PivotSummaryDisplayType.AbsoluteVariation
                                nf.Name = t.HeaderCaption
                                nf.Options.HideEmptyVariationItems = True
                                nf.KPIGraphic = PivotKPIGraphic.None

                            Case PivotSummaryDisplayType.PercentOfRow
                                '% of Row
                                nf.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                nf.CellFormat.FormatString = st
                                nf.SummaryDisplayType = PivotSummaryDisplayType.PercentOfRow
                                nf.Name = t.HeaderCaption
                                nf.KPIGraphic = PivotKPIGraphic.None

                            Case PivotSummaryDisplayType.PercentOfColumn
                                '% of Column
                                nf.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                nf.CellFormat.FormatString = st
                                nf.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumn
                                nf.Name = t.HeaderCaption
                                nf.KPIGraphic = PivotKPIGraphic.None
                        End Select
                    End If
                End If
            Catch ex As Exception
                ' Unlike the chart methods, errors here are shown to the user.
                bsMessageBox(ex.Message, Buttons.OK, MsgBoxStyle.OK, "Error")
            End Try
        End Sub

#End Region

#Region " Workbook Info "

        ''' <summary>
        ''' Builds a WorkbookInfo for the open report and raises UpdateWorkbookInfoTree with it; an
        ''' exception outside the inner Try blocks means the event is not raised.
        ''' </summary>
        Public Sub FireWorkbookInfoEvent()
            Try
                Dim filename As String = ""
                Dim inidir As String = ""
                Dim lastmodifyformated As String = "Unknown"
                Dim lastupdate As Date = Nothing
                Dim f As System.IO.FileInfo
                Dim itp As String = ""
                Dim t2 As BSParameterFunctions = Nothing
                ' The cache path is joined to "CACHE.DB" as returned, whereas the parameter file
                ' path below gets a trailing backslash added first.
                filename = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                If File.Exists(filename & "CACHE.DB") = True Then
                    f = New FileInfo(filename & "CACHE.DB")
                    ' Refresh time precedence: the DatasetManager's last-updated value when not
                    ' Nothing, otherwise the cache file's last write time, otherwise "Unknown".
                    lastupdate = f.LastWriteTime
                    If lastupdate <> Nothing Then
                        lastmodifyformated = lastupdate.ToShortDateString + " " + lastupdate.ToShortTimeString
                    End If
                End If
                Try
                    If Not m_Report Is Nothing Then
                        If Not m_Report.DatasetManager Is Nothing Then
                            ' Stored on the report itself; failures are ignored and leave the
                            ' previous LastRefreshedOn in place.
                            m_Report.LastRefreshedOn = m_Report.DatasetManager.GetCacheDatabaseLastUpdated
                        End If
                    End If
                Catch
                End Try
                If Not m_Report.LastRefreshedOn Is Nothing Then
                    lastmodifyformated = m_Report.LastRefreshedOn
                End If
                Dim w As New WorkbookInfo
                w.WorkbookName = m_Report.ReportName
                ' CurrentReport and SelectedReportIndex come from the selected tab, and Reports
                ' lists tab texts in tab order, so Reports(SelectedReportIndex) matches
                ' CurrentReport.
                w.CurrentReport = ViewTabs.SelectedTabPage.Text
                w.Owner = m_Report.Owner
                w.LastRefreshed = lastmodifyformated
                ' Building the filter list also updates each field's header image as a side
                ' effect.
                w.Filters = BuildCurrentFiltersArray
                w.TopN = BuildCurrentTopNArray()
                w.Reports = BuildCurrentReportsArray()
                w.SelectedReportIndex = ViewTabs.SelectedTabPageIndex
                Try
                    ' Last used parameters are read from LastUsedParams.xml in the cache folder;
                    ' if loading fails Parameters is left unassigned, and Cleanup runs on the
                    ' loader either way.
                    itp = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                    If itp(itp.Length - 1) <> "\" Then itp = itp & "\"
                    itp = itp & "LastUsedParams.xml"
                    t2 = New BSParameterFunctions(itp, 3)
                    t2.LoadParameterList()
                    w.Parameters = t2.Parameters
                Catch
                Finally
                    If Not t2 Is Nothing Then
                        t2.Cleanup()
                        t2 = Nothing
                    End If
                End Try
                RaiseEvent UpdateWorkbookInfoTree(Me, w)
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Raises the same event with blank text, empty collections and index -1, so handlers can
        ''' clear their display without checking for Nothing.
        ''' </summary>
        Public Sub FireWorkbookInfoEventToClearIt()
            Try
                Dim w As New WorkbookInfo
                w.WorkbookName = ""
                w.CurrentReport = ""
                w.Owner = ""
                w.LastRefreshed = ""
                w.Filters = New ArrayList
                w.TopN = New ArrayList
                w.Reports = New ArrayList
                w.SelectedReportIndex = -1
                w.Parameters = New BSParametersCollection
                RaiseEvent UpdateWorkbookInfoTree(Me, w)
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' One entry per tab text, in tab order, which is the order SelectedReportIndex counts in.
        ''' </summary>
        Private Function BuildCurrentReportsArray() As ArrayList
            Dim returnValue As New ArrayList
            Dim b As DevExpress.XtraTab.XtraTabPage
            For Each b In ViewTabs.TabPages
                returnValue.Add(b.Text)
            Next
            Return returnValue
        End Function

        ''' <summary>
        ''' Lists each grid field's excluded filter values as FilterIncludedValue entries named
        ''' after the field, at most 50 per field. Fields with excluded values get ImageIndex 1 and
        ''' all others get -1.
        ''' </summary>
        Private Function BuildCurrentFiltersArray() As ArrayList
            'Builds an array of all filters added to the current view.
            Dim returnValue As New ArrayList
            Dim p2 As Integer = 0
            Dim v() As Object
            ' An exception, such as ToString on a Nothing value, ends the scan and returns the
            ' entries gathered so far.
            Try
                For Each pgf As PivotGridField In grd.Fields
                    v = pgf.FilterValues.ValuesExcluded
                    If v.Length > 0 Then
                        pgf.ImageIndex = 1
                        p2 = 0
                        For i As Integer = 0 To v.Length - 1
                            ' Example: 120 excluded values give 50 entries plus the marker entry,
                            ' 51 for that field; exactly 50 values also add the marker.
                            If p2 >= 50 Then
                                Exit For
                            End If
                            Dim tFilter As New FilterIncludedValue
                            tFilter.FilterName = pgf.FieldName
                            tFilter.FilterValue = v(i).ToString
                            returnValue.Add(tFilter)
                            p2 = p2 + 1
                        Next i
                        If p2 >= 50 Then
                            Dim tFilter As New FilterIncludedValue
                            tFilter.FilterName = pgf.FieldName
                            tFilter.FilterValue = "... First 50 Displayed ..."
                            returnValue.Add(tFilter)
                        End If
                    Else
                        pgf.ImageIndex = -1
                    End If
                Next
            Catch
            Finally
                v = Nothing
            End Try
            Return returnValue
        End Function

#End Region

    End Class

End Namespace
