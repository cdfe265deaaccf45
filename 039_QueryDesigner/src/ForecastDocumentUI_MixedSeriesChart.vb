' Rebuilds the forecast chart from scratch each time it is called. It first calls
' BuildMixedSeriesChartDataTable with the pivot cell event and the X-axis title variable, then
' clears every earlier series and binding. Each ticked checkbox adds its own series bound to its
' own data table, all reading the DateCode argument column and the Value column: history is drawn
' as bars and the forecasts as lines. Label, legend, marker and axis-label settings come from the
' definition's default view, the X-axis date unit follows the bucket grouping, and the Y-axis
' number format follows the last measure selected. Any exception is shown in a message box instead
' of reaching the caller.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization.Formatters.Binary

Imports DevExpress
Imports DevExpress.Data
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraNavBar

Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Base

Imports DevExpress.XtraPivotGrid

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Imports ELDENIA.Framework
Imports ELDENIA.InventoryManagement
Imports ELDENIA.VendorIntegration
Imports ELDENIA.Interfaces
Imports ELDENIA.POS
Imports ELDENIA.MarketAnalysis
Imports ELDENIA.MarketAnalysis.SQLHelper

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The pivot cell event argument is used only by being passed on to
    ''' BuildMixedSeriesChartDataTable; nothing else here reads it.
    ''' </summary>
    Private Sub BuildMixedSeriesChart(ByVal ea As PivotCellEventArgs)

        ' Starts empty, and if it is still Nothing or blank when the axes are set up, the X-axis
        ' title is cleared and hidden rather than left showing an earlier title.
        Dim XAxisTitle As String = ""
        Dim s As Series = Nothing
        Dim s2a As Series = Nothing
        Dim s2b As Series = Nothing
        Dim s2c As Series = Nothing

        ' One value column name shared by all four series, so every bound table must expose a
        ' numeric column called Value.
        Dim aValueDataMember() As String = {"Value"}
        Dim ArgumentName As String = ""
        Dim ValueName As String = ""


        Try
            ' Leaving here before anything is cleared means a hidden top panel keeps whatever
            ' chart was drawn last.
            If Not Me.pnlTop.Visible Then Exit Sub


            ' This saved view supplies every display toggle used below: labels, label borders,
            ' legend, line markers, axis label stagger and angle, and title size.
            Dim cv As Documents.BlueSkyOlapReportView = Me.Def.Views.ItemData(ForecastDocumentUI.DefaultViewName)

            ' Runs before the chart is cleared and rebound, so the data tables and XAxisTitle used
            ' below are read only after it returns.
            BuildMixedSeriesChartDataTable(ea, XAxisTitle)
            ArgumentName = "DateCode"
            ValueName = "Value"

            Chart.Legend.Visible = cv.cChartShowLegend
            Chart.Legend.Font = New Font("Arial", 8, FontStyle.Regular)

            ' Clearing the data source, SeriesDataMember and template members stops the chart from
            ' generating template series next to the explicit series added below.
            Chart.Series.Clear()
            Chart.DataSource = Nothing
            Chart.SeriesTemplate.ArgumentDataMember = ""
            Chart.SeriesTemplate.ValueDataMembers.Clear()
            Chart.SeriesDataMember = ""
            Chart.SeriesTemplate.ArgumentDataMember = ""

            ' ArgumentScaleType DateTime makes the chart treat DateCode values as dates, so that
            ' column must hold values convertible to DateTime.
            If Me.chkShowHistory.Checked Then
                s = New Series("History", ViewType.Bar)
                s.ArgumentDataMember = ArgumentName
                s.ValueDataMembers.AddRange(aValueDataMember)
                s.ArgumentScaleType = ScaleType.DateTime
                s.ValueScaleType = ScaleType.Numerical
                s.PointOptions.PointView = PointView.Values
                s.Label.Visible = cv.cChartShowLabels
                s.Label.Border.Visible = cv.cChartShowLabelBorders
                s.Label.ResolveOverlappingMode = ResolveOverlappingMode.Default
                s.DataSource = Me.dtHistory
                Chart.Series.Add(s)
            End If

            ' The forecast series goes into Chart.Series after the history series, so it is listed
            ' after it in the legend.
            If Me.chkShowForecast.Checked Then
                s2a = New Series("Forecast", ViewType.Line)
                s2a.ArgumentDataMember = ArgumentName
                s2a.ValueDataMembers.AddRange(aValueDataMember)
                s2a.ArgumentScaleType = ScaleType.DateTime
                s2a.ValueScaleType = ScaleType.Numerical
                s2a.PointOptions.PointView = PointView.Values
                s2a.Label.Visible = cv.cChartShowLabels
                s2a.Label.Border.Visible = cv.cChartShowLabelBorders
                s2a.Label.ResolveOverlappingMode = ResolveOverlappingMode.Default

                'cChartLineMarker
                If cv.cChartLineMarker.ToUpper <> "NONE" Then
                    ' The cast holds because a series created with ViewType.Line gets a
                    ' LineSeriesView.
                    CType(s2a.View, LineSeriesView).LineMarkerOptions.Visible = True
                Else
                    CType(s2a.View, LineSeriesView).LineMarkerOptions.Visible = False
                End If


                s2a.DataSource = Me.dtForecast
                Chart.Series.Add(s2a)
            End If


            ' Optimistic and pessimistic lines share one checkbox, so they are always shown or
            ' hidden as a pair.
            If Me.chkShowOptimisticPessimistic.Checked Then
                'optimistic
                s2b = New Series("Optimistic Forecast", ViewType.Line)
                s2b.ArgumentDataMember = ArgumentName
                s2b.ValueDataMembers.AddRange(aValueDataMember)
                s2b.ArgumentScaleType = ScaleType.DateTime
                s2b.ValueScaleType = ScaleType.Numerical
                s2b.PointOptions.PointView = PointView.Values
                s2b.Label.Visible = cv.cChartShowLabels
                s2b.Label.Border.Visible = cv.cChartShowLabelBorders
                s2b.Label.ResolveOverlappingMode = ResolveOverlappingMode.Default

                'cChartLineMarker
                If cv.cChartLineMarker.ToUpper <> "NONE" Then
                    CType(s2b.View, LineSeriesView).LineMarkerOptions.Visible = True
                Else
                    CType(s2b.View, LineSeriesView).LineMarkerOptions.Visible = False
                End If


                s2b.DataSource = Me.dtOptiForecast
                Chart.Series.Add(s2b)
            End If
            ' Same checkbox as the optimistic block, so this block runs exactly when that one
            ' does, and pessimistic is added last.
            If Me.chkShowOptimisticPessimistic.Checked Then
                'pessimistic
                s2c = New Series("Pessimistic Forecast", ViewType.Line)
                s2c.ArgumentDataMember = ArgumentName
                s2c.ValueDataMembers.AddRange(aValueDataMember)
                s2c.ArgumentScaleType = ScaleType.DateTime
                s2c.ValueScaleType = ScaleType.Numerical
                s2c.PointOptions.PointView = PointView.Values
                s2c.Label.Visible = cv.cChartShowLabels
                s2c.Label.Border.Visible = cv.cChartShowLabelBorders
                s2c.Label.ResolveOverlappingMode = ResolveOverlappingMode.Default

                'cChartLineMarker
                If cv.cChartLineMarker.ToUpper <> "NONE" Then
                    CType(s2c.View, LineSeriesView).LineMarkerOptions.Visible = True
                Else
                    CType(s2c.View, LineSeriesView).LineMarkerOptions.Visible = False
                End If


                s2c.DataSource = Me.dtPessForecast
                Chart.Series.Add(s2c)
            End If

            Chart.Legend.Visible = cv.cChartShowLegend
            Chart.Legend.Font = New Font("Arial", 8, FontStyle.Regular)


            ' Axis settings are applied only when an XY diagram is present; with no series added
            ' the chart may have no diagram, and then the axes are left as they were.
            If Not Chart.Diagram Is Nothing Then
                If TypeOf Chart.Diagram Is XYDiagram Then
                    If Not CType(Chart.Diagram, XYDiagram).AxisX Is Nothing Then
                        CType(Chart.Diagram, XYDiagram).AxisX.Label.Staggered = cv.cChartXAxisStaggered
                        CType(Chart.Diagram, XYDiagram).AxisX.Label.Angle = cv.cChartXAxisAngle
                        If Not XAxisTitle Is Nothing Then
                            If XAxisTitle.Trim <> "" Then
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Text = XAxisTitle
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Visible = True
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Antialiasing = True

                                ' Keeps the title's current font family and only changes the size,
                                ' so a cChartXAxisTitleSize of 12 gives a 12-point regular title
                                ' in the same typeface.
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Font = New Font(CType(Chart.Diagram, XYDiagram).AxisX.Title.Font.FontFamily, CSng(cv.cChartXAxisTitleSize), FontStyle.Regular)

                            Else
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Text = ""
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Visible = False
                            End If
                        Else
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.Text = ""
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.Visible = False
                        End If

                        ' The bucket grouping picks the date unit, label format and grid step; for
                        ' example daily buckets put a gridline every 7 days, while monthly buckets
                        ' put one every month labelled with the month abbreviation, a comma and
                        ' the four-digit year. Any other grouping leaves the unit and format as
                        ' they were.
                        Select Case Me.Def.GroupedIntoType
                            Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Day

                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"

                                CType(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 7

                            Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Week

                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"

                                ' With week as the measure unit this spacing is counted in weeks,
                                ' giving one gridline per seven weekly buckets.
                                CType(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 7

                            Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Month

                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"

                                CType(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 1

                            Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Quarter

                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"

                                ' Counted in quarters here, so every quarterly bucket gets its own
                                ' gridline and label.
                                CType(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 1

                            Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Year

                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"

                                CType(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 1

                        End Select

                        CType(Chart.Diagram, XYDiagram).AxisX.Label.Antialiasing = True
                        ' Switching off automatic spacing makes the GridSpacing chosen above take
                        ' effect instead of a spacing the chart picks itself.
                        CType(Chart.Diagram, XYDiagram).AxisX.GridSpacingAuto = False

                    End If
                    If Not CType(Chart.Diagram, XYDiagram).AxisY Is Nothing Then


                        'set axis values. 
                        Select Case Me.Def.LastMeasureSelected
                            Case "Units"
                                ' FixedPoint with precision 0 shows unit counts as whole numbers
                                ' with no grouping separators.
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.FixedPoint
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case "Dollars"
                                ' Number format adds group separators, so 12345.6 is shown as
                                ' 12,346 with precision 0.
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number

                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case "Margin $"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case "Margin %"
                                ' Percent format multiplies by 100 for display, so a stored margin
                                ' of 0.25 appears as 25%.
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case Else
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0

                        End Select

                    End If

                End If


            End If

            Exit Sub

        Catch ex As Exception
            ' Errors from any step, including the data table build, are reported as an
            ' informational box, and the chart keeps whatever partly built state it had reached
            ' when the error occurred.
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try

    End Sub

End Class
