' Drives the report form's chart. It picks the saved palette and rewrites point labels and legend
' text for pie, doughnut and full-stacked-bar views. It copies the chart, the grid or both to the
' clipboard as images, and edits the current view's chart settings through a WorkbookOptions
' dialog. Every path works on the form's Chart control and on m_Report, and the per-view settings
' are found by looking up GetCurrentViewName() in m_Report.Views. Changed settings take effect by
' calling SetReportAndChartOptions. The palette code depends on BarMenuChartPalette listing its
' items in the same order as Chart.GetPaletteNames.
Imports VIS.DatabaseManager
Imports BrasaZa.DataControlUtilities
Imports BrasaZa
Imports DevExpress.XtraCharts
Imports System.Runtime.InteropServices
Imports System.IO
Imports QueryDesigner.Utils
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraLayout
Imports QueryDesigner.Documents
Imports ZalbeZo.Drawing
Imports System.drawing.printing
Imports VIS.Constants
Imports System.Drawing.Color
Imports Microsoft.VisualBasic.Information
Imports QueryDesigner.Utils.FieldFunctions
Imports VIS.Utils
Imports Aspose.Cells
Imports QueryDesigner.Aspose
Imports VIS
Imports QueryDesigner.My.Resources

Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Members "
#End Region

#Region " Private Functions & Properties "

    ''' <summary>
    ''' Restores the report's last palette by reusing the menu click handler rather than setting the
    ''' palette directly. The menu link is chosen by position, so the palette menu must hold one
    ''' link per palette name, in the same order as the names returned by the chart.
    ''' </summary>
    Public Sub InitChartPalette()
        Dim PaletteNames() As String = Chart.GetPaletteNames
        Dim PaletteIndex As Integer = 0
        Dim Counter As Integer = 0

        ' The Nothing test must come before the Trim test below, because calling Trim on Nothing
        ' would throw. Together the two tests give "Chameleon" to both a missing name and a blank
        ' or whitespace-only name.
        If m_Report.LastChartPaletteName Is Nothing Then
            m_Report.LastChartPaletteName = "Chameleon" ' *** Default palette
        End If
        If m_Report.LastChartPaletteName.Trim = "" Then
            m_Report.LastChartPaletteName = "Chameleon" ' *** Default palette
        End If
        ' This is a linear scan with no early exit, so if a name appears twice the last match
        ' wins. If nothing matches, PaletteIndex stays 0 and the first menu entry is used. For
        ' example, with names {"Nature", "Chameleon", "Flat"} and the stored name "Chameleon", the
        ' index becomes 1.
        While (Counter < PaletteNames.Length)
            If PaletteNames(Counter) = m_Report.LastChartPaletteName Then PaletteIndex = Counter
            Counter += 1
        End While
        ' With no palettes there is nothing to select, so the method stops before it reads any
        ' menu link.
        If PaletteNames.Length <= 0 Then Return
        ' Takes the menu link at the same position as the matched palette name; TryCast gives
        ' Nothing if that link's item is not a BarCheckItem.
        Dim BarItem As DevExpress.XtraBars.BarCheckItem = TryCast( _
          BarMenuChartPalette.ItemLinks(PaletteIndex).Item, _
                    DevExpress.XtraBars.BarCheckItem)
        If Not BarMenuChartPalette Is Nothing Then
            ' Builds a synthetic ItemClickEventArgs with BarManager1 as the sender, so the palette
            ' is applied through the same code that runs on a real menu click. The item is then
            ' ticked so the menu shows the active palette.
            miPaletteName_Click(BarManager1, New DevExpress.XtraBars.ItemClickEventArgs(BarItem, Nothing))
            BarItem.Checked = True
        End If

    End Sub

#End Region

#Region " Chart Event Handlers "

    ''' <summary>
    ''' Runs after the chart is rebound to data. It applies the transparency setting again for the
    ''' tab that is selected by its caption text. Nothing happens when no tab is selected or the
    ''' caption is Nothing.
    ''' </summary>
    Private Sub Chart_BoundDataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chart.BoundDataChanged

        If Not ViewTabs Is Nothing AndAlso Not ViewTabs.SelectedTabPage Is Nothing Then
            If Not ViewTabs.SelectedTabPage.Text Is Nothing Then
                SetChartTransparency(ViewTabs.SelectedTabPage.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rewrites each drawn point's label and legend entry. The series name holds dimension values
    ''' separated by "|". For pie, doughnut and full-stacked-bar views the label becomes an optional
    ''' "argument: " prefix followed by the value formatted as a percentage, and the legend becomes
    ''' the non-blank name parts joined with " | ". Any exception is swallowed, so a point that
    ''' cannot be processed keeps the chart's default label and legend text.
    ''' </summary>
    Private Sub Chart_CustomDrawSeriesPoint(ByVal sender As Object, ByVal e As DevExpress.XtraCharts.CustomDrawSeriesPointEventArgs) Handles Chart.CustomDrawSeriesPoint
        Dim LoopCtr As Integer = 0
        Dim DimName As String = ""
        Dim ColumnName As String = ""
        Dim FormattingString As String
        Dim AddSeparator As Boolean = True
        Dim PointLabelText As String = ""
        Dim StartText As String = ""
        Dim OldSeriesPointArgumentText As String = ""
        Dim TTX As String = ""
        Dim TakeFirstWord As Boolean = False
        Dim CharCount As Integer = 0
        Dim LabelArray() As String
        Dim DimensionField As PivotGridField = Nothing
        Dim CurrentViewObject As BlueSkyOlapReportView = Nothing
        Dim CurrentViewName As String = ""

        ' This is the fallback percentage format, used when the current view is not found or its
        ' format is Nothing or blank.
        FormattingString = "###,##0.00%"
        Try
            If Not e.Series Is Nothing Then
                If Not e.Series.Name Is Nothing Then
                    LabelArray = e.Series.Name.Split("|"c)
                    If LabelArray.GetUpperBound(0) >= 0 Then
                        AddSeparator = True
                        StartText = ""
                        ' The operands are joined with Or rather than OrElse, so every TypeOf test
                        ' is evaluated. Views of any other type skip both the percentage label and
                        ' the legend built from the series name.
                        If TypeOf Chart.SeriesTemplate.View Is PieSeriesView Or _
                            TypeOf Chart.SeriesTemplate.View Is Pie3DSeriesView Or _
                            TypeOf Chart.SeriesTemplate.View Is Doughnut3DSeriesView Or _
                            TypeOf Chart.SeriesTemplate.View Is DoughnutSeriesView Or _
                            TypeOf Chart.SeriesTemplate.View Is FullStackedBarSeriesView Then

                            ' Looks up the per-view settings by the current view's name. A Nothing
                            ' result leaves the default format in place.
                            CurrentViewName = GetCurrentViewName()
                            CurrentViewObject = m_Report.Views.ItemData(CurrentViewName)
                            If Not CurrentViewObject Is Nothing Then
                                FormattingString = CurrentViewObject.cChartPercentFormat
                            End If
                            ' The Nothing test again comes before Trim so a missing format cannot
                            ' throw.
                            If FormattingString Is Nothing Then FormattingString = "###,##0.00%"
                            If FormattingString.Trim = "" Then FormattingString = "###,##0.00%"

                            TTX = FormattingString

                            OldSeriesPointArgumentText = ""
                            If Not e.SeriesPoint Is Nothing Then
                                If Not e.SeriesPoint.Argument Is Nothing Then
                                    If m_Report.ChartShowArgumentWithData Then
                                        ' Whether the argument is shown comes from the report-wide
                                        ' ChartShowArgumentWithData flag, not from the view's own
                                        ' cChartShowArgumentWithData setting.
                                        OldSeriesPointArgumentText = e.SeriesPoint.Argument & ": "
                                    End If
                                End If
                            End If

                            ' The existing label text must parse as a number. If it does not, CDbl
                            ' throws, the Catch leaves the label unchanged, and the legend is not
                            ' set either. A "%" in the VB format string multiplies by 100, so
                            ' "0.256" with the default format gives "25.60%", and with argument
                            ' "North" and the flag set it gives "North: 25.60%".
                            e.LabelText = OldSeriesPointArgumentText & Format(CDbl(e.LabelText), TTX)

                            ' Blank or Nothing parts are skipped. The first part that is kept gets
                            ' no separator and each later one gets " | ". For example, the series
                            ' name "East|  |Retail" gives "East | Retail".
                            For LoopCtr = 0 To LabelArray.GetUpperBound(0)
                                If Not LabelArray(LoopCtr) Is Nothing Then
                                    DimName = LabelArray(LoopCtr)
                                    If DimName.Trim <> "" Then
                                        If AddSeparator Then
                                            AddSeparator = False
                                            StartText = ""
                                        Else
                                            StartText = " | "
                                        End If
                                        If DimName.Trim <> "" Then
                                            PointLabelText &= StartText & DimName
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            ' This test repeats the one above but leaves out FullStackedBarSeriesView, so only pie
            ' and doughnut legends get the point's argument appended. If the name parts were all
            ' blank, the legend becomes just " | North", which still counts as non-blank below.
            If TypeOf Chart.SeriesTemplate.View Is PieSeriesView Or _
                TypeOf Chart.SeriesTemplate.View Is Pie3DSeriesView Or _
                TypeOf Chart.SeriesTemplate.View Is Doughnut3DSeriesView Or _
                TypeOf Chart.SeriesTemplate.View Is DoughnutSeriesView Then
                If Not e.SeriesPoint Is Nothing Then
                    If Not e.SeriesPoint.Argument Is Nothing Then
                        PointLabelText &= " | " & e.SeriesPoint.Argument
                    End If
                End If
            End If
            ' The legend is overridden only when some text was built; otherwise the chart keeps
            ' its own legend entry for the point.
            If Not PointLabelText Is Nothing Then
                If PointLabelText.Trim <> "" Then
                    e.LegendText = PointLabelText
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " GridReportForm Event Handlers "

    ''' <summary>
    ''' Copies an image to the clipboard. Each image goes through a JPEG MemoryStream, is rewound,
    ''' and is read back with Image.FromStream before Clipboard.SetImage is called. A zero-height
    ''' chart means there is no chart to offer, so the grid is captured straight away and a
    ''' confirmation message is shown. Otherwise the user picks chart, grid or both in
    ''' ImageSnapshotQuestion.
    ''' </summary>
    Private Sub btnCopyChartToClipboard_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCopyChartToClipboard.ItemClick

        Dim Stream As New System.IO.MemoryStream
        Dim d As Image = Nothing
        Dim g As Image = Nothing
        Dim h As Image = Nothing
        Dim bmp As System.Drawing.Bitmap = Nothing
        Dim PictureSelector As ImageSnapshotQuestion
        Dim PictureSelection As ImageSnapshotQuestion.Selections
        ' ScreenshotGenerator captures whatever window handle is assigned to its Window property;
        ' here that is always the grid's handle.
        Dim s As New ScreenshotGenerator
        Dim graph As System.Drawing.Graphics = Nothing

        If Chart.Height = 0 Then

            Try


                s.Window = TheGrid.Handle
                bmp = s.Capture()
                ' The stream must be rewound to position 0 after Save, or Image.FromStream would
                ' start reading at the end of the data.
                bmp.Save(Stream, Imaging.ImageFormat.Jpeg)
                Stream.Seek(0, SeekOrigin.Begin)

                d = Image.FromStream(Stream)

                If Not d Is Nothing Then
                    Clipboard.SetImage(d)
                    NorteVo.Globals.bsMessageBox("Image copied to the clipboard", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Copy")
                End If

            Catch ex As Exception
                ' Failures are reported in a message box rather than rethrown, and the Finally
                ' block below still releases the images.
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            Finally
                Stream = Nothing
                If Not d Is Nothing Then
                    d.Dispose()
                End If
                d = Nothing
                If Not bmp Is Nothing Then
                    bmp.Dispose()
                End If
                bmp = Nothing
            End Try
        Else
            PictureSelector = New ImageSnapshotQuestion
            PictureSelector.ShowDialog()
            ' Something is copied only when the dialog's Status is True; otherwise the method ends
            ' with nothing copied and no message.
            If PictureSelector.Status = True Then

                PictureSelection = PictureSelector.Selection
                PictureSelector = Nothing

                ' Handles pending window messages, such as paint requests, before anything is
                ' captured.
                Application.DoEvents()
                Select Case PictureSelection

                    ' Unlike the zero-height path, this branch and the two below copy without
                    ' showing a confirmation message.
                    Case ImageSnapshotQuestion.Selections.Chart

                        Try

                            ' *** Chart
                            Chart.ExportToImage(Stream, Imaging.ImageFormat.Jpeg)


                            If Not Stream Is Nothing Then

                                ' ExportToImage leaves the stream positioned at its end, so it is
                                ' rewound before the image is read back.
                                Stream.Seek(0, SeekOrigin.Begin)

                                d = Image.FromStream(Stream)

                                If Not d Is Nothing Then

                                    Clipboard.SetImage(d)

                                End If

                            End If

                        Catch ex As Exception
                            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Finally
                            Stream = Nothing
                            If Not d Is Nothing Then
                                d.Dispose()
                            End If
                            d = Nothing
                        End Try
                    Case ImageSnapshotQuestion.Selections.Grid
                        Try

                            ' *** Grid
                            s.Window = TheGrid.Handle
                            ' This is the same grid capture as the zero-height path, but without
                            ' the confirmation message.
                            bmp = s.Capture()
                            bmp.Save(Stream, Imaging.ImageFormat.Jpeg)
                            Stream.Seek(0, SeekOrigin.Begin)

                            d = Image.FromStream(Stream)

                            If Not d Is Nothing Then
                                Clipboard.SetImage(d)
                            End If
                        Catch ex As Exception
                            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Finally
                            Stream = Nothing
                            If Not d Is Nothing Then
                                d.Dispose()
                            End If
                            d = Nothing
                            If Not bmp Is Nothing Then
                                bmp.Dispose()
                            End If
                            bmp = Nothing
                        End Try
                    ' Stacks the grid capture above the chart in one bitmap. The combined size
                    ' uses the chart's width and the sum of both heights. For a chart of 800x400
                    ' and a grid of 600x300, the bitmap is 800x700: the grid fills rows 0 to 299,
                    ' the chart fills rows 300 to 699, and the grid leaves a blank strip on the
                    ' right. A grid wider than the chart is cut off at the chart's width.
                    Case ImageSnapshotQuestion.Selections.Both
                        Try
                            Chart.ExportToImage(Stream, Imaging.ImageFormat.Jpeg)

                            If Not Stream Is Nothing Then
                                Stream.Seek(0, SeekOrigin.Begin)
                                d = Image.FromStream(Stream)
                            End If
                            Stream = Nothing
                            ' Each image gets its own new stream. An image made by
                            ' Image.FromStream needs its source stream to stay readable for the
                            ' image's lifetime, and d still refers to the stream holding the chart
                            ' JPEG.
                            Stream = New System.IO.MemoryStream
                            s.Window = TheGrid.Handle
                            bmp = s.Capture()
                            bmp.Save(Stream, Imaging.ImageFormat.Jpeg)
                            Stream.Seek(0, SeekOrigin.Begin)
                            g = Image.FromStream(Stream)
                            ' The captured grid bitmap is released here because g has already been
                            ' decoded from its JPEG copy, and bmp is then reused for the combined
                            ' image.
                            bmp.Dispose()
                            bmp = Nothing

                            Stream = Nothing
                            Stream = New System.IO.MemoryStream

                            bmp = New System.Drawing.Bitmap(d.Width, d.Height + g.Height)
                            graph = System.Drawing.Graphics.FromImage(bmp)

                            ' The grid is drawn at the top, and the chart is drawn below it,
                            ' offset by exactly the grid's height.
                            graph.DrawImage(g, New Point(0, 0))
                            graph.DrawImage(d, New Point(0, g.Height))

                            ' The Graphics object is released before the composite is saved, so
                            ' all drawing on bmp is complete before it is written to the stream.
                            graph.Dispose()
                            graph = Nothing
                            bmp.Save(Stream, Imaging.ImageFormat.Jpeg)
                            If Not Stream Is Nothing Then
                                Stream.Seek(0, SeekOrigin.Begin)
                                h = Image.FromStream(Stream)
                                If Not h Is Nothing Then
                                    Clipboard.SetImage(h)
                                End If
                            End If

                        Catch ex As Exception
                            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Finally
                            ' Releases every intermediate image and the Graphics object on both
                            ' success and failure. The Dispose calls are guarded because a failure
                            ' can leave any of them unassigned.
                            Stream = Nothing
                            If Not d Is Nothing Then
                                d.Dispose()
                            End If
                            If Not g Is Nothing Then
                                g.Dispose()
                            End If
                            If Not graph Is Nothing Then
                                graph.Dispose()
                                graph = Nothing
                            End If
                            If Not h Is Nothing Then
                                h.Dispose()
                            End If
                            If Not bmp Is Nothing Then
                                bmp.Dispose()
                            End If
                            bmp = Nothing
                            d = Nothing
                        End Try
                End Select
            End If
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Opens the chart options dialog for the current view. Report-level settings and that view's
    ''' chart, axis, title and lock settings are loaded into a WorkbookOptions instance, and the
    ''' same values are written back only when the dialog's Status is True. The chart is then
    ''' refreshed through SetReportAndChartOptions, with True passed only when the lock setting
    ''' changed.
    ''' </summary>
    Private Sub btnConfigureChart_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnConfigureChart.ItemClick

        Dim ChartOptions As WorkbookOptions = Nothing
        Dim ReadOnlyFlag As Boolean
        Dim CurrentViewName As String = ""
        Dim CurrentViewObject As BlueSkyOlapReportView

        Try
            CurrentViewName = GetCurrentViewName()
            ' If no view matches the current view name, the dialog is not shown at all. Any
            ' exception in this method is reported in a message.
            CurrentViewObject = m_Report.Views.ItemData(CurrentViewName)
            If Not CurrentViewObject Is Nothing Then
                ' The last constructor argument is True only when the report's owner id equals the
                ' current user's id.
                ChartOptions = New WorkbookOptions(m_Report.WebServiceURL, m_Report.DatasetManager.Timeout, m_Report.AppSeparator, m_Report.CurrentUserId, m_Report.CurrentUserName, IIf(m_Report.OwnerId = m_Report.CurrentUserId, True, False))

                'Document - WorkBook Options
                ChartOptions.AllowCrossGroupVariation = CurrentViewObject.AllowCrossGroupVariation
                ChartOptions.UseWhitePrintView = CurrentViewObject.UseWhitePrintView
                ChartOptions.HorizontalScrolling = CurrentViewObject.HorizontalScrolling

                ChartOptions.ShowLabels = CurrentViewObject.cChartShowLabels
                ChartOptions.ShowArgumentWithData = CurrentViewObject.cChartShowArgumentWithData
                ChartOptions.PercentFormat = CurrentViewObject.cChartPercentFormat
                ChartOptions.ShowLegend = CurrentViewObject.cChartShowLegend
                ChartOptions.LegendAlignmentHorizontal = CurrentViewObject.cChartLegendAlignmentHorizontal
                ChartOptions.LegendAlignmentVertical = CurrentViewObject.cChartLegendAlignmentVertical
                ChartOptions.PowerPointDragOption = CInt(CurrentViewObject.cPowerPointDragOption)
                ChartOptions.ShowLabelBorders = CurrentViewObject.cChartShowLabelBorders
                ChartOptions.LineMarker = CurrentViewObject.cChartLineMarker
                ChartOptions.RotateChart = CurrentViewObject.cChartRotateChart
                ChartOptions.BackgroundColor1 = CurrentViewObject.cChartBackColor1
                ChartOptions.BackgroundColor2 = CurrentViewObject.cChartBackColor2
                ChartOptions.ShowChartTitles = CurrentViewObject.cChartShowChartTitles
                ChartOptions.ChartTitleText1 = CurrentViewObject.cChartChartTitleText1
                ChartOptions.ChartTitleFontSize1 = CurrentViewObject.cChartChartTitleFontSize1
                ChartOptions.ChartTitleColor1 = CurrentViewObject.cChartChartTitleColor1
                ChartOptions.ChartTitleText2 = CurrentViewObject.cChartChartTitleText2
                ChartOptions.ChartTitleFontSize2 = CurrentViewObject.cChartChartTitleFontSize2
                ChartOptions.ChartTitleColor2 = CurrentViewObject.cChartChartTitleColor2
                ChartOptions.XAxisLabelVisible = CurrentViewObject.cChartXAxisLabelVisible
                ChartOptions.XAxisReverse = CurrentViewObject.cChartXAxisReverse
                ChartOptions.XAxisStaggered = CurrentViewObject.cChartXAxisStaggered
                ChartOptions.XAxisAngle = CurrentViewObject.cChartXAxisAngle
                ChartOptions.XAxisNumericFormat = CurrentViewObject.cChartXAxisNumericFormat
                ChartOptions.XAxisNumericPrecision = CurrentViewObject.cChartXAxisNumericPrecision
                ChartOptions.XAxisDateFormat = CurrentViewObject.cChartXAxisDateFormat
                ChartOptions.XAxisRangeAuto = CurrentViewObject.cChartXAxisRangeAuto
                ChartOptions.XAxisRangeMinValue = CurrentViewObject.cChartXAxisRangeMinValue
                ChartOptions.XAxisRangeMaxValue = CurrentViewObject.cChartXAxisRangeMaxValue
                ChartOptions.XAxisTitleText = CurrentViewObject.cChartXAxisTitleText
                ChartOptions.XAxisTitleSize = CurrentViewObject.cChartXAxisTitleSize
                ChartOptions.XAxisTitleColor = CurrentViewObject.cChartXAxisTitleColor
                ChartOptions.YAxisLabelVisible = CurrentViewObject.cChartYAxisLabelVisible
                ChartOptions.YAxisReverse = CurrentViewObject.cChartYAxisReverse
                ChartOptions.YAxisStaggered = CurrentViewObject.cChartYAxisStaggered
                ChartOptions.YAxisAngle = CurrentViewObject.cChartYAxisAngle
                ChartOptions.YAxisNumericFormat = CurrentViewObject.cChartYAxisNumericFormat
                ChartOptions.YAxisNumericPrecision = CurrentViewObject.cChartYAxisNumericPrecision
                ChartOptions.YAxisDateFormat = CurrentViewObject.cChartYAxisDateFormat
                ChartOptions.YAxisRangeAuto = CurrentViewObject.cChartYAxisRangeAuto
                ChartOptions.YAxisRangeMinValue = CurrentViewObject.cChartYAxisRangeMinValue
                ChartOptions.YAxisRangeMaxValue = CurrentViewObject.cChartYAxisRangeMaxValue
                ChartOptions.YAxisTitleText = CurrentViewObject.cChartYAxisTitleText
                ChartOptions.YAxisTitleSize = CurrentViewObject.cChartYAxisTitleSize
                ChartOptions.YAxisTitleColor = CurrentViewObject.cChartYAxisTitleColor
                ChartOptions.HideChart = CurrentViewObject.HideChart
                ChartOptions.LockChart = CurrentViewObject.cChartLockChart
                ' The lock state is kept from before the dialog opens so that a change can be
                ' detected after it closes.
                ReadOnlyFlag = ChartOptions.LockChart
                ' The custom Y-axis labels travel as a DataTable. They are read back below with
                ' SetFromDataTable, so edits in the dialog replace the view's label set.
                ChartOptions.CustomYAxisLabels = CurrentViewObject.cChartCustomYAxisLabels.GetDataTable
                ChartOptions.ShowReportTitles = CurrentViewObject.ShowViewTitles
                ChartOptions.ReportTitleText1 = CurrentViewObject.ViewTitleText1
                ChartOptions.ReportTitleFontSize1 = CurrentViewObject.ViewTitleFontSize1
                ChartOptions.ReportTitleColor1 = CurrentViewObject.ViewTitleColor1
                ChartOptions.ReportTitleText2 = CurrentViewObject.ViewTitleText2
                ChartOptions.ReportTitleFontSize2 = CurrentViewObject.ViewTitleFontSize2
                ChartOptions.ReportTitleColor2 = CurrentViewObject.ViewTitleColor2

                ' *** The style is based on the new storage
                ChartOptions.LoggingFlag = m_Report.LoggingFlag
                ChartOptions.DownloadZENTAVIOLog = m_Report.DownloadZENTAVIOLog
                ChartOptions.EditorId = m_Report.EditorId
                ChartOptions.EditorName = m_Report.EditorName
                ChartOptions.EditorEnabled = m_Report.EditorEnabled
                ' The dialog is set up either for demand planning or for the analytics grid
                ' workbook. Only the analytics setup also selects tab index 1 as the starting tab.
                If m_ConfigureForDemandPlanning Then
                    ChartOptions.ConfigureForDemandPlanning()
                Else
                    ChartOptions.ConfigureForAnalyticsGridWorkbook()
                    ChartOptions.SetActiveTab(1)
                End If
                ' The KPI tab is always hidden here, whichever setup was chosen.
                ChartOptions.KPITabVisible = False
                ChartOptions.ShowDialog()
                ' A False Status leaves both the view and the report unchanged, and the dialog is
                ' still disposed in Finally.
                If ChartOptions.Status Then

                    'Document - WorkBook Options - General Tab
                    m_Report.LoggingFlag = ChartOptions.LoggingFlag
                    ' Logging and editor settings belong to the report, not the view, so they
                    ' change for every view of the report.
                    m_Report.DownloadZENTAVIOLog = ChartOptions.DownloadZENTAVIOLog

                    CurrentViewObject.AllowCrossGroupVariation = ChartOptions.AllowCrossGroupVariation
                    CurrentViewObject.UseWhitePrintView = ChartOptions.UseWhitePrintView
                    CurrentViewObject.HorizontalScrolling = ChartOptions.HorizontalScrolling

                    'Document - Workbook Options - Chart Tab 1
                    CurrentViewObject.cChartShowLabels = ChartOptions.ShowLabels
                    CurrentViewObject.cChartShowLabelBorders = ChartOptions.ShowLabelBorders
                    CurrentViewObject.cChartShowArgumentWithData = ChartOptions.ShowArgumentWithData
                    CurrentViewObject.cChartPercentFormat = ChartOptions.PercentFormat
                    CurrentViewObject.cChartShowLegend = ChartOptions.ShowLegend
                    CurrentViewObject.cChartLegendAlignmentHorizontal = ChartOptions.LegendAlignmentHorizontal
                    CurrentViewObject.cChartLegendAlignmentVertical = ChartOptions.LegendAlignmentVertical
                    CurrentViewObject.cPowerPointDragOption = ChartOptions.PowerPointDragOption

                    CurrentViewObject.cChartLineMarker = ChartOptions.LineMarker
                    CurrentViewObject.cChartRotateChart = ChartOptions.RotateChart
                    CurrentViewObject.cChartBackColor1 = ChartOptions.BackgroundColor1
                    CurrentViewObject.cChartBackColor2 = ChartOptions.BackgroundColor2
                    CurrentViewObject.cChartShowChartTitles = ChartOptions.ShowChartTitles
                    CurrentViewObject.cChartChartTitleText1 = ChartOptions.ChartTitleText1
                    CurrentViewObject.cChartChartTitleFontSize1 = ChartOptions.ChartTitleFontSize1
                    CurrentViewObject.cChartChartTitleColor1 = ChartOptions.ChartTitleColor1
                    CurrentViewObject.cChartChartTitleText2 = ChartOptions.ChartTitleText2
                    CurrentViewObject.cChartChartTitleFontSize2 = ChartOptions.ChartTitleFontSize2
                    CurrentViewObject.cChartChartTitleColor2 = ChartOptions.ChartTitleColor2

                    'Document - WorkBook Options - Report Titles Tab
                    CurrentViewObject.ShowViewTitles = ChartOptions.ShowReportTitles
                    CurrentViewObject.ViewTitleText1 = ChartOptions.ReportTitleText1
                    CurrentViewObject.ViewTitleFontSize1 = ChartOptions.ReportTitleFontSize1
                    CurrentViewObject.ViewTitleColor1 = ChartOptions.ReportTitleColor1
                    CurrentViewObject.ViewTitleText2 = ChartOptions.ReportTitleText2
                    CurrentViewObject.ViewTitleFontSize2 = ChartOptions.ReportTitleFontSize2
                    CurrentViewObject.ViewTitleColor2 = ChartOptions.ReportTitleColor2

                    CurrentViewObject.cChartXAxisLabelVisible = ChartOptions.XAxisLabelVisible
                    CurrentViewObject.cChartXAxisReverse = ChartOptions.XAxisReverse
                    CurrentViewObject.cChartXAxisStaggered = ChartOptions.XAxisStaggered
                    CurrentViewObject.cChartXAxisAngle = ChartOptions.XAxisAngle
                    CurrentViewObject.cChartXAxisNumericFormat = ChartOptions.XAxisNumericFormat
                    CurrentViewObject.cChartXAxisNumericPrecision = ChartOptions.XAxisNumericPrecision
                    CurrentViewObject.cChartXAxisDateFormat = ChartOptions.XAxisDateFormat
                    CurrentViewObject.cChartXAxisRangeAuto = ChartOptions.XAxisRangeAuto
                    CurrentViewObject.cChartXAxisRangeMinValue = ChartOptions.XAxisRangeMinValue
                    CurrentViewObject.cChartXAxisRangeMaxValue = ChartOptions.XAxisRangeMaxValue
                    CurrentViewObject.cChartXAxisTitleText = ChartOptions.XAxisTitleText
                    CurrentViewObject.cChartXAxisTitleSize = ChartOptions.XAxisTitleSize
                    CurrentViewObject.cChartXAxisTitleColor = ChartOptions.XAxisTitleColor

                    CurrentViewObject.cChartYAxisLabelVisible = ChartOptions.YAxisLabelVisible
                    CurrentViewObject.cChartYAxisReverse = ChartOptions.YAxisReverse
                    CurrentViewObject.cChartYAxisStaggered = ChartOptions.YAxisStaggered
                    CurrentViewObject.cChartYAxisAngle = ChartOptions.YAxisAngle
                    CurrentViewObject.cChartYAxisNumericFormat = ChartOptions.YAxisNumericFormat
                    CurrentViewObject.cChartYAxisNumericPrecision = ChartOptions.YAxisNumericPrecision
                    CurrentViewObject.cChartYAxisDateFormat = ChartOptions.YAxisDateFormat
                    CurrentViewObject.cChartYAxisRangeAuto = ChartOptions.YAxisRangeAuto
                    CurrentViewObject.cChartYAxisRangeMinValue = ChartOptions.YAxisRangeMinValue
                    CurrentViewObject.cChartYAxisRangeMaxValue = ChartOptions.YAxisRangeMaxValue
                    CurrentViewObject.cChartYAxisTitleText = ChartOptions.YAxisTitleText
                    CurrentViewObject.cChartYAxisTitleSize = ChartOptions.YAxisTitleSize
                    CurrentViewObject.cChartYAxisTitleColor = ChartOptions.YAxisTitleColor
                    CurrentViewObject.cChartLockChart = ChartOptions.LockChart

                    m_Report.EditorId = ChartOptions.EditorId
                    m_Report.EditorName = ChartOptions.EditorName
                    m_Report.EditorEnabled = ChartOptions.EditorEnabled

                    ' When the form-wide hide-all-charting flag is set, the view's chart stays
                    ' hidden whatever the dialog returned.
                    If m_HideAllChartingFlag Then
                        CurrentViewObject.HideChart = True
                    Else
                        CurrentViewObject.HideChart = ChartOptions.HideChart
                    End If

                    CurrentViewObject.cChartCustomYAxisLabels.SetFromDataTable(ChartOptions.CustomYAxisLabels)

                    ' Unlocking a chart clears the collapsed state stored in the view at locking
                    ' time; locking it adds nothing extra here. A change in either direction
                    ' passes True to SetReportAndChartOptions, and an unchanged lock passes False.
                    If ChartOptions.LockChart <> ReadOnlyFlag Then
                        If ChartOptions.LockChart Then
                        Else
                            CurrentViewObject.ViewCollapsedStateAtLockingMemoryStream = Nothing
                        End If
                        SetReportAndChartOptions(True, "Chart Options ItemClick")
                    Else
                        SetReportAndChartOptions(False, "Chart Options ItemClick")
                    End If

                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' The dialog is disposed on every path, including cancel and exceptions raised while
            ' copying settings.
            If Not ChartOptions Is Nothing Then
                ChartOptions.Dispose()
            End If
        End Try

    End Sub

End Class
End Namespace
