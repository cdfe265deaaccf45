' Customizes the pivot report form's chart in three ways. It rewrites each chart point's label and
' legend text using number formats taken from the pivot grid's data fields, or from the current
' view's percent format for pie, doughnut and full-stacked-bar charts. It copies the chart, the
' grid, or both stacked together to the clipboard as a JPEG image. It also runs the workbook
' options dialog, which loads the current view's chart and report settings, writes any accepted
' changes back, and refreshes the grid when KPI thresholds or the hide-empty-rows setting change.
' The label handler and the options handler both find the current view through GetCurrentViewName
' and m_Report.Views, so a percent format saved in the dialog is the one percent-style labels use
' on their next draw.
Imports BrasaZa
Imports NorteVo
Imports DevExpress.XtraGrid.Columns
Imports VIS
Imports RSIUIControls
Imports DevExpress.XtraEditors.Repository
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.PivotGrid
Imports DevExpress.XtraGrid
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts.Designer

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs once per drawn point. The series name is split on "|" into column, row and data field
    ''' items, and the label is reformatted in one of two ways. Percent-style views format the value
    ''' with the view's percent format. Other views find the matching data field and use its cell
    ''' format. The non-blank items are joined into the legend text. Any exception, such as a
    ''' non-numeric label reaching CDbl, is swallowed, so the point keeps whatever label and legend
    ''' text it had at that moment.
    ''' </summary>
    Private Sub Chart_CustomDrawSeriesPoint(ByVal sender As System.Object, ByVal e As DevExpress.XtraCharts.CustomDrawSeriesPointEventArgs) Handles Chart.CustomDrawSeriesPoint
        'Modifies the series point output display with Label and Legend Text

        Dim iCount As Integer = 0
        Dim sName As String = ""
        Dim sDisplay As String = ""
        Dim iFieldCount As Integer = 0
        Dim sSep As String = ""
        Dim bFirstItem As Boolean = True
        Dim sArgument As String = ""
        Dim sSeries As String = ""
        Dim sField As String = ""
        Dim bFound As Boolean = False
        Dim sValueFormat As String = ""
        ' Default percent mask, used whenever the view is missing or its saved format is Nothing
        ' or blank.
        Dim sPercentFormat As String = "###,##0.00%"
        Dim pgf As PivotGridField = Nothing
        Dim oView As Documents.BlueSkyOlapReportView = Nothing
        Dim sViewName As String = ""
        Try
            If TryCast(e.Series, DevExpress.XtraCharts.Series) IsNot Nothing Then
                If TryCast(e.Series, DevExpress.XtraCharts.Series).Name IsNot Nothing Then
                    'Series Name contains list of Column/Row/Data fields separated by a | character, items are:
                    '   Column Fields are the first series of fields
                    '   Row Fields are the first series of fields following the Column Fields
                    '   Data Fields are the last series of fields
                    'Based on criteria we will reconstruct the e.LabelText with the Data Field list
                    Dim aItems As String() = CType(e.Series, DevExpress.XtraCharts.Series).Name.Split("|")
                    If aItems.GetUpperBound(0) >= 0 Then
                        bFirstItem = True
                        sSep = ""
                        'Check for special chart types that require a custom format to show percentage values
                        If TypeOf (Chart.SeriesTemplate.View) Is DevExpress.XtraCharts.PieSeriesView Or _
                            TypeOf (Chart.SeriesTemplate.View) Is DevExpress.XtraCharts.Pie3DSeriesView Or _
                            TypeOf (Chart.SeriesTemplate.View) Is DevExpress.XtraCharts.Doughnut3DSeriesView Or _
                            TypeOf (Chart.SeriesTemplate.View) Is DevExpress.XtraCharts.DoughnutSeriesView Or _
                            TypeOf (Chart.SeriesTemplate.View) Is DevExpress.XtraCharts.FullStackedBarSeriesView Then
                            'Set format from the view
                            sViewName = GetCurrentViewName()
                            ' The view is looked up by the current view name. If no view is found,
                            ' sPercentFormat keeps its default.
                            oView = m_Report.Views.ItemData(sViewName)
                            If oView IsNot Nothing Then
                                sPercentFormat = oView.cChartPercentFormat
                            End If
                            ' The Nothing check must come before Trim, because calling Trim on
                            ' Nothing would throw and skip all label formatting for the point.
                            If sPercentFormat Is Nothing Then
                                sPercentFormat = "###,##0.00%"
                            End If
                            If sPercentFormat.Trim = "" Then
                                sPercentFormat = "###,##0.00%"
                            End If
                            sValueFormat = sPercentFormat
                            sArgument = ""
                            ' The argument prefix is controlled by the report-level
                            ' ChartShowArgumentWithData flag, not by the view's own setting.
                            If (e.SeriesPoint IsNot Nothing AndAlso e.SeriesPoint.Argument IsNot Nothing AndAlso m_Report.ChartShowArgumentWithData) Then sArgument = e.SeriesPoint.Argument & ": "
                            ' The VB Format "%" mask multiplies by 100. For example, a label of
                            ' "0.256" with "###,##0.00%" becomes "25.60%", or "East: 25.60%" when
                            ' the argument is shown. A non-numeric label throws here and leaves
                            ' both texts unchanged.
                            e.LabelText = sArgument & Format(CDbl(e.LabelText), sValueFormat)
                            ' For percent views the items only build the legend. Non-blank items
                            ' are joined with " | ", so the items "East", "" and "Sales" give
                            ' "East | Sales". Blank items are skipped without consuming the
                            ' first-item slot.
                            For iCount = 0 To aItems.GetUpperBound(0)
                                If aItems(iCount) IsNot Nothing Then
                                    sName = aItems(iCount)
                                    If sName.Trim <> "" Then
                                        If bFirstItem Then
                                            bFirstItem = False
                                            sSep = ""
                                        Else
                                            sSep = " | "
                                        End If
                                        If sName.Trim = "" Then
                                            'continue to next item
                                        Else
                                            sDisplay = sDisplay & sSep & sName
                                        End If
                                    End If
                                End If
                            Next
                        Else
                            'Check for drill-through or initial display by GroupName that will have a single field
                            'need to adjust expected index values and add default value - see below
                            If aItems.GetUpperBound(0) = 0 Then
                                ' A series name with no "|" holds just one item. The first
                                ' data-area field whose name does not start with the hidden-sort
                                ' prefix is appended so the loop below has a data field to match.
                                ' For example, series "East" becomes the items "East" and
                                ' "Amount". If no such field exists, the appended item is blank
                                ' and is skipped later.
                                For Each fld As PivotGridField In Me.grd.Fields
                                    If Not fld.FieldName.StartsWith("bsFnXHiddenSort") AndAlso fld.Area = PivotArea.DataArea Then
                                        'Assume the first data area element type field is the data value
                                        sField = fld.FieldName
                                        Exit For
                                    End If
                                Next
                                'Rebuild the aItems index value for processing below
                                sSeries = CType(e.Series, DevExpress.XtraCharts.Series).Name & "|" & sField
                                aItems = sSeries.Split("|")
                            End If
                            'Loop through the items and reset the label text to include the field format
                            For iCount = 0 To aItems.GetUpperBound(0)
                                ' Each non-blank item is looked up among the grid fields. A match
                                ' supplies the format and the legend caption for the label.
                                If aItems(iCount) IsNot Nothing Then
                                    sName = aItems(iCount)
                                    If sName.Trim <> "" Then
                                        'Find the pivot grid field
                                        For Each fld As PivotGridField In Me.grd.Fields
                                            ' While scanning, every data-area field outside the
                                            ' hidden-sort prefix is counted and the last one seen
                                            ' is kept in pgf. The scan stops at the first match,
                                            ' and iFieldCount is never reset between items, so the
                                            ' count is a running total across all scanned items.
                                            If fld.Area = PivotArea.DataArea AndAlso Not fld.FieldName.StartsWith("bsFnXHiddenSort_") Then
                                                pgf = fld
                                                iFieldCount = iFieldCount + 1
                                            End If
                                            ' A field matches on either its trimmed FieldName or
                                            ' its trimmed Caption. This lets a series item built
                                            ' from either one find its field.
                                            If fld.FieldName.Trim = aItems(iCount).Trim Or fld.Caption.Trim = aItems(iCount).Trim Then
                                                If fld.CellFormat.FormatString Is Nothing Then
                                                    'Exit for and don't process
                                                ElseIf fld.CellFormat.FormatString.Trim = "" Then
                                                    'Exit for and don't process
                                                Else
                                                    'We are avoiding numeric functions here because of a presumed problem with TRANSLATE.NET assembly
                                                    'we could remove the IsNumeric if comfortable
                                                    If IsNumeric(e.LabelText) Then
                                                        ' bFound records that a field's format was applied,
                                                        ' which blocks the single-field fallback below. For
                                                        ' example, a label of "1234.5" with the format
                                                        ' "#,##0.00" becomes "1,234.50". The legend then
                                                        ' shows the field's caption instead of the raw item.
                                                        bFound = True
                                                        sValueFormat = fld.CellFormat.FormatString
                                                        e.LabelText = Format(CDbl(e.LabelText), sValueFormat)
                                                        If fld.Caption IsNot Nothing AndAlso fld.Caption.Trim <> "" Then sName = fld.Caption
                                                    End If
                                                End If
                                                ' The loop leaves at the first name or caption match
                                                ' even when that field has no format string, so
                                                ' later fields with the same caption are never
                                                ' considered.
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                'this handles charts with one pivot grid data field
                                If Not bFound AndAlso iFieldCount = 1 Then
                                    If pgf IsNot Nothing AndAlso pgf.CellFormat.FormatString IsNot Nothing AndAlso pgf.CellFormat.FormatString.Trim <> "" Then
                                        'We are avoiding numeric functions here because of a presumed problem with TRANSLATE.NET assembly
                                        'we could remove the IsNumeric if comfortable
                                        If IsNumeric(e.LabelText) Then
                                            bFound = True
                                            sValueFormat = pgf.CellFormat.FormatString
                                            e.LabelText = Format(CDbl(e.LabelText), sValueFormat)
                                            If pgf.Caption IsNot Nothing AndAlso pgf.Caption.Trim <> "" Then sName = pgf.Caption
                                        End If
                                    End If
                                End If
                                'build the legend display text
                                'to avoid a redraw and overhead of size/scroll, we will maintain the legend text
                                'to be only the Data Field and an optional Column/Row area value
                                If bFirstItem Then
                                    ' In this branch the separator is chosen before the blank-name
                                    ' check, unlike the percent branch above.
                                    bFirstItem = False
                                    sSep = ""
                                Else
                                    sSep = " | "
                                End If
                                If sName.Trim <> "" Then
                                    ' sName may by now hold the matched field's caption instead of
                                    ' the raw series item.
                                    sDisplay = sDisplay & sSep & sName
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            'If Pie chart and not single series in legend, add the Column/Row Field to the Legend Text.
            '(other chart types will already show the Column/Row value by default)
            If TypeOf (Chart.SeriesTemplate.View) Is DevExpress.XtraCharts.PieSeriesView Or _
                            TypeOf (Chart.SeriesTemplate.View) Is DevExpress.XtraCharts.Pie3DSeriesView Or _
                            TypeOf (Chart.SeriesTemplate.View) Is DevExpress.XtraCharts.Doughnut3DSeriesView Or _
                            TypeOf (Chart.SeriesTemplate.View) Is DevExpress.XtraCharts.DoughnutSeriesView Then
                ' Only pie and doughnut views get the point argument appended; full-stacked bars
                ' are excluded here even though they use percent labels. For example, the legend
                ' "Sales" becomes "Sales | East".
                If e.SeriesPoint IsNot Nothing AndAlso _
                    e.SeriesPoint.Argument IsNot Nothing Then
                    sDisplay = sDisplay & " | " & e.SeriesPoint.Argument
                End If
            End If
            'Update the Legend Text
            If sDisplay IsNot Nothing AndAlso sDisplay.Trim <> "" Then
                ' The legend text is replaced only when something non-blank was built; otherwise
                ' the chart's default legend text stays.
                e.LegendText = sDisplay
            End If
        Catch ex As Exception
            'do nothing

        End Try
    End Sub

    ''' <summary>
    ''' Asks the user whether to copy the chart, the grid, or both. Each image is written to a
    ''' MemoryStream as a JPEG, rewound, and decoded back into an Image that is placed on the
    ''' clipboard. Failures are reported in a message box, and every image is disposed in the
    ''' Finally blocks.
    ''' </summary>
    Private Sub btnCopyChartToClipboard_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCopyChartToClipboard.ItemClick
        Dim oMS As New MemoryStream
        Dim oImage1 As Image = Nothing
        Dim oImage2 As Image = Nothing
        Dim oImage3 As Image = Nothing
        Dim oBitmap As Bitmap = Nothing
        Dim oSnapshotQ As ImageSnapshotQuestion
        Dim eSelection As ImageSnapshotQuestion.Selections
        ' This generator captures the grid by its window handle and returns a Bitmap.
        Dim oSS As New ScreenshotGenerator
        Dim oGraphics As Graphics = Nothing
        Dim iHeight As Integer = 0
        Dim iWidth As Integer = 0
        Dim oChartForExport As DevExpress.XtraCharts.ChartControl = Nothing
        Dim oChartMetaFile As Imaging.Metafile = Nothing

        oSnapshotQ = New ImageSnapshotQuestion
        oSnapshotQ.ShowDialog()
        ' Nothing is copied unless the dialog reports a positive status. The selection is read
        ' before the dialog reference is dropped. DoEvents processes pending window messages so
        ' the form can repaint before anything is captured.
        If oSnapshotQ.Status = True Then
            eSelection = oSnapshotQ.Selection
            oSnapshotQ = Nothing
            System.Windows.Forms.Application.DoEvents()
            Select Case eSelection

                Case ImageSnapshotQuestion.Selections.Chart
                    Try
                        ' A chart with zero width or height is skipped silently, leaving the
                        ' clipboard untouched with no message.
                        If Chart IsNot Nothing AndAlso (Chart.Width > 0 And Chart.Height > 0) Then
                            Chart.ExportToImage(oMS, System.Drawing.Imaging.ImageFormat.Jpeg)
                            If oMS IsNot Nothing Then
                                ' The stream must be rewound after writing, because
                                ' Image.FromStream reads from the current position, which is at
                                ' the end after ExportToImage.
                                oMS.Seek(0, 0)
                                oImage1 = Image.FromStream(oMS)
                                If oImage1 IsNot Nothing Then Clipboard.SetImage(oImage1)
                            End If
                        End If
                    Catch ex As Exception
                        NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                    Finally
                        ' Only the decoded image is disposed here; the stream reference is just
                        ' dropped.
                        oMS = Nothing
                        If oImage1 IsNot Nothing Then oImage1.Dispose()
                        oImage1 = Nothing
                    End Try

                Case ImageSnapshotQuestion.Selections.Grid
                    Try
                        ' The grid image comes from its window handle rather than a control
                        ' export, then goes through the same JPEG stream round trip as the chart.
                        oSS.Window = grd.Handle
                        oBitmap = oSS.Capture
                        oBitmap.Save(oMS, System.Drawing.Imaging.ImageFormat.Jpeg)
                        oMS.Seek(0, 0)
                        oImage1 = Image.FromStream(oMS)
                        If oImage1 IsNot Nothing Then Clipboard.SetImage(oImage1)
                    Catch ex As Exception
                        NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                    Finally
                        oMS = Nothing
                        If oBitmap IsNot Nothing Then oBitmap.Dispose()
                        If oImage1 IsNot Nothing Then oImage1.Dispose()
                        oImage1 = Nothing
                    End Try

                ' Combines both images into one. A chart export failure is caught in the inner Try
                ' and leaves oImage1 as Nothing, so the grid alone is still copied.
                Case ImageSnapshotQuestion.Selections.Both
                    Try
                        Try
                            oImage1 = Nothing
                            If Chart IsNot Nothing AndAlso (Chart.Width > 0 And Chart.Height > 0) Then
                                Chart.ExportToImage(oMS, System.Drawing.Imaging.ImageFormat.Jpeg)
                                If oMS IsNot Nothing Then
                                    oMS.Seek(0, 0)
                                    oImage1 = Image.FromStream(oMS)
                                End If
                            End If
                        Catch ex As Exception
                            oImage1 = Nothing
                        End Try
                        oMS = Nothing
                        ' A fresh stream is created for each image because a GDI+ Image created
                        ' from a stream keeps reading that stream. Reusing the chart's stream
                        ' would overwrite data that oImage1 still depends on.
                        oMS = New System.IO.MemoryStream
                        oSS.Window = grd.Handle
                        oBitmap = oSS.Capture
                        oBitmap.Save(oMS, System.Drawing.Imaging.ImageFormat.Jpeg)
                        oMS.Seek(0, 0)
                        oImage2 = Image.FromStream(oMS)
                        oMS = Nothing
                        oMS = New System.IO.MemoryStream
                        If oImage1 IsNot Nothing Then
                            ' The canvas height is the sum of both heights, and its width is taken
                            ' from the chart when there is one. For example, a chart of 800x300
                            ' and a grid of 600x400 give an 800x700 canvas.
                            iHeight = oImage1.Height + oImage2.Height
                        Else
                            iHeight = oImage2.Height
                        End If
                        If oImage1 IsNot Nothing Then
                            iWidth = oImage1.Width
                        Else
                            iWidth = oImage2.Width
                        End If
                        ' The captured grid bitmap is no longer needed because oImage2 holds its
                        ' decoded copy, so the variable is freed and reused for the composite
                        ' canvas.
                        oBitmap.Dispose()
                        oBitmap = New Bitmap(iWidth, iHeight)
                        oGraphics = Graphics.FromImage(oBitmap)
                        If oImage2 IsNot Nothing Then
                            ' The grid is drawn at the top, and the chart is placed below it at y
                            ' equal to the grid's height, 400 in the example above.
                            oGraphics.DrawImage(oImage2, New Point(0, 0))
                        End If
                        If oImage1 IsNot Nothing Then
                            oGraphics.DrawImage(oImage1, New Point(0, oImage2.Height))
                        End If
                        oGraphics.Dispose()
                        oGraphics = Nothing
                        ' The composite is encoded as JPEG and decoded again, like the single
                        ' images, before it goes to the clipboard.
                        oBitmap.Save(oMS, System.Drawing.Imaging.ImageFormat.Jpeg)
                        If oMS IsNot Nothing Then
                            oMS.Seek(0, 0)
                            oImage3 = Image.FromStream(oMS)
                            If oImage3 IsNot Nothing Then Clipboard.SetImage(oImage3)
                        End If
                    Catch ex As Exception
                        NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                    Finally
                        ' Each image, the graphics object and the canvas are disposed whether or
                        ' not the copy succeeded.
                        oMS = Nothing
                        If oImage1 IsNot Nothing Then oImage1.Dispose()
                        If oImage2 IsNot Nothing Then oImage2.Dispose()
                        If oGraphics IsNot Nothing Then
                            oGraphics.Dispose()
                            oGraphics = Nothing
                        End If
                        If oImage3 IsNot Nothing Then oImage3.Dispose()
                        If oBitmap IsNot Nothing Then oBitmap.Dispose()
                        oImage1 = Nothing
                    End Try

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Copies the current view's chart, title, axis and KPI settings, plus the report-level editor,
    ''' logging, filter and highlighting settings, into the WorkbookOptions dialog. On OK, it copies
    ''' the edited values back and applies them with SetReportAndChartOptions. The grid's data is
    ''' refreshed in Finally only when a change needs recalculation. Any exception in the main body
    ''' is swallowed.
    ''' </summary>
    Private Sub btnConfigureChart_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnConfigureChart.ItemClick
        Dim sViewName As String = ""
        Dim bRefreshChart As Boolean = False
        Dim oWBOptions As WorkbookOptions
        Dim msTempStream As MemoryStream
        Dim bLockChartOldValue As Boolean
        Dim bHideEmptyRowsOldValue As Boolean
        Dim oView As Documents.BlueSkyOlapReportView

        Try
            sViewName = GetCurrentViewName()
            oView = m_Report.Views.ItemData(sViewName)

            If oView IsNot Nothing Then
                ' The chart's current height and its share of the form's height are saved on the
                ' view before the dialog opens, so they are kept even if the dialog is cancelled.
                ' For example, 300 out of 900 gives 0.33.
                oView.cChartHeight = Chart.Height
                oView.cChartHeightPercent = CDec(Chart.Height / Me.Height)
                ' The last constructor argument is True only when the current user owns the
                ' report.
                oWBOptions = New WorkbookOptions(m_Report.WebServiceURL, _
                                                           m_Report.DatasetManager.Timeout, _
                                                           m_Report.AppSeparator, _
                                                           m_Report.CurrentUserId, _
                                                           m_Report.CurrentUserName, _
                                                           IIf(m_Report.OwnerId = m_Report.CurrentUserId, True, False))
                oWBOptions.AllowCrossGroupVariation = oView.AllowCrossGroupVariation
                oWBOptions.UseWhitePrintView = oView.UseWhitePrintView
                oWBOptions.HorizontalScrolling = oView.HorizontalScrolling
                oWBOptions.ShowLabels = oView.cChartShowLabels
                oWBOptions.ShowArgumentWithData = oView.cChartShowArgumentWithData
                oWBOptions.PercentFormat = oView.cChartPercentFormat
                oWBOptions.ShowLegend = oView.cChartShowLegend
                oWBOptions.LegendAlignmentHorizontal = oView.cChartLegendAlignmentHorizontal
                oWBOptions.LegendAlignmentVertical = oView.cChartLegendAlignmentVertical
                oWBOptions.PowerPointDragOption = oView.cPowerPointDragOption
                oWBOptions.ShowLabelBorders = oView.cChartShowLabelBorders
                oWBOptions.LineMarker = oView.cChartLineMarker
                oWBOptions.RotateChart = oView.cChartRotateChart
                oWBOptions.BackgroundColor1 = oView.cChartBackColor1
                oWBOptions.BackgroundColor2 = oView.cChartBackColor2
                oWBOptions.ShowChartTitles = oView.cChartShowChartTitles
                oWBOptions.ChartTitleText1 = oView.cChartChartTitleText1
                oWBOptions.ChartTitleFontSize1 = oView.cChartChartTitleFontSize1
                oWBOptions.ChartTitleColor1 = oView.cChartChartTitleColor1
                oWBOptions.ChartTitleText2 = oView.cChartChartTitleText2
                oWBOptions.ChartTitleFontSize2 = oView.cChartChartTitleFontSize2
                oWBOptions.ChartTitleColor2 = oView.cChartChartTitleColor2
                oWBOptions.XAxisLabelVisible = oView.cChartXAxisLabelVisible
                oWBOptions.XAxisReverse = oView.cChartXAxisReverse
                oWBOptions.XAxisStaggered = oView.cChartXAxisStaggered
                oWBOptions.XAxisAngle = oView.cChartXAxisAngle
                oWBOptions.XAxisNumericFormat = oView.cChartXAxisNumericFormat
                oWBOptions.XAxisNumericPrecision = oView.cChartXAxisNumericPrecision
                oWBOptions.XAxisDateFormat = oView.cChartXAxisDateFormat
                oWBOptions.XAxisRangeAuto = oView.cChartXAxisRangeAuto
                oWBOptions.XAxisRangeMinValue = oView.cChartXAxisRangeMinValue
                oWBOptions.XAxisRangeMaxValue = oView.cChartXAxisRangeMaxValue
                oWBOptions.XAxisTitleText = oView.cChartXAxisTitleText
                oWBOptions.XAxisTitleSize = oView.cChartXAxisTitleSize
                oWBOptions.XAxisTitleColor = oView.cChartXAxisTitleColor
                oWBOptions.YAxisLabelVisible = oView.cChartYAxisLabelVisible
                oWBOptions.YAxisReverse = oView.cChartYAxisReverse
                oWBOptions.YAxisStaggered = oView.cChartYAxisStaggered
                oWBOptions.YAxisAngle = oView.cChartYAxisAngle
                oWBOptions.YAxisNumericFormat = oView.cChartYAxisNumericFormat
                oWBOptions.YAxisNumericPrecision = oView.cChartYAxisNumericPrecision
                oWBOptions.YAxisDateFormat = oView.cChartYAxisDateFormat
                oWBOptions.YAxisRangeAuto = oView.cChartYAxisRangeAuto
                oWBOptions.YAxisRangeMinValue = oView.cChartYAxisRangeMinValue
                oWBOptions.YAxisRangeMaxValue = oView.cChartYAxisRangeMaxValue
                oWBOptions.YAxisTitleText = oView.cChartYAxisTitleText
                oWBOptions.YAxisTitleSize = oView.cChartYAxisTitleSize
                oWBOptions.YAxisTitleColor = oView.cChartYAxisTitleColor
                oWBOptions.HideChart = oView.HideChart
                oWBOptions.LockChart = oView.cChartLockChart
                ' The lock flag's value before the dialog is kept so a toggle can be detected
                ' after it closes.
                bLockChartOldValue = oWBOptions.LockChart
                'Table needed for datagrid
                oWBOptions.CustomYAxisLabels = oView.cChartCustomYAxisLabels.GetDataTable
                oWBOptions.ShowReportTitles = oView.ShowViewTitles
                oWBOptions.ReportTitleText1 = oView.ViewTitleText1
                oWBOptions.ReportTitleFontSize1 = oView.ViewTitleFontSize1
                oWBOptions.ReportTitleColor1 = oView.ViewTitleColor1
                oWBOptions.ReportTitleText2 = oView.ViewTitleText2
                oWBOptions.ReportTitleFontSize2 = oView.ViewTitleFontSize2
                oWBOptions.ReportTitleColor2 = oView.ViewTitleColor2
                oWBOptions.LoggingFlag = m_Report.LoggingFlag
                oWBOptions.DownloadZENTAVIOLog = m_Report.DownloadZENTAVIOLog
                oWBOptions.KPIPercLessThan = oView.KPIPercLessThan
                oWBOptions.KPIPercBetweenMin = oView.KPIPercBetweenMin
                oWBOptions.KPIPercBetweenMax = oView.KPIPercBetweenMax
                oWBOptions.KPIPercGreaterThan = oView.KPIPercGreaterThan

                oWBOptions.EditorId = m_Report.EditorId
                oWBOptions.EditorName = m_Report.EditorName
                oWBOptions.EditorEnabled = m_Report.EditorEnabled
                oWBOptions.GlobalFiltersEnabled = m_Report.GlobalFiltersEnabled
                oWBOptions.HideEmptyRows = oView.HideEmptyRows
                ' The hide-empty-rows value before the dialog is kept, because a change to it
                ' forces a data refresh.
                bHideEmptyRowsOldValue = oView.HideEmptyRows

                'New column/row highlighting option
                oWBOptions.AllowRowColumnHighlighting = m_Report.AllowRowColumnHighlighting

                ' The KPI tab is always shown from this entry point.
                oWBOptions.KPITabVisible = True
                oWBOptions.ShowDialog()
                ' When the dialog is cancelled, nothing below runs, so only the chart height saved
                ' earlier changes.
                If oWBOptions.Status Then
                    If oWBOptions.EditorChangedFlag Then
                        ' When the editor selection changed, the existing editor runtime is
                        ' cleaned up and released, leaving m_EditorRuntime as Nothing.
                        If m_EditorRuntime IsNot Nothing Then
                            m_EditorRuntime.Cleanup()
                            m_EditorRuntime = Nothing
                        End If
                    End If
                    m_Report.AllowRowColumnHighlighting = oWBOptions.AllowRowColumnHighlighting
                    m_Report.LoggingFlag = oWBOptions.LoggingFlag
                    m_Report.DownloadZENTAVIOLog = oWBOptions.DownloadZENTAVIOLog
                    oView.AllowCrossGroupVariation = oWBOptions.AllowCrossGroupVariation
                    oView.UseWhitePrintView = oWBOptions.UseWhitePrintView
                    oView.HorizontalScrolling = oWBOptions.HorizontalScrolling
                    oView.cChartShowLabels = oWBOptions.ShowLabels
                    oView.cChartShowLabelBorders = oWBOptions.ShowLabelBorders
                    oView.cChartShowArgumentWithData = oWBOptions.ShowArgumentWithData
                    oView.cChartPercentFormat = oWBOptions.PercentFormat
                    oView.cChartShowLegend = oWBOptions.ShowLegend
                    oView.cChartLegendAlignmentHorizontal = oWBOptions.LegendAlignmentHorizontal
                    oView.cChartLegendAlignmentVertical = oWBOptions.LegendAlignmentVertical
                    oView.cPowerPointDragOption = CType(oWBOptions.PowerPointDragOption, Documents.BlueSkyOlapReportView.cPowerPointDragOptions)
                    oView.cChartLineMarker = oWBOptions.LineMarker

                    oView.cChartRotateChart = oWBOptions.RotateChart
                    oView.cChartBackColor1 = oWBOptions.BackgroundColor1
                    oView.cChartBackColor2 = oWBOptions.BackgroundColor2
                    oView.cChartShowChartTitles = oWBOptions.ShowChartTitles
                    oView.cChartChartTitleText1 = oWBOptions.ChartTitleText1
                    oView.cChartChartTitleFontSize1 = oWBOptions.ChartTitleFontSize1
                    oView.cChartChartTitleColor1 = oWBOptions.ChartTitleColor1
                    oView.cChartChartTitleText2 = oWBOptions.ChartTitleText2
                    oView.cChartChartTitleFontSize2 = oWBOptions.ChartTitleFontSize2
                    oView.cChartChartTitleColor2 = oWBOptions.ChartTitleColor2
                    oView.ShowViewTitles = oWBOptions.ShowReportTitles
                    oView.ViewTitleText1 = oWBOptions.ReportTitleText1
                    oView.ViewTitleFontSize1 = oWBOptions.ReportTitleFontSize1
                    oView.ViewTitleColor1 = oWBOptions.ReportTitleColor1
                    oView.ViewTitleText2 = oWBOptions.ReportTitleText2
                    oView.ViewTitleFontSize2 = oWBOptions.ReportTitleFontSize2
                    oView.ViewTitleColor2 = oWBOptions.ReportTitleColor2
                    oView.cChartXAxisLabelVisible = oWBOptions.XAxisLabelVisible
                    oView.cChartXAxisReverse = oWBOptions.XAxisReverse
                    oView.cChartXAxisStaggered = oWBOptions.XAxisStaggered
                    oView.cChartXAxisAngle = oWBOptions.XAxisAngle
                    oView.cChartXAxisNumericFormat = oWBOptions.XAxisNumericFormat
                    oView.cChartXAxisNumericPrecision = oWBOptions.XAxisNumericPrecision
                    oView.cChartXAxisDateFormat = oWBOptions.XAxisDateFormat
                    oView.cChartXAxisRangeAuto = oWBOptions.XAxisRangeAuto
                    oView.cChartXAxisRangeMinValue = oWBOptions.XAxisRangeMinValue
                    oView.cChartXAxisRangeMaxValue = oWBOptions.XAxisRangeMaxValue
                    oView.cChartXAxisTitleText = oWBOptions.XAxisTitleText
                    oView.cChartXAxisTitleSize = oWBOptions.XAxisTitleSize
                    oView.cChartXAxisTitleColor = oWBOptions.XAxisTitleColor
                    oView.cChartYAxisLabelVisible = oWBOptions.YAxisLabelVisible
                    oView.cChartYAxisReverse = oWBOptions.YAxisReverse
                    oView.cChartYAxisStaggered = oWBOptions.YAxisStaggered
                    oView.cChartYAxisAngle = oWBOptions.YAxisAngle
                    oView.cChartYAxisNumericFormat = oWBOptions.YAxisNumericFormat
                    oView.cChartYAxisNumericPrecision = oWBOptions.YAxisNumericPrecision
                    oView.cChartYAxisDateFormat = oWBOptions.YAxisDateFormat
                    oView.cChartYAxisRangeAuto = oWBOptions.YAxisRangeAuto
                    oView.cChartYAxisRangeMinValue = oWBOptions.YAxisRangeMinValue
                    oView.cChartYAxisRangeMaxValue = oWBOptions.YAxisRangeMaxValue
                    oView.cChartYAxisTitleText = oWBOptions.YAxisTitleText
                    oView.cChartYAxisTitleSize = oWBOptions.YAxisTitleSize
                    oView.cChartYAxisTitleColor = oWBOptions.YAxisTitleColor
                    oView.cChartLockChart = oWBOptions.LockChart

                    ' A chart that was hidden and is now shown gets a default height of 250 and a
                    ' 35% share of the form.
                    If oView.HideChart And oWBOptions.HideChart = False Then
                        oView.cChartHeight = 250
                        oView.cChartHeightPercent = 0.35
                    End If
                    oView.HideChart = oWBOptions.HideChart
                    oView.cChartCustomYAxisLabels.SetFromDataTable(oWBOptions.CustomYAxisLabels)
                    ' The KPI thresholds are compared before the view is overwritten. This order
                    ' matters: assigning first would hide the change and skip the recalculation of
                    ' KPI flags and colors.
                    If oView.KPIPercLessThan <> oWBOptions.KPIPercLessThan Or _
                        oView.KPIPercBetweenMin <> oWBOptions.KPIPercBetweenMin Or _
                        oView.KPIPercBetweenMax <> oWBOptions.KPIPercBetweenMax Or _
                        oView.KPIPercGreaterThan <> oWBOptions.KPIPercGreaterThan Then
                        bRefreshChart = True    'Need to recalc KPI result flags and colors
                    End If
                    oView.KPIPercLessThan = oWBOptions.KPIPercLessThan
                    oView.KPIPercBetweenMin = oWBOptions.KPIPercBetweenMin
                    oView.KPIPercBetweenMax = oWBOptions.KPIPercBetweenMax
                    oView.KPIPercGreaterThan = oWBOptions.KPIPercGreaterThan

                    'Memimize effect of changing hide empty rows
                    m_Report.EditorId = oWBOptions.EditorId
                    m_Report.EditorName = oWBOptions.EditorName
                    m_Report.EditorEnabled = oWBOptions.EditorEnabled
                    m_Report.GlobalFiltersEnabled = oWBOptions.GlobalFiltersEnabled
                    'Restore all filters in case changing the global filters setting changes the filter layer
                    If m_Report.GlobalFiltersEnabled Then
                        ' When global filters are enabled, the current filters are captured so the
                        ' filter layer matches the new setting.
                        CaptureCurrentFilters("Config Options ItemClick")
                    End If

                    oView.HideEmptyRows = oWBOptions.HideEmptyRows
                    ' Any change to hide-empty-rows sets the refresh flag, so the grid data is
                    ' reloaded in Finally.
                    If oView.HideEmptyRows <> bHideEmptyRowsOldValue Then
                        bRefreshChart = True    'Causes whole pivot grid refresh from chart refresh intentionally
                    End If
                    ' A change to the lock flag calls SetReportAndChartOptions with True;
                    ' otherwise it is called with False. Locking saves the grid's collapsed state
                    ' to a stream rewound to its start and hands it to the view. Unlocking clears
                    ' that saved state.
                    If oWBOptions.LockChart <> bLockChartOldValue Then
                        If oWBOptions.LockChart Then
                            Try
                                msTempStream = New MemoryStream
                                grd.SaveCollapsedStateToStream(msTempStream)
                                msTempStream.Flush()
                                msTempStream.Seek(0, SeekOrigin.Begin)
                                ' If saving the collapsed state fails, the view keeps its previous
                                ' stream.
                                oView.ViewCollapsedStateAtLockingMemoryStream = msTempStream
                            Catch ex As Exception
                                'do nothing - don't change the collapsed state memory stream
                            End Try
                        Else
                            oView.ViewCollapsedStateAtLockingMemoryStream = Nothing
                        End If
                        SetReportAndChartOptions(True, "Chart Options ItemClick")
                    Else
                        SetReportAndChartOptions(False, "Chart Options ItemClick")
                    End If

                End If
            End If

        Catch ex As Exception
            'do nothing
        Finally
            ' This runs in Finally, so the refresh still happens when an exception occurs after
            ' the flag was set. The wait cursor and loading panel are restored in the inner
            ' Finally even if RefreshData throws.
            If bRefreshChart Then
                Try
                    Me.Cursor = Cursors.WaitCursor
                    Me.ShowLoadingPanel("Refreshing values....")
                    grd.RefreshData()      'Changed from FullRefresh()
                Catch ex As Exception

                Finally
                    HideLoadingPanel()
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End Try

    End Sub

End Class
End Namespace
