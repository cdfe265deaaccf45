' Applies the display settings stored for the currently selected pivot view to the form's pivot
' grid, view-title panel, chart and editor button. SetReportAndChartOptions looks up the view
' object in m_Report.Views under the name from GetCurrentViewName. It fills blank or zero settings
' on that object with defaults and writes them back into it, so later readers of the view see the
' defaulted values. It then copies the settings onto the controls, hands chart visibility to
' HideChart or ShowChart, and attaches progress-bar editors to pivot fields. Errors are swallowed,
' and the grid is invalidated at the end in every case.
Imports System
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Color
Imports VIS
Imports VIS.Filters
Imports VIS.DBConnectionFactory
Imports DevExpress.XtraPivotGrid
Imports QueryDesigner.Documents

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Filtering.Templates

Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout

Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Imports DevExpress.XtraNavBar
Imports DevExpress.XtraEditors.Frames
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel

Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Styles
Imports DevExpress.XtraCharts.Drawing

Imports DevExpress.XtraVerticalGrid

Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPivotGrid.ViewInfo

Namespace QueryDesignObjects
    Partial Public Class PivotReportForm
        Inherits DevExpress.XtraEditors.XtraForm


#Region " SHOW DESIGNER NODE PROPERTIES "

        ''' <summary>
        ''' UpdateChartCache and CalledFrom are not read here. They are only passed through to
        ''' HideChart or ShowChart, so their meaning is set by those methods. The method can run
        ''' repeatedly on the same controls: chart titles and custom Y labels are cleared before
        ''' being rebuilt so they do not pile up.
        ''' </summary>
        Private Sub SetReportAndChartOptions(ByVal UpdateChartCache As Boolean, ByVal CalledFrom As String)
            Dim cViewName As String = ""
            Dim cAxisItem As QueryDesigner.Documents.CustomAxisLabel = Nothing
            Dim cChartTitle As ChartTitle

            Dim FieldCaption As Object = Nothing
            Dim cFieldOption As ValtaTecOlapReportFieldOption
            Dim cCount As Integer = 0
            Dim cField As PivotGridField = Nothing
            Dim cPGRepositoryItemProgressBar As RepositoryItemProgressBar
            Try
                ' When the current view name has no entry in m_Report.Views, Report is Nothing and
                ' the whole body is skipped. Only the grid invalidation in Finally then takes
                ' place.
                cViewName = GetCurrentViewName()
                Dim Report As ValtaTecOlapReportView = m_Report.Views.ItemData(cViewName)
                If Report Is Nothing = False Then
                    ' The editor button's visibility follows the report-level EditorEnabled flag,
                    ' not the view. When editing is disabled, any live editor runtime is cleaned
                    ' up and the field is cleared, so a later enable has to create a new one.
                    If m_Report.EditorEnabled = True Then
                        btnShowEditor.Visibility = BarItemVisibility.Always
                    Else
                        btnShowEditor.Visibility = BarItemVisibility.Never
                        If m_EditorRuntime Is Nothing = False Then
                            m_EditorRuntime.Cleanup()
                            m_EditorRuntime = Nothing
                        End If
                    End If

                    ' Grid customization is fixed to the Excel2007 customization form with
                    ' deferred updates on every call. Cross-group variation is the one grid data
                    ' option taken from the view.
                    grd.OptionsCustomization.CustomizationFormStyle = CustomizationFormStyle.Excel2007
                    grd.OptionsCustomization.DeferredUpdates = True
                    grd.OptionsData.AllowCrossGroupVariation = Report.AllowCrossGroupVariation
                    ' The white-print-view flag is only cached in a form field here. It is not
                    ' applied to any control in this method.
                    m_UseWhitePrintView = Report.UseWhitePrintView

                    ' Only the All option gives whole-control scrolling. DataArea and any
                    ' unrecognized value both scroll only the cells area.
                    Select Case Report.HorizontalScrolling
                        Case ValtaTecOlapReportView.HorizontalScrollingOptions.DataArea
                            grd.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
                        Case ValtaTecOlapReportView.HorizontalScrollingOptions.All
                            grd.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.Control
                        Case Else
                            grd.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
                    End Select

                    ' Both header labels are blanked first, so a title that is switched off or
                    ' empty never shows stale text from a previously applied view.
                    lblHeader1.Text = ""
                    lblHeader2.Text = ""

                    If Report.ShowViewTitles = True Then
                        pnlReportTitle.Visible = True
                        ' IIf substitutes a height of 10 for an unset (zero) ViewTitleHeight. A
                        ' stored 0 gives a 10-pixel panel, while a stored 40 is used unchanged.
                        pnlReportTitle.Height = IIf(Report.ViewTitleHeight = 0, 10, Report.ViewTitleHeight)
                        ' The null and blank checks below write defaults back into the view
                        ' object: empty text, font size 12, and the default color string. The
                        ' later Trim and FromHtml calls therefore never see Nothing.
                        If Report.ViewTitleText1 Is Nothing = True Then Report.ViewTitleText1 = ""
                        If Report.ViewTitleFontSize1 = 0 Then Report.ViewTitleFontSize1 = 12
                        If Report.ViewTitleColor1 Is Nothing = True Then Report.ViewTitleColor1 = "0,0,0"
                        If Report.ViewTitleColor1.Trim = "" Then Report.ViewTitleColor1 = "0,0,0"
                        If Report.ViewTitleText1.Trim <> "" Then
                            ' The displayed text goes through ReplaceParameters, while the stored
                            ' ViewTitleText1 stays unchanged. A new Font is built from the label's
                            ' current family at the stored size with Regular style, so any bold or
                            ' italic the label had is replaced.
                            lblHeader1.Text = ReplaceParameters(Report.ViewTitleText1)
                            lblHeader1.Font = New System.Drawing.Font(lblHeader1.Font.FontFamily, Report.ViewTitleFontSize1, FontStyle.Regular)
                            lblHeader1.ForeColor = System.Drawing.ColorTranslator.FromHtml(Report.ViewTitleColor1)
                        Else
                            lblHeader1.Text = ""
                        End If
                        ' The second title line repeats the same defaulting and formatting as the
                        ' first. It uses its own text, size and color fields, and is skipped when
                        ' its text is blank.
                        If Report.ViewTitleText2 Is Nothing = True Then Report.ViewTitleText2 = ""
                        If Report.ViewTitleFontSize2 = 0 Then Report.ViewTitleFontSize2 = 12
                        If Report.ViewTitleColor2 Is Nothing = True Then Report.ViewTitleColor2 = "0,0,0"
                        If Report.ViewTitleColor2.Trim = "" Then Report.ViewTitleColor2 = "0,0,0"
                        If Report.ViewTitleText2.Trim <> "" Then
                            lblHeader2.Text = ReplaceParameters(Report.ViewTitleText2)
                            lblHeader2.Font = New System.Drawing.Font(lblHeader2.Font.FontFamily, Report.ViewTitleFontSize2, FontStyle.Regular)
                            lblHeader2.ForeColor = System.Drawing.ColorTranslator.FromHtml(Report.ViewTitleColor2)
                        Else
                            lblHeader2.Text = ""
                        End If
                    Else
                        ' When titles are off, the panel is hidden but the stored title settings
                        ' are neither defaulted nor touched.
                        pnlReportTitle.Visible = False
                    End If

                    ' Label settings go on SeriesTemplate, so they govern every series the chart
                    ' generates from its template rather than any single existing series.
                    Chart.SeriesTemplate.Label.Antialiasing = True
                    Chart.SeriesTemplate.Label.Visible = Report.cChartShowLabels
                    Chart.SeriesTemplate.Label.Border.Visible = Report.cChartShowLabelBorders
                    Chart.SeriesTemplate.Label.BackColor = Transparent

                    Chart.Legend.Visible = Report.cChartShowLegend

                    ' Setting FillMode to Gradient before the casts matters: the two CType lines
                    ' assume Options is then a RectangleGradientFillOptions. The result is a
                    ' top-to-bottom blend from cChartBackColor1 to cChartBackColor2.
                    Chart.BackColor = System.Drawing.ColorTranslator.FromHtml(Report.cChartBackColor1)
                    Chart.FillStyle.FillMode = FillMode.Gradient
                    CType(Chart.FillStyle.Options, RectangleGradientFillOptions).Color2 = System.Drawing.ColorTranslator.FromHtml(Report.cChartBackColor2)
                    CType(Chart.FillStyle.Options, RectangleGradientFillOptions).GradientMode = RectangleGradientMode.TopToBottom

                    ' All axis settings in this block apply only when the current diagram is an
                    ' XYDiagram. For any other diagram type, rotation, axis labels, formats,
                    ' ranges, axis titles and custom labels are left as they were.
                    If TypeOf Chart.Diagram Is XYDiagram Then
                        CType(Chart.Diagram, XYDiagram).Rotated = Report.cChartRotateChart

                        CType(Chart.Diagram, XYDiagram).AxisX.Label.Visible = Report.cChartXAxisLabelVisible
                        CType(Chart.Diagram, XYDiagram).AxisY.Label.Visible = Report.cChartYAxisLabelVisible

                        CType(Chart.Diagram, XYDiagram).AxisX.Reverse = Report.cChartXAxisReverse
                        CType(Chart.Diagram, XYDiagram).AxisY.Reverse = Report.cChartYAxisReverse

                        CType(Chart.Diagram, XYDiagram).AxisX.Label.Staggered = Report.cChartXAxisStaggered
                        CType(Chart.Diagram, XYDiagram).AxisY.Label.Staggered = Report.cChartYAxisStaggered

                        CType(Chart.Diagram, XYDiagram).AxisX.Label.Angle = Report.cChartXAxisAngle
                        ' Antialiasing is switched on only for a non-zero angle, for example 45.
                        ' When the angle is set back to 0, this line leaves whatever antialiasing
                        ' value the label already had.
                        If Report.cChartXAxisAngle <> 0 Then CType(Chart.Diagram, XYDiagram).AxisX.Label.Antialiasing = True

                        CType(Chart.Diagram, XYDiagram).AxisY.Label.Angle = Report.cChartYAxisAngle
                        If Report.cChartYAxisAngle <> 0 Then CType(Chart.Diagram, XYDiagram).AxisY.Label.Antialiasing = True

                        ' A missing or whitespace-only format name is stored back as "General"
                        ' before the match below.
                        If Report.cChartXAxisNumericFormat Is Nothing = True Then Report.cChartXAxisNumericFormat = "General"
                        If Report.cChartXAxisNumericFormat.Trim = "" Then Report.cChartXAxisNumericFormat = "General"

                        ' The stored name is matched against fixed strings, including the spaced
                        ' "Fixed Point". Any other name, such as "FixedPoint", falls to Case Else
                        ' and yields General.
                        Select Case Report.cChartXAxisNumericFormat
                            Case "Currency"
                                CType(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.Currency
                            Case "Fixed Point"
                                CType(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.FixedPoint
                            Case "General"
                                CType(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.General
                            Case "Number"
                                CType(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.Number
                            Case "Percent"
                                CType(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.Percent
                            Case "Scientific"
                                CType(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.Scientific
                            Case Else
                                CType(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.General
                        End Select

                        ' Precision is applied whatever format was chosen, including General.
                        CType(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Precision = Report.cChartXAxisNumericPrecision

                        ' The Y axis repeats the X axis format mapping and precision handling, and
                        ' defaults to "General" in the same way.
                        If Report.cChartYAxisNumericFormat Is Nothing = True Then Report.cChartYAxisNumericFormat = "General"
                        If Report.cChartYAxisNumericFormat.Trim = "" Then Report.cChartYAxisNumericFormat = "General"

                        Select Case Report.cChartYAxisNumericFormat
                            Case "Currency"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Currency
                            Case "Fixed Point"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.FixedPoint
                            Case "General"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.General
                            Case "Number"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Number
                            Case "Percent"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Percent
                            Case "Scientific"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Scientific
                            Case Else
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.General
                        End Select

                        CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = Report.cChartYAxisNumericPrecision

                        ' A whitespace-only date format is normalized to an empty string. The
                        ' empty string selects the General date format with no pattern; any other
                        ' string becomes a Custom pattern used as-is.
                        If Report.cChartXAxisDateFormat Is Nothing = True Then Report.cChartXAxisDateFormat = ""
                        If Report.cChartXAxisDateFormat.Trim = "" Then Report.cChartXAxisDateFormat = ""

                        If Report.cChartXAxisDateFormat = "" Then
                            CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DateTimeFormat.General
                            CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = ""
                        Else
                            CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DateTimeFormat.Custom
                            CType(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = Report.cChartXAxisDateFormat
                        End If

                        ' The Y-axis date format follows the same empty-means-General rule as the
                        ' X axis.
                        If Report.cChartYAxisDateFormat Is Nothing = True Then Report.cChartYAxisDateFormat = ""
                        If Report.cChartYAxisDateFormat.Trim = "" Then Report.cChartYAxisDateFormat = ""

                        If Report.cChartYAxisDateFormat = "" Then
                            CType(Chart.Diagram, XYDiagram).AxisY.DateTimeOptions.Format = DateTimeFormat.General
                            CType(Chart.Diagram, XYDiagram).AxisY.DateTimeOptions.FormatString = ""
                        Else
                            CType(Chart.Diagram, XYDiagram).AxisY.DateTimeOptions.Format = DateTimeFormat.Custom
                            CType(Chart.Diagram, XYDiagram).AxisY.DateTimeOptions.FormatString = Report.cChartYAxisDateFormat
                        End If

                        ' Auto is set first. Min and max are written only for a manual range, so
                        ' with Auto on, the previously stored min and max values on the axis are
                        ' left in place.
                        CType(Chart.Diagram, XYDiagram).AxisX.Range.Auto = Report.cChartXAxisRangeAuto
                        If Report.cChartXAxisRangeAuto = False Then
                            CType(Chart.Diagram, XYDiagram).AxisX.Range.MinValue = Report.cChartXAxisRangeMinValue
                            CType(Chart.Diagram, XYDiagram).AxisX.Range.MaxValue = Report.cChartXAxisRangeMaxValue
                        End If

                        CType(Chart.Diagram, XYDiagram).AxisY.Range.Auto = Report.cChartYAxisRangeAuto
                        If Report.cChartYAxisRangeAuto = False Then
                            CType(Chart.Diagram, XYDiagram).AxisY.Range.MinValue = Report.cChartYAxisRangeMinValue
                            CType(Chart.Diagram, XYDiagram).AxisY.Range.MaxValue = Report.cChartYAxisRangeMaxValue
                        End If

                        ' The axis title is shown only for non-blank text, passed through
                        ' ReplaceParameters. Its font keeps the current family at
                        ' cChartXAxisTitleSize, and its color defaults to the stored fallback
                        ' string when unset. Blank text hides the title without changing its other
                        ' properties.
                        If Report.cChartXAxisTitleText Is Nothing = True Then Report.cChartXAxisTitleText = ""
                        If Report.cChartXAxisTitleText.Trim = "" Then Report.cChartXAxisTitleText = ""
                        If Report.cChartXAxisTitleText.Trim <> "" Then
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.Text = ReplaceParameters(Report.cChartXAxisTitleText)
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.Visible = True
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.Antialiasing = True
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.Font = New System.Drawing.Font(CType(Chart.Diagram, XYDiagram).AxisX.Title.Font.FontFamily, Report.cChartXAxisTitleSize, FontStyle.Regular)
                            If Report.cChartXAxisTitleColor Is Nothing = True Then Report.cChartXAxisTitleColor = "0,0,0"
                            If Report.cChartXAxisTitleColor.Trim = "" Then Report.cChartXAxisTitleColor = "0,0,0"
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.TextColor = System.Drawing.ColorTranslator.FromHtml(Report.cChartXAxisTitleColor)
                        Else
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.Visible = False
                        End If

                        ' The Y-axis title follows the X-axis rules, using its own text, size and
                        ' color fields.
                        If Report.cChartYAxisTitleText Is Nothing = True Then Report.cChartYAxisTitleText = ""
                        If Report.cChartYAxisTitleText.Trim = "" Then Report.cChartYAxisTitleText = ""
                        If Report.cChartYAxisTitleText.Trim <> "" Then
                            CType(Chart.Diagram, XYDiagram).AxisY.Title.Text = ReplaceParameters(Report.cChartYAxisTitleText)
                            CType(Chart.Diagram, XYDiagram).AxisY.Title.Visible = True
                            CType(Chart.Diagram, XYDiagram).AxisY.Title.Antialiasing = True
                            CType(Chart.Diagram, XYDiagram).AxisY.Title.Font = New System.Drawing.Font(CType(Chart.Diagram, XYDiagram).AxisY.Title.Font.FontFamily, Report.cChartYAxisTitleSize, FontStyle.Regular)
                            If Report.cChartYAxisTitleColor Is Nothing = True Then Report.cChartYAxisTitleColor = "0,0,0"
                            If Report.cChartYAxisTitleColor.Trim = "" Then Report.cChartYAxisTitleColor = "0,0,0"
                            CType(Chart.Diagram, XYDiagram).AxisY.Title.TextColor = System.Drawing.ColorTranslator.FromHtml(Report.cChartYAxisTitleColor)
                        Else
                            CType(Chart.Diagram, XYDiagram).AxisY.Title.Visible = False
                        End If

                        ' Custom Y labels are cleared before being rebuilt from the view, so
                        ' repeated calls do not duplicate them. The loop writes "" back into any
                        ' null DisplayText and skips entries whose text is blank. The label's
                        ' Value is passed through unchanged.
                        CType(Chart.Diagram, XYDiagram).AxisY.CustomLabels.Clear()
                        If Report.cChartCustomYAxisLabels.LabelCount > 0 Then
                            For Each cAxisItem In Report.cChartCustomYAxisLabels
                                If cAxisItem.DisplayText Is Nothing = True Then cAxisItem.DisplayText = ""
                                If cAxisItem.DisplayText.Trim <> "" Then
                                    CType(Chart.Diagram, XYDiagram).AxisY.CustomLabels.Add(New DevExpress.XtraCharts.CustomAxisLabel(cAxisItem.DisplayText, cAxisItem.Value))
                                End If
                            Next
                        End If

                    End If


                    ' Titles are cleared on every call, so turning ShowChartTitles off removes
                    ' existing titles. When on, the first title is added before the second. Both
                    ' are centered and docked at the top, with default font sizes of 12 and 8.
                    Chart.Titles.Clear()
                    If Report.cChartShowChartTitles = True Then
                        If Report.cChartChartTitleText1 Is Nothing = True Then Report.cChartChartTitleText1 = ""
                        If Report.cChartChartTitleFontSize1 = 0 Then Report.cChartChartTitleFontSize1 = 12
                        If Report.cChartChartTitleColor1 Is Nothing = True Then Report.cChartChartTitleColor1 = "0,0,0"
                        If Report.cChartChartTitleColor1.Trim = "" Then Report.cChartChartTitleColor1 = "0,0,0"
                        If Report.cChartChartTitleText1.Trim <> "" Then
                            cChartTitle = New DevExpress.XtraCharts.ChartTitle
                            cChartTitle.Text = ReplaceParameters(Report.cChartChartTitleText1)
                            cChartTitle.Alignment = System.Drawing.StringAlignment.Center
                            cChartTitle.Antialiasing = True
                            cChartTitle.Dock = ChartTitleDockStyle.Top
                            cChartTitle.Font = New System.Drawing.Font(cChartTitle.Font.FontFamily, Report.cChartChartTitleFontSize1, FontStyle.Regular)
                            cChartTitle.TextColor = System.Drawing.ColorTranslator.FromHtml(Report.cChartChartTitleColor1)
                            Chart.Titles.Add(cChartTitle)
                        End If
                        ' The second chart title defaults to size 8, not the 12 used by the first,
                        ' and is added only when its text is non-blank.
                        If Report.cChartChartTitleText2 Is Nothing = True Then Report.cChartChartTitleText2 = ""
                        If Report.cChartChartTitleFontSize2 = 0 Then Report.cChartChartTitleFontSize2 = 8
                        If Report.cChartChartTitleColor2 Is Nothing = True Then Report.cChartChartTitleColor2 = "0,0,0"
                        If Report.cChartChartTitleColor2.Trim = "" Then Report.cChartChartTitleColor2 = "0,0,0"
                        If Report.cChartChartTitleText2.Trim <> "" Then
                            cChartTitle = New DevExpress.XtraCharts.ChartTitle
                            cChartTitle.Text = ReplaceParameters(Report.cChartChartTitleText2)
                            cChartTitle.Alignment = System.Drawing.StringAlignment.Center
                            cChartTitle.Antialiasing = True
                            cChartTitle.Dock = ChartTitleDockStyle.Top
                            cChartTitle.Font = New System.Drawing.Font(cChartTitle.Font.FontFamily, Report.cChartChartTitleFontSize2, FontStyle.Regular)
                            cChartTitle.TextColor = System.Drawing.ColorTranslator.FromHtml(Report.cChartChartTitleColor2)
                            Chart.Titles.Add(cChartTitle)
                        End If

                    End If
                    ' Marker errors are caught and ignored here, so a failure in this block does
                    ' not stop the legend, chart visibility or field-option steps that follow.
                    Try
                        ' A null or empty marker name is stored back as "Circle". Each case acts
                        ' only when the series template's view is a LineSeriesView. "None" hides
                        ' markers, and the other names show them with the matching MarkerKind. An
                        ' unrecognized name matches no case and leaves the marker untouched.
                        If Report.cChartLineMarker Is Nothing = True Then Report.cChartLineMarker = "Circle"
                        If Report.cChartLineMarker = "" Then Report.cChartLineMarker = "Circle"

                        Select Case Report.cChartLineMarker
                            Case "None"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = False
                                End If
                            Case "Circle"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.Circle
                                End If
                            Case "Cross"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.Cross
                                End If
                            Case "Diamond"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.Diamond
                                End If
                            Case "Hexagon"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.Hexagon
                                End If
                            Case "InvertedTriangle"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.InvertedTriangle
                                End If
                            Case "Pentagon"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.Pentagon
                                End If
                            Case "Plus"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.Plus
                                End If
                            Case "Square"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.Square
                                End If
                            Case "Star"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.Star
                                End If
                            Case "Triangle"
                                If TypeOf Chart.SeriesTemplate.View Is LineSeriesView Then
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
                                    CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = MarkerKind.Triangle
                                End If
                        End Select
                    Catch ex As Exception

                    End Try

                    ' The alignment strings are mapped only while the legend is shown. Unknown or
                    ' missing values fall back to RightOutside horizontally and TopOutside
                    ' vertically.
                    If Report.cChartShowLegend = True Then
                        Select Case Report.cChartLegendAlignmentHorizontal
                            Case "Center"
                                Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
                            Case "LeftOutside"
                                Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.LeftOutside
                            Case "Left"
                                Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Left
                            Case "Right"
                                Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Right
                            Case "RightOutside"
                                Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
                            Case Else
                                Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
                        End Select

                        Select Case Report.cChartLegendAlignmentVertical
                            Case "Top"
                                Chart.Legend.AlignmentVertical = LegendAlignmentVertical.Top
                            Case "TopOutside"
                                Chart.Legend.AlignmentVertical = LegendAlignmentVertical.TopOutside
                            Case "Bottom"
                                Chart.Legend.AlignmentVertical = LegendAlignmentVertical.Bottom
                            Case "BottomOutside"
                                Chart.Legend.AlignmentVertical = LegendAlignmentVertical.BottomOutside
                            Case "Center"
                                Chart.Legend.AlignmentVertical = LegendAlignmentVertical.Center
                            Case Else
                                Chart.Legend.AlignmentVertical = LegendAlignmentVertical.TopOutside
                        End Select
                    Else
                        ' Legend visibility was already set from cChartShowLegend above. This
                        ' branch hides it again when the flag is off and skips the alignment
                        ' mapping.
                        Chart.Legend.Visible = False
                    End If

                    ' Chart visibility and any chart cache handling are left to HideChart or
                    ' ShowChart. Both receive the view together with the two pass-through
                    ' parameters.
                    If Report.HideChart = True Then
                        HideChart(Report, UpdateChartCache, CalledFrom)
                    Else
                        ShowChart(Report, UpdateChartCache, CalledFrom)
                    End If


                    '--------------------------------------------------------------------------
                    'Setup Field Options
                    '--------------------------------------------------------------------------
                    Try
                        ' Each option is matched to a pivot field by name, and options with no
                        ' name or no matching field are skipped. For a progress-bar option, an
                        ' editor is created only when the field has none yet, so an existing
                        ' editor of any kind is kept. A non-progress option clears the field's
                        ' editor.
                        If Report.FieldOptions Is Nothing = False Then
                            For Each cFieldOption In Report.FieldOptions
                                If cFieldOption.FieldName Is Nothing = False Then
                                    cField = grd.Fields(cFieldOption.FieldName)
                                    If cField Is Nothing = False Then
                                        If cFieldOption.IsProgressBar = True Then
                                            If cField.FieldEdit Is Nothing = True Then
                                                cPGRepositoryItemProgressBar = New RepositoryItemProgressBar()

                                                ' The progress bar copies the field's cell format
                                                ' type and string, so its title text is formatted
                                                ' like the plain cell. ExportMode.DisplayText
                                                ' exports that formatted text rather than a bar.
                                                cPGRepositoryItemProgressBar.DisplayFormat.FormatType = cField.CellFormat.FormatType
                                                cPGRepositoryItemProgressBar.DisplayFormat.FormatString = cField.CellFormat.FormatString
                                                cPGRepositoryItemProgressBar.ExportMode = ExportMode.DisplayText
                                                cPGRepositoryItemProgressBar.ShowTitle = True
                                                cPGRepositoryItemProgressBar.PercentView = False
                                                cPGRepositoryItemProgressBar.ProgressKind = ProgressKind.Horizontal
                                                cPGRepositoryItemProgressBar.ProgressViewStyle = ProgressViewStyle.Broken
                                                cPGRepositoryItemProgressBar.ReadOnly = True

                                                cField.FieldEdit = cPGRepositoryItemProgressBar

                                            End If
                                        Else
                                            cField.FieldEdit = Nothing
                                        End If
                                    End If
                                End If
                            Next
                        Else
                            ' A view with no FieldOptions gets an empty collection, which avoids a
                            ' Nothing check the next time this runs.
                            Report.FieldOptions = New ValtaTecOlapReportFieldOptions
                        End If
                    Catch ex As Exception

                    End Try

                End If


            Catch ex As Exception
            Finally
                ' Invalidate sits in Finally, so the grid is repainted even when the view was not
                ' found. It also runs when an exception skipped part of the setup, which can leave
                ' the controls only partly updated.
                grd.Invalidate()
            End Try

        End Sub


#End Region


    End Class

End Namespace
