' Part of the forecast form. This code adds and updates adjustment rows in m_DataTable from a
' pivot drill-down row, fills in zero-unit allocation rows for each forecast date bucket that
' lacks one, and redraws the chart when the chart options or the tab change. New adjustment rows
' are registered in m_AdjustmentLookup, and allocation rows also in m_AllocLookup, before they
' join the table. AddMissingAllocationRows reads m_AllocLookup to skip dates that already have a
' row. ShowMessages is passed ByRef through the adjustment calls, so after the first error box the
' later errors in the same batch are swallowed silently. UpdateChart picks a builder from the
' selected tab's caption, and BuildTrendChart binds the chart to dtForecast with line series.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting

Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports DevExpress.XtraCharts

Imports QueryDesigner.Documents
Imports NorteVo

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Fields/Properties "  ' ***********************************************************



    ' -------------------------------------------------------------------------------


#End Region

#Region " Forecast Functions "


    ''' ---------------------------------------------------------------------
    ''' <summary>
    ''' Adds an adjustment line for a special day of choice (i.e.: allocations.
    ''' </summary>
    ''' ---------------------------------------------------------------------
    Private Sub AddAdjustmentLineForSpecificDate(ByVal dsr As PivotDrillDownDataRow, _
                                                     ByVal AdjustmentType As String, _
                                                     ByVal Value As Decimal, _
                                                     ByVal DollarsOrUnits As String, _
                                                     ByVal dt As Date, _
                                                     ByRef ShowMessages As Boolean)

        Dim newrow As DataRow = Nothing
        Dim col As DataColumn = Nothing

        Dim ky As String = ""
        Dim nextid As Integer = 0


        Try

            ' Nothing becomes "" so the ToUpper calls below cannot throw. With "" neither measure
            ' receives Value, both are set to 0, and no recalc runs.
            If DollarsOrUnits Is Nothing Then DollarsOrUnits = ""
            ' A Nothing drill-down row adds nothing and raises no message.
            If dsr IsNot Nothing Then

                ' NewRow gives a detached row with the table's schema. It joins the table only at
                ' Rows.Add near the end, after the lookups are filled.
                newrow = m_DataTable.NewRow()
                ' The same temporary id goes into PK__RECORD_ID and RECORDID, and it is the value
                ' stored in both lookups.
                nextid = GetNextTempId()

                '  Add the new row!
                '---------------------
                For Each col In m_DataTable.Columns

                    Select Case col.ColumnName
                        Case "PK__RECORD_ID"
                            newrow(col.ColumnName) = nextid
                        Case "RECORDID"
                            newrow(col.ColumnName) = nextid
                        Case "DATATYPE"
                            ' The prefixed type text is also part of the m_AdjustmentLookup key
                            ' built below.
                            newrow(col.ColumnName) = AdjustmentPrefix & AdjustmentType
                        Case "USERNAME"
                            ' Allocation rows are credited to "System", and every other adjustment
                            ' type to the current user.
                            If AdjustmentType = AllocationAdjText Then
                                newrow(col.ColumnName) = "System"
                            Else
                                newrow(col.ColumnName) = Def.UserName
                            End If
                        Case "DATEMODIFIED"
                            newrow(col.ColumnName) = Now.Date
                        Case "COST"
                            newrow(col.ColumnName) = 0
                        Case "DOLLARS"
                            ' The comparison ignores case. For example, DollarsOrUnits "Units"
                            ' with Value 5 gives DOLLARS 0 and UNITS 5.
                            If DollarsOrUnits.ToUpper = "DOLLARS" Then
                                newrow(col.ColumnName) = Value
                            Else
                                newrow(col.ColumnName) = 0
                            End If
                        Case "UNITS"
                            If DollarsOrUnits.ToUpper = "UNITS" Then
                                newrow(col.ColumnName) = Value
                            Else
                                newrow(col.ColumnName) = 0
                            End If
                        Case "DATEBUCKET"
                            ' DATEBUCKET takes dt instead of the drill-down row's date, so one
                            ' source row can seed a row for any bucket.
                            newrow("DATEBUCKET") = dt ' Adjust the original date.
                        Case Else
                            ' Every other column copies the drill-down value of the same name. A
                            ' column name that dsr lacks throws, and the Catch reports it.
                            newrow(col.ColumnName) = dsr(col.ColumnName)
                    End Select

                    ' Recalc the dollars or the units!
                    '-----------------------------
                    If AdjustmentType = AllocationAdjText Then
                        Select Case DollarsOrUnits.ToUpper
                            Case "DOLLARS"
                                RecalcRowBasedOnDollars(newrow)
                            Case "UNITS"
                                RecalcRowBasedOnUnits(newrow)
                        End Select
                    End If

                Next

                ' The key is built only after every column is filled, because it is derived from
                ' the row's own values, including DATEBUCKET.
                ky = Me.BuildDataRowGroupKeyLowestLevelByDate(newrow)
                ' An existing key keeps its first id and is not overwritten, but the new row is
                ' still added to the table.
                If Me.m_AdjustmentLookup(ky + newrow("DATATYPE")) Is Nothing Then
                    Me.m_AdjustmentLookup.Add(ky + newrow("DATATYPE"), newrow("PK__RECORD_ID"))
                End If

                ' m_AllocLookup is keyed without DATATYPE and gets entries only for allocation
                ' rows. This is the map AddMissingAllocationRows checks.
                If AdjustmentType = AllocationAdjText AndAlso Me.m_AllocLookup(ky) Is Nothing Then
                    Me.m_AllocLookup.Add(ky, newrow("PK__RECORD_ID"))
                End If

                ' An exception in any earlier step leaves the table without this row.
                m_DataTable.Rows.Add(newrow)

            End If

        Catch ex As Exception
            ' Only the first failure shows a box. Clearing the caller's flag silences later
            ' failures in the same run.
            If ShowMessages Then
                bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.OkOnly, "Error")
                ShowMessages = False
            End If
        End Try

    End Sub

    ''' ---------------------------------------------------------------------
    ''' <summary>
    ''' Updates the allocation lines
    ''' </summary>
    ''' ---------------------------------------------------------------------
    Private Sub UpdateAdjustmentLine(ByVal dsr As PivotDrillDownDataRow, _
                                     ByVal AdjustmentType As String, _
                                     ByVal Value As Decimal, _
                                     ByVal RowId As Integer, _
                                     ByVal DollarsOrUnits As String, _
                                     ByRef ShowMessages As Boolean)

        Dim row As DataRow = Nothing

        Try
            ' Rows.Find searches by the table's primary key. A table without one throws, which the
            ' Catch reports.
            row = m_DataTable.Rows.Find(RowId)

            If row IsNot Nothing Then
                ' Nothing becomes "" here. A value other than UNITS or DOLLARS changes no measure,
                ' but the row's DATEMODIFIED is still set.
                If DollarsOrUnits Is Nothing Then DollarsOrUnits = ""
                Select Case DollarsOrUnits.ToUpper
                    Case "UNITS"
                        If Not IsDBNull(row("UNITS")) Then
                            ' Value is added to the stored amount rather than replacing it. For
                            ' example, UNITS 10 with Value -3 gives 7, and then the recalc derives
                            ' the rest of the row from the units. A DBNull amount starts from
                            ' Value.
                            row("UNITS") = CDec(row("UNITS")) + Value
                        Else
                            row("UNITS") = Value
                        End If
                        RecalcRowBasedOnUnits(row)
                    Case "DOLLARS"
                        If Not IsDBNull(row("DOLLARS")) Then
                            row("DOLLARS") = CDec(row("DOLLARS")) + Value
                        Else
                            row("DOLLARS") = Value
                        End If
                        RecalcRowBasedOnDollars(row)
                End Select

                row("DATEMODIFIED") = Now.Date

            Else
                ' When no row has RowId, the same arguments go to AddAdjustmentLine, and RowId is
                ' dropped.
                AddAdjustmentLine(dsr, AdjustmentType, Value, DollarsOrUnits, ShowMessages)
            End If

        Catch ex As Exception
            ' Same one-message rule as in AddAdjustmentLineForSpecificDate.
            If ShowMessages Then
                bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.OkOnly, "Error")
                ShowMessages = False
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the drill-down row's lowest-level group has an allocation row in every forecast
    ''' date bucket. Each missing bucket gets a row with 0 units, and buckets that already have an
    ''' entry in m_AllocLookup are skipped, so repeated calls add no duplicates.
    ''' </summary>
    Private Sub AddMissingAllocationRows(ByVal dsr As PivotDrillDownDataRow, _
                                         ByVal AdjustmentType As String, _
                                         ByRef ShowMessages As Boolean)


        Dim currDt As Date
        Dim strDt As String = ""
        Dim lourowkey As String = ""
        Dim lourowkeysolo As String = ""
        Dim lourowkeybydate As String = ""

        ' Any error stops the loop and leaves the dates after it without rows. The Catch
        ' below reports it through ShowMessages.
        Try

            ' The group key depends only on dsr, so it is built once, outside the date loop.
            lourowkey = BuildGridGroupKeyLowestLevel(dsr, lourowkeysolo)

            For Each currDt In m_ForecastDateBucketList.Values

                ' Default (Nothing) dates in the bucket list are skipped.
                If currDt = Nothing Then Continue For

                ' The date becomes an eight-digit year-month-day string, which is appended to the
                ' group key to form the per-date lookup key.
                strDt = Format(currDt, "yyyyMMdd")
                lourowkeybydate = lourowkey + strDt

                ' The zero row is added with "UNITS", so RecalcRowBasedOnUnits runs on it. Since
                ' that call registers allocation rows in m_AllocLookup, a later pass finds the
                ' date and adds nothing.
                If m_AllocLookup(lourowkeybydate) Is Nothing Then
                    ' Add a row!
                    AddAdjustmentLineForSpecificDate(dsr, AdjustmentType, 0, "UNITS", currDt, ShowMessages)
                End If

            Next

        Catch ex As Exception
            If ShowMessages Then
                bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.OkOnly, "Error")
                ShowMessages = False
            End If
        End Try


    End Sub


#Region " Chart Functions "


    ' ------------------------------------------------------------------------------------

    Private Sub cboChartMeasure_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboChartMeasure.SelectedIndexChanged
        ' The measure is stored in Def before the redraw because BuildTrendChart reads
        ' Def.LastMeasureSelected to format the Y axis.
        Def.LastMeasureSelected = cboChartMeasure.Text
        Me.UpdateChart()
    End Sub

    ''' <summary>
    ''' This handler and the next three do nothing but redraw, so every option change rebuilds the
    ''' chart from the focused cell.
    ''' </summary>
    Private Sub chkShowForecast_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowForecast.CheckedChanged
        Me.UpdateChart()
    End Sub

    Private Sub chkShowHistory_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowHistory.CheckedChanged
        Me.UpdateChart()
    End Sub

    Private Sub chkShowOptimisticPessimistic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowOptimisticPessimistic.CheckedChanged
        Me.UpdateChart()
    End Sub

    Private Sub ChartViewTabs_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles ChartViewTabs.SelectedPageChanged
        Me.UpdateChart()
    End Sub


    ''' <summary>
    ''' Empties, disposes and releases the four chart tables. Any code that reads them afterwards
    ''' must rebuild them first. DoEvents lets pending window messages run here, so event handlers
    ''' may fire before this method returns.
    ''' </summary>
    Private Sub ClearChartDataTables()

        If dtForecast IsNot Nothing Then
            dtForecast.Rows.Clear()
            dtForecast.Columns.Clear()
            dtForecast.Dispose()
            dtForecast = Nothing
        End If

        If dtHistory IsNot Nothing Then
            dtHistory.Rows.Clear()
            dtHistory.Columns.Clear()
            dtHistory.Dispose()
            dtHistory = Nothing
        End If

        If dtOptiForecast IsNot Nothing Then
            dtOptiForecast.Rows.Clear()
            dtOptiForecast.Columns.Clear()
            dtOptiForecast.Dispose()
            dtOptiForecast = Nothing
        End If

        If dtPessForecast IsNot Nothing Then
            dtPessForecast.Rows.Clear()
            dtPessForecast.Columns.Clear()
            dtPessForecast.Dispose()
            dtPessForecast = Nothing
        End If

        GC.Collect()
        Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub UpdateChart()
        ' Redraws are suppressed while the loading flag is set, since the option handlers can fire
        ' during setup.
        If m_IsLoadingFlag Then Exit Sub

        Dim ea As PivotCellEventArgs

        Try
            ' The chart follows the pivot grid's focused cell.
            ea = grd.Cells.GetFocusedCellInfo

            ' The tab is chosen by its caption text, trimmed and upper-cased. Any caption not
            ' listed falls to Case Else and draws the trend chart.
            Select Case ChartViewTabs.SelectedTabPage.Text.Trim.ToUpper
                Case "TREND"
                    btnChartTypes.Enabled = False
                    BuildTrendChart(ea)
                    pnlChartShowOptions.Visible = True

                Case "MIXED SERIES"
                    btnChartTypes.Enabled = False
                    BuildMixedSeriesChart(ea)
                    pnlChartShowOptions.Visible = True

                Case "YEAR OVER YEAR"
                    btnChartTypes.Enabled = False
                    BuildYearOverYearChart(ea)
                    pnlChartShowOptions.Visible = True

                ' The dynamic tab builds nothing. It enables the chart-type button, calls
                ' UnlockChart and hides the show-options panel.
                Case "DYNAMIC"
                    btnChartTypes.Enabled = True
                    UnlockChart()
                    pnlChartShowOptions.Visible = False

                Case Else
                    btnChartTypes.Enabled = False
                    BuildTrendChart(ea)
                    pnlChartShowOptions.Visible = True

            End Select

        Catch
        Finally
            ea = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Overload for callers that pass their own cell. Unlike the private one, it ignores the
    ''' loading flag and leaves btnChartTypes and pnlChartShowOptions unchanged.
    ''' </summary>
    Public Sub UpdateChart(ByVal ea As PivotCellEventArgs)

        Select Case ChartViewTabs.SelectedTabPage.Text.Trim.ToUpper
            Case "TREND"
                BuildTrendChart(ea)

            Case "MIXED SERIES"
                BuildMixedSeriesChart(ea)

            Case "YEAR OVER YEAR"
                BuildYearOverYearChart(ea)

            Case "DYNAMIC"
                Exit Sub    ' Do nothing!

            Case Else
                BuildTrendChart(ea)

        End Select
    End Sub

    Private Sub BuildTrendChart(ByVal ea As PivotCellEventArgs)

        Dim xaxistitle As String = ""

        Try

            ' When the top panel is hidden, no table is built and the chart is left as is.
            If Me.pnlTop.Visible Then  ' Test that we are showing the graph.
            Else
                Exit Sub
            End If

            ' Legend, label, marker and axis settings below all come from the default view's
            ' definition.
            Dim view As ValtaTecOlapReportView = Me.Def.Views.ItemData(DefaultViewName)

            ' The bindings below expect dtForecast, bound at the end, to hold the columns
            ' ValueType, DateCode and Value. xaxistitle is read later to set the axis title.
            BuildTrendChartDataTable(ea, xaxistitle)

            Dim args As String() = New String(0) {"Value"}

            ' Set the legend visibility
            Me.Chart.Legend.Visible = view.cChartShowLegend

            ' A new legend font is created only when the current one differs from Arial 8 regular,
            ' so most redraws create no font.
            If Me.Chart.Legend.Font Is Nothing OrElse Me.Chart.Legend.Font.Name <> "Arial" OrElse Me.Chart.Legend.Font.Size <> 8 OrElse Me.Chart.Legend.Font.Style <> System.Drawing.FontStyle.Regular Then
                Me.Chart.Legend.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
            End If


            ' Clear the current series!
            Me.Chart.Series.Clear()
            ' The data source is set again only at the end, after the series template is fully
            ' configured.
            Me.Chart.DataSource = Nothing

            ' Set the series
            Me.Chart.SeriesTemplate.ArgumentDataMember = ""
            Me.Chart.SeriesTemplate.ValueDataMembers.Clear()
            ' Each distinct ValueType value in the table becomes its own series, generated from
            ' SeriesTemplate.
            Me.Chart.SeriesDataMember = "ValueType"
            Me.Chart.SeriesTemplate.ArgumentDataMember = "DateCode"
            ' The DateTime scale means DateCode must hold date values.
            Me.Chart.SeriesTemplate.ArgumentScaleType = ScaleType.DateTime
            Me.Chart.SeriesTemplate.ValueDataMembers.AddRange(args)


            ' Set the X-Axis
            '------------------
            If Me.Chart.Diagram IsNot Nothing Then
                ' Axis settings apply only to an XYDiagram. Any other diagram keeps its current
                ' axes.
                If TypeOf (Me.Chart.Diagram) Is XYDiagram Then
                    If DirectCast(Chart.Diagram, XYDiagram).AxisX IsNot Nothing Then
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Label.Staggered = view.cChartXAxisStaggered
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Label.Angle = view.cChartXAxisAngle
                        ' The title is shown only when it is not blank. Its font keeps the current
                        ' family and takes its size from the view.
                        If xaxistitle IsNot Nothing Then
                            If xaxistitle.Trim = "" Then
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Text = ""
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Visible = False
                            Else
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Text = xaxistitle
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Visible = True
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Antialiasing = True
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Font = New Font(DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Font.FontFamily, view.cChartXAxisTitleSize, FontStyle.Regular)
                            End If
                        Else
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Text = ""
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Visible = False
                        End If


                        DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacingAuto = True
                        ' Label units and spacing follow the bucket size: every 7 days or 7 weeks,
                        ' every 6 months, or every single quarter or year. A grouping type not
                        ' listed keeps the previous axis settings.
                        Select Case Def.GroupedIntoType
                            Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Day
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 7
                            Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Week
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 7
                            Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Month
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 6
                            Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Quarter
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 1
                            Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Year
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                                DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 1
                        End Select

                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Label.Antialiasing = True


                    End If

                    If DirectCast(Chart.Diagram, XYDiagram).AxisY IsNot Nothing Then
                        ' The match is on the exact measure text. Any other text gets General
                        ' format, and every case uses precision 0.
                        Select Case Def.LastMeasureSelected
                            Case "Units"
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case "Dollars"
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case "Margin $"
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case "Margin %"
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case Else
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                        End Select
                    End If

                End If
            End If


            ' Set the type of chart
            '------------------------
            Chart.SeriesTemplate.View = New DevExpress.XtraCharts.LineSeriesView()

            ' IMPORTANT
            '-------------------
            Me.Chart.SeriesTemplate.Label.Visible = view.cChartShowLabels
            Me.Chart.SeriesTemplate.Label.Border.Visible = view.cChartShowLabelBorders


            ' Show the markers
            '-----------------
            If view.cChartLineMarker.ToUpper <> "NONE" Then
                ' The cast holds because the template view was replaced with a LineSeriesView just
                ' above.
                CType(Me.Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
            Else
                CType(Me.Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = False
            End If


            ' Binding last means the series are generated with the finished template.
            Me.Chart.DataSource = dtForecast


        Catch ex As Exception
            ' Unlike the adjustment methods, every chart error shows a box.
            bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

#End Region

#End Region

End Class
