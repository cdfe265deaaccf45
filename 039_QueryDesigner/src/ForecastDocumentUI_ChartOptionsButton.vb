' Handles the Chart Options button. It copies the default view's general, chart, axis and title
' settings into a WorkbookOptions dialog and shows it modally. If the user confirms, it writes the
' edited values back to the view and marks the document dirty. It also watches the lock-chart
' setting: turning it on saves a snapshot of the grid's collapsed state, and turning it off
' discards that snapshot. The options are then reapplied through SetReportAndChartOptions, and the
' dialog is disposed in Finally whatever the outcome.
Option Explicit On

Imports PivotGrid = DevExpress.XtraPivotGrid
Imports Utils = DevExpress.Utils
Imports System.Data.SqlClient
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.Controls
Imports QueryDesigner.Documents
Imports DevExpress.XtraPivotGrid
Imports ELDENIA
Imports BrasaZa

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Constants"

#End Region

#Region "Initialize"

    ' Chart Options button event
    Private Sub btnChartOptions_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnChartOptions.ItemClick
        Dim ViewName As String = ""
        ' Declared outside the Try so the Finally block can dispose the dialog even when an
        ' exception occurs after it is created.
        Dim opt As WorkbookOptions = Nothing
        ' Any exception in the handler is caught and dropped without a message, so the user gets
        ' no feedback if something fails.
        Try
            ViewName = DefaultViewName

            ' The lookup can return Nothing. In that case no dialog is created, opt stays Nothing,
            ' and the click does nothing.
            Dim itm As Documents.BlueSkyOlapReportView = Def.Views.ItemData(ViewName)
            If itm Is Nothing = False Then
                ' Stores the chart control's current height in the view before the dialog opens.
                ' The dialog does not hand this value back.
                itm.cChartHeight = Chart.Height

                opt = New WorkbookOptions

                'General
                opt.AllowCrossGroupVariation = itm.AllowCrossGroupVariation
                opt.UseWhitePrintView = itm.UseWhitePrintView
                opt.HorizontalScrolling = itm.HorizontalScrolling

                'Chart
                opt.ShowLabels = itm.cChartShowLabels
                opt.ShowArgumentWithData = itm.cChartShowArgumentWithData
                opt.PercentFormat = itm.cChartPercentFormat
                opt.ShowLegend = itm.cChartShowLegend
                opt.LegendAlignmentHorizontal = itm.cChartLegendAlignmentHorizontal
                opt.LegendAlignmentVertical = itm.cChartLegendAlignmentVertical
                opt.PowerPointDragOption = itm.cPowerPointDragOption
                opt.ShowLabelBorders = itm.cChartShowLabelBorders
                opt.LineMarker = itm.cChartLineMarker
                opt.RotateChart = itm.cChartRotateChart

                opt.BackgroundColor1 = itm.cChartBackColor1
                opt.BackgroundColor2 = itm.cChartBackColor2

                opt.ShowChartTitles = itm.cChartShowChartTitles
                opt.ChartTitleText1 = itm.cChartChartTitleText1
                opt.ChartTitleFontSize1 = itm.cChartChartTitleFontSize1
                opt.ChartTitleColor1 = itm.cChartChartTitleColor1
                opt.ChartTitleText2 = itm.cChartChartTitleText2
                opt.ChartTitleFontSize2 = itm.cChartChartTitleFontSize2
                opt.ChartTitleColor2 = itm.cChartChartTitleColor2

                opt.XAxisLabelVisible = itm.cChartXAxisLabelVisible
                opt.XAxisReverse = itm.cChartXAxisReverse
                opt.XAxisStaggered = itm.cChartXAxisStaggered
                opt.XAxisAngle = itm.cChartXAxisAngle
                opt.XAxisNumericFormat = itm.cChartXAxisNumericFormat
                opt.XAxisNumericPrecision = itm.cChartXAxisNumericPrecision
                opt.XAxisDateFormat = itm.cChartXAxisDateFormat
                opt.XAxisRangeAuto = itm.cChartXAxisRangeAuto
                opt.XAxisRangeMinValue = itm.cChartXAxisRangeMinValue
                opt.XAxisRangeMaxValue = itm.cChartXAxisRangeMaxValue
                opt.XAxisTitleText = itm.cChartXAxisTitleText
                opt.XAxisTitleSize = itm.cChartXAxisTitleSize
                opt.XAxisTitleColor = itm.cChartXAxisTitleColor

                opt.YAxisLabelVisible = itm.cChartYAxisLabelVisible
                opt.YAxisReverse = itm.cChartYAxisReverse
                opt.YAxisStaggered = itm.cChartYAxisStaggered
                opt.YAxisAngle = itm.cChartYAxisAngle
                opt.YAxisNumericFormat = itm.cChartYAxisNumericFormat
                opt.YAxisNumericPrecision = itm.cChartYAxisNumericPrecision
                opt.YAxisDateFormat = itm.cChartYAxisDateFormat
                opt.YAxisRangeAuto = itm.cChartYAxisRangeAuto
                opt.YAxisRangeMinValue = itm.cChartYAxisRangeMinValue
                opt.YAxisRangeMaxValue = itm.cChartYAxisRangeMaxValue
                opt.YAxisTitleText = itm.cChartYAxisTitleText
                opt.YAxisTitleSize = itm.cChartYAxisTitleSize
                opt.YAxisTitleColor = itm.cChartYAxisTitleColor

                opt.HideChart = itm.HideChart

                opt.LockChart = itm.cChartLockChart
                ' The lock state is saved before the dialog opens. After the dialog closes, it is
                ' compared with the returned value to detect a real on/off change rather than the
                ' bare current setting.
                Dim OldLockChart As Boolean = opt.LockChart

                ' Custom Y-axis labels go to the dialog as a DataTable. They are read back the
                ' same way through SetFromDataTable when the dialog is accepted.
                opt.CustomYAxisLabels = itm.cChartCustomYAxisLabels.GetDataTable

                'Report Titles
                opt.ShowReportTitles = itm.ShowViewTitles
                opt.ReportTitleText1 = itm.ViewTitleText1
                opt.ReportTitleFontSize1 = itm.ViewTitleFontSize1
                opt.ReportTitleColor1 = itm.ViewTitleColor1
                opt.ReportTitleText2 = itm.ViewTitleText2
                opt.ReportTitleFontSize2 = itm.ViewTitleFontSize2
                opt.ReportTitleColor2 = itm.ViewTitleColor2

                'General Options
                opt.LoggingFlag = False

                ' This setting belongs to the document (Def), not to the view. Changing it in the
                ' dialog affects the whole document.
                opt.UseDblClickToActivateCell = Def.UseDblClickToActivateCell

                ' Must run before ShowDialog so the dialog is configured when it first appears.
                opt.ConfigureForDemandPlanning()
                opt.ShowDialog()

                ' Values are written back only when Status is True. On cancel the view keeps its
                ' previous settings and the dirty flag is left alone.
                If opt.Status = True Then 'if menu choose yes button

                    ' Marked dirty as soon as the user confirms, even if no value actually
                    ' changed.
                    Def.IsDirty = True

                    'General
                    itm.AllowCrossGroupVariation = opt.AllowCrossGroupVariation
                    itm.UseWhitePrintView = opt.UseWhitePrintView
                    itm.HorizontalScrolling = opt.HorizontalScrolling

                    'Chart
                    itm.cChartShowLabels = opt.ShowLabels
                    itm.cChartShowLabelBorders = opt.ShowLabelBorders
                    itm.cChartShowArgumentWithData = opt.ShowArgumentWithData
                    itm.cChartPercentFormat = opt.PercentFormat
                    itm.cChartShowLegend = opt.ShowLegend
                    itm.cChartLegendAlignmentHorizontal = opt.LegendAlignmentHorizontal
                    itm.cChartLegendAlignmentVertical = opt.LegendAlignmentVertical
                    itm.cPowerPointDragOption = opt.PowerPointDragOption
                    itm.cChartLineMarker = opt.LineMarker
                    itm.cChartRotateChart = opt.RotateChart

                    itm.cChartBackColor1 = opt.BackgroundColor1
                    itm.cChartBackColor2 = opt.BackgroundColor2

                    itm.cChartShowChartTitles = opt.ShowChartTitles
                    itm.cChartChartTitleText1 = opt.ChartTitleText1
                    itm.cChartChartTitleFontSize1 = opt.ChartTitleFontSize1
                    itm.cChartChartTitleColor1 = opt.ChartTitleColor1
                    itm.cChartChartTitleText2 = opt.ChartTitleText2
                    itm.cChartChartTitleFontSize2 = opt.ChartTitleFontSize2
                    itm.cChartChartTitleColor2 = opt.ChartTitleColor2

                    'Report Titles
                    itm.ShowViewTitles = opt.ShowReportTitles
                    itm.ViewTitleText1 = opt.ReportTitleText1
                    itm.ViewTitleFontSize1 = opt.ReportTitleFontSize1
                    itm.ViewTitleColor1 = opt.ReportTitleColor1
                    itm.ViewTitleText2 = opt.ReportTitleText2
                    itm.ViewTitleFontSize2 = opt.ReportTitleFontSize2
                    itm.ViewTitleColor2 = opt.ReportTitleColor2

                    itm.cChartXAxisLabelVisible = opt.XAxisLabelVisible
                    itm.cChartXAxisReverse = opt.XAxisReverse
                    itm.cChartXAxisStaggered = opt.XAxisStaggered
                    itm.cChartXAxisAngle = opt.XAxisAngle
                    itm.cChartXAxisNumericFormat = opt.XAxisNumericFormat
                    itm.cChartXAxisNumericPrecision = opt.XAxisNumericPrecision
                    itm.cChartXAxisDateFormat = opt.XAxisDateFormat
                    itm.cChartXAxisRangeAuto = opt.XAxisRangeAuto
                    itm.cChartXAxisRangeMinValue = opt.XAxisRangeMinValue
                    itm.cChartXAxisRangeMaxValue = opt.XAxisRangeMaxValue
                    itm.cChartXAxisTitleText = opt.XAxisTitleText
                    itm.cChartXAxisTitleSize = opt.XAxisTitleSize
                    itm.cChartXAxisTitleColor = opt.XAxisTitleColor

                    itm.cChartYAxisLabelVisible = opt.YAxisLabelVisible
                    itm.cChartYAxisReverse = opt.YAxisReverse
                    itm.cChartYAxisStaggered = opt.YAxisStaggered
                    itm.cChartYAxisAngle = opt.YAxisAngle
                    itm.cChartYAxisNumericFormat = opt.YAxisNumericFormat
                    itm.cChartYAxisNumericPrecision = opt.YAxisNumericPrecision
                    itm.cChartYAxisDateFormat = opt.YAxisDateFormat
                    itm.cChartYAxisRangeAuto = opt.YAxisRangeAuto
                    itm.cChartYAxisRangeMinValue = opt.YAxisRangeMinValue
                    itm.cChartYAxisRangeMaxValue = opt.YAxisRangeMaxValue
                    itm.cChartYAxisTitleText = opt.YAxisTitleText
                    itm.cChartYAxisTitleSize = opt.YAxisTitleSize
                    itm.cChartYAxisTitleColor = opt.YAxisTitleColor

                    ' The lock flag is written back before the lock-change check below. That check
                    ' compares the dialog value with OldLockChart, not the view property.
                    itm.cChartLockChart = opt.LockChart
                    itm.HideChart = opt.HideChart

                    ' Replaces the view's custom label set with the table edited in the dialog.
                    itm.cChartCustomYAxisLabels.SetFromDataTable(opt.CustomYAxisLabels)

                    Def.UseDblClickToActivateCell = opt.UseDblClickToActivateCell

                    'If the lockings changed from off -> on or from on -> off then clear the locked state.
                    If opt.LockChart <> OldLockChart Then

                        ' Example: OldLockChart False and the user ticks Lock gives a snapshot
                        ' plus SetReportAndChartOptions(True). Ticking it off again clears the
                        ' snapshot, also with True. If the value is unchanged, the False branch
                        ' runs and any stored snapshot is kept.
                        If opt.LockChart = True Then
                            'Save the collapse state of the grid into a stream for future use
                            Try
                                ' The stream is handed to the view, which keeps it, so it is not
                                ' disposed here.
                                Dim ms As New System.IO.MemoryStream
                                grd.SaveCollapsedStateToStream(ms)
                                ms.Flush()
                                ' Rewinds to the start so whoever later reads the saved state
                                ' begins at the first byte, not at the end where writing stopped.
                                ms.Seek(0, IO.SeekOrigin.Begin)
                                ' If saving fails, the empty Catch leaves the view's previous
                                ' stream in place, and locking still continues.
                                itm.ViewCollapsedStateAtLockingMemoryStream = ms
                            Catch ex As Exception
                            End Try
                        Else
                            ' Unlocking drops the saved collapsed state, so the next lock takes a
                            ' fresh snapshot.
                            itm.ViewCollapsedStateAtLockingMemoryStream = Nothing
                        End If
                        ' The second argument is a caller label string. True is passed only when
                        ' the lock state actually changed.
                        SetReportAndChartOptions(True, "Chart Options ItemClick")
                    Else
                        SetReportAndChartOptions(False, "Chart Options ItemClick")
                    End If

                End If


            End If
        Catch ex As Exception

        Finally
            ' Runs on success, cancel and exception alike. It is skipped only when the view lookup
            ' failed and no dialog was created.
            If opt IsNot Nothing Then opt.Dispose()
        End Try
    End Sub

#End Region

End Class
