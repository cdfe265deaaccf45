' Copies the stored settings of the form's default report view onto the pivot grid `grd` and the
' chart `Chart`. SetReportAndChartOptions looks the view up in `Def.Views` by `DefaultViewName`.
' It then applies, in order, grid behaviour, chart fill and labels, axis options, chart titles,
' line markers and legend alignment. Blank or null settings are replaced by defaults that are
' written back into the view object itself. Axis settings are applied only when the chart's
' diagram is an XYDiagram. The method ends by passing the view on to HideChart or ShowChart, and
' the grid is invalidated in every case, even after an early return or an exception.
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports System.ComponentModel.Design.Serialization
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid.Utils
Imports DevExpress.XtraBars
Imports System.Drawing.Printing

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Methods to set report properties "

    ''' <summary>
    ''' Applies the default view's grid and chart settings to the form's controls. UpdateChartCache
    ''' and CalledFrom are not read here; they are only passed on unchanged to HideChart or
    ''' ShowChart at the end. The outer Catch is empty, so any exception stops the remaining steps
    ''' without a message. For example, a colour string that ColorTranslator cannot parse leaves the
    ''' later titles, legend and show/hide step unapplied.
    ''' </summary>
    Private Sub SetReportAndChartOptions(ByVal UpdateChartCache As Boolean, ByVal CalledFrom As String)
        Dim sDefViewName As String = ""
        Dim BagOfProps As QueryDesigner.Documents.BlueSkyOlapReportView = Nothing
        Dim CustomXAxisLabel As QueryDesigner.Documents.CustomAxisLabel = Nothing
        Dim CustomX As Object = Nothing
        Dim ChartTitle As DevExpress.XtraCharts.ChartTitle = Nothing
        Dim iTitles As Integer = 0
        Dim FldToFocus As PivotGridField = Nothing
        Try
            sDefViewName = DefaultViewName

            BagOfProps = Def.Views.ItemData(sDefViewName)
            ' With no view under that name nothing is changed. The Return still runs the Finally
            ' block, so the grid is invalidated even then.
            If BagOfProps Is Nothing Then
                Return
            End If

            ' make some properties changes.
            ' ***************************************************
            ' grid properties first.
            ' ***************************************************
            If Def.UseDblClickToActivateCell Then
                ' When UseDblClickToActivateCell is set, the editor mode is MouseDownFocused, so a
                ' cell's editor opens on a mouse press only once that cell already has focus.
                ' Otherwise a single click opens it.
                grd.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseDownFocused
            Else
                grd.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.Click
            End If
            grd.OptionsCustomization.CustomizationFormStyle = CustomizationFormStyle.Excel2007
            ' With DeferredUpdates on, field moves in the Excel2007-style customization form wait
            ' until the user applies them, instead of rebuilding the pivot after every drag.
            grd.OptionsCustomization.DeferredUpdates = True
            ' This value is copied straight from the view with no default, unlike most chart
            ' settings below.
            grd.OptionsData.AllowCrossGroupVariation = BagOfProps.AllowCrossGroupVariation

            ' The value is only stored in the form field here; nothing else in this method reads
            ' it.
            m_UseWhitePrintView = BagOfProps.UseWhitePrintView

            ' Only the All option scrolls the whole control. DataArea, and any other or unset
            ' value, scrolls just the cells area.
            Select Case BagOfProps.HorizontalScrolling
                Case Documents.BlueSkyOlapReportView.HorizontalScrollingOptions.DataArea
                    grd.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
                Case Documents.BlueSkyOlapReportView.HorizontalScrollingOptions.All
                    grd.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.Control
                Case Else
                    grd.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
            End Select

            ' ****************************************************************************************
            ' chart properties next
            ' ****************************************************************************************
            Chart.SeriesTemplate.Label.Visible = BagOfProps.cChartShowLabels
            ' Label options go on the series template rather than on individual series. The label
            ' background is always forced to transparent, whatever the view holds.
            Chart.SeriesTemplate.Label.Border.Visible = BagOfProps.cChartShowLabelBorders
            Chart.SeriesTemplate.Label.BackColor = Color.Transparent

            Chart.Legend.Visible = BagOfProps.cChartShowLegend

            ' Colour strings go through ColorTranslator.FromHtml, which throws on text it cannot
            ' parse, and that exception ends the whole method. cChartBackColor1 is the top colour
            ' of the gradient and cChartBackColor2 the bottom one, because of the TopToBottom mode
            ' set below.
            Chart.BackColor = System.Drawing.ColorTranslator.FromHtml(BagOfProps.cChartBackColor1)
            ' FillMode must be set to Gradient before the next two statements. Both cast Options
            ' to RectangleGradientFillOptions, and that cast holds only once the fill is a
            ' gradient.
            CType(Chart.FillStyle, DevExpress.XtraCharts.FillStyle2D).FillMode = DevExpress.XtraCharts.FillMode.Gradient
            CType(CType(Chart.FillStyle, DevExpress.XtraCharts.FillStyle2D).Options, DevExpress.XtraCharts.RectangleGradientFillOptions).Color2 = System.Drawing.ColorTranslator.FromHtml(BagOfProps.cChartBackColor2)
            CType(CType(Chart.FillStyle, DevExpress.XtraCharts.FillStyle2D).Options, _
                  DevExpress.XtraCharts.RectangleGradientFillOptions).GradientMode = DevExpress.XtraCharts.RectangleGradientMode.TopToBottom

            ' Rotation, axis formats, ranges, axis titles and custom labels exist only on an
            ' XYDiagram. For any other diagram type this whole block is skipped, and those
            ' settings keep whatever values they had.
            If TypeOf Chart.Diagram Is DevExpress.XtraCharts.XYDiagram Then
                ' Rotated swaps the roles of the axes, so the X axis is drawn vertically.
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).Rotated = BagOfProps.cChartRotateChart

                ' axis X
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Visible = BagOfProps.cChartXAxisLabelVisible

                ' axis Y
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Label.Visible = BagOfProps.cChartYAxisLabelVisible

                ' reverse axis
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Reverse = BagOfProps.cChartXAxisReverse
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Reverse = BagOfProps.cChartYAxisReverse

                ' staggered axis
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Staggered = BagOfProps.cChartXAxisStaggered
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Label.Staggered = BagOfProps.cChartYAxisStaggered

                ' tilt angle
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Angle = BagOfProps.cChartXAxisAngle
                ' Antialiasing is switched on only for tilted labels. An angle of 0 leaves the
                ' label's existing antialiasing as it was; it is never reset to False here.
                If BagOfProps.cChartXAxisAngle <> 0 Then
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Antialiasing = True
                End If
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Label.Angle = BagOfProps.cChartYAxisAngle
                If BagOfProps.cChartYAxisAngle <> 0 Then
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Label.Antialiasing = True
                End If

                ' numeric format string
                If BagOfProps.cChartXAxisNumericFormat Is Nothing Then
                    ' A null or blank format becomes "General" and is written back into the view,
                    ' so the stored view changes too. The Nothing test must come first, because
                    ' calling Trim on Nothing would throw.
                    BagOfProps.cChartXAxisNumericFormat = "General"
                End If
                If BagOfProps.cChartXAxisNumericFormat.Trim = "" Then
                    BagOfProps.cChartXAxisNumericFormat = "General"
                End If
                ' Matching is exact and case-sensitive against display names. "Fixed Point" with a
                ' space maps to FixedPoint, while "FixedPoint" or "currency" fall to Case Else and
                ' give General. Precision is applied afterwards, whichever format was picked.
                Select Case BagOfProps.cChartXAxisNumericFormat
                    Case "Currency"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
                    Case "Fixed Point"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.FixedPoint
                    Case "General"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
                    Case "Number"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                    Case "Percent"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
                    Case "Scientific"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Scientific
                    Case Else
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
                End Select
                ' Precision is copied as stored, with no default or range check.
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.NumericOptions.Precision = BagOfProps.cChartXAxisNumericPrecision

                ' The Y axis follows the X axis rules: null or blank becomes "General" in the
                ' view, and any unlisted name falls back to General.
                If BagOfProps.cChartYAxisNumericFormat Is Nothing Then
                    BagOfProps.cChartYAxisNumericFormat = "General"
                End If
                If BagOfProps.cChartYAxisNumericFormat.Trim = "" Then
                    BagOfProps.cChartYAxisNumericFormat = "General"
                End If
                Select Case BagOfProps.cChartYAxisNumericFormat
                    Case "Currency"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
                    Case "Fixed Point"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.FixedPoint
                    Case "General"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
                    Case "Number"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                    Case "Percent"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
                    Case "Scientific"
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Scientific
                    Case Else
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
                End Select
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Precision = BagOfProps.cChartYAxisNumericPrecision

                ' date time format string
                If BagOfProps.cChartXAxisDateFormat Is Nothing Then
                    BagOfProps.cChartXAxisDateFormat = ""
                End If
                ' Whitespace-only text is reduced to "", so it counts as no format in the test
                ' below.
                If BagOfProps.cChartXAxisDateFormat.Trim = "" Then
                    BagOfProps.cChartXAxisDateFormat = ""
                End If
                ' A non-blank date pattern switches the axis to Custom and uses that exact string.
                ' A blank one resets the axis to General and also clears FormatString, so an
                ' earlier custom pattern does not linger on the axis object.
                If BagOfProps.cChartXAxisDateFormat = "" Then
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.General
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = ""
                Else
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = BagOfProps.cChartXAxisDateFormat
                End If

                If BagOfProps.cChartYAxisDateFormat Is Nothing Then
                    BagOfProps.cChartYAxisDateFormat = ""
                End If
                If BagOfProps.cChartYAxisDateFormat.Trim = "" Then
                    BagOfProps.cChartYAxisDateFormat = ""
                End If
                ' This is the same rule as for the X axis, applied to the Y axis date options.
                If BagOfProps.cChartYAxisDateFormat = "" Then
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.General
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.DateTimeOptions.FormatString = ""
                Else
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.DateTimeOptions.FormatString = BagOfProps.cChartYAxisDateFormat
                End If

                ' fixed ranges
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Range.Auto = BagOfProps.cChartXAxisRangeAuto
                ' MinValue and MaxValue are written only when Auto is off. When Auto is on, any
                ' earlier fixed limits stay on the range object, and Auto decides the scaling.
                If Not BagOfProps.cChartXAxisRangeAuto Then
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Range.MinValue = BagOfProps.cChartXAxisRangeMinValue
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Range.MaxValue = BagOfProps.cChartXAxisRangeMaxValue
                End If
                ' The Y range follows the same pattern. Note that the stored min and max are
                ' assigned as they stand, with no check that min is below max.
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Range.Auto = BagOfProps.cChartYAxisRangeAuto
                If Not BagOfProps.cChartYAxisRangeAuto Then
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Range.MinValue = BagOfProps.cChartYAxisRangeMinValue
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Range.MaxValue = BagOfProps.cChartYAxisRangeMaxValue
                End If

                ' title fonts
                If BagOfProps.cChartXAxisTitleText Is Nothing Then
                    BagOfProps.cChartXAxisTitleText = ""
                End If
                If BagOfProps.cChartXAxisTitleText.Trim = "" Then
                    BagOfProps.cChartXAxisTitleText = ""
                End If
                ' An axis title is shown only for non-blank text. Blank text hides the title but
                ' leaves its old Text on the axis.
                If BagOfProps.cChartXAxisTitleText.Trim <> "" Then
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Text = BagOfProps.cChartXAxisTitleText
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Visible = True
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Antialiasing = True
                    ' The new font keeps the current title's font family, takes only the size from
                    ' the view, and always uses Regular style. The Font constructor rejects a size
                    ' of zero or less, and that exception would end the method before any later
                    ' settings are applied.
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Font = New Drawing.Font(CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Font.FontFamily, BagOfProps.cChartXAxisTitleSize, Drawing.FontStyle.Regular)
                    ' The colour default "0,0,0" is filled in only inside this branch, so a hidden
                    ' title never has its stored colour string normalised.
                    If BagOfProps.cChartXAxisTitleColor Is Nothing Then
                        BagOfProps.cChartXAxisTitleColor = "0,0,0"
                    End If
                    If BagOfProps.cChartXAxisTitleColor.Trim = "" Then
                        BagOfProps.cChartXAxisTitleColor = "0,0,0"
                    End If
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.TextColor = System.Drawing.ColorTranslator.FromHtml(BagOfProps.cChartXAxisTitleColor)
                Else
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Visible = False
                End If

                ' The Y axis title follows the same steps as the X axis title, with its own size
                ' and colour fields.
                If BagOfProps.cChartYAxisTitleText Is Nothing Then
                    BagOfProps.cChartYAxisTitleText = ""
                End If
                If BagOfProps.cChartYAxisTitleText.Trim = "" Then
                    BagOfProps.cChartYAxisTitleText = ""
                End If
                If BagOfProps.cChartYAxisTitleText.Trim <> "" Then
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Title.Text = BagOfProps.cChartYAxisTitleText
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Title.Visible = True
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Title.Antialiasing = True
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Title.Font = New Drawing.Font(CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Title.Font.FontFamily, BagOfProps.cChartYAxisTitleSize, Drawing.FontStyle.Regular)
                    If BagOfProps.cChartYAxisTitleColor Is Nothing Then
                        BagOfProps.cChartYAxisTitleColor = "0,0,0"
                    End If
                    If BagOfProps.cChartYAxisTitleColor.Trim = "" Then
                        BagOfProps.cChartYAxisTitleColor = "0,0,0"
                    End If
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Title.TextColor = System.Drawing.ColorTranslator.FromHtml(BagOfProps.cChartYAxisTitleColor)
                Else
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Title.Visible = False
                End If

                ' add all the custom labels if any
                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.CustomLabels.Clear()

                ' Custom labels are cleared just before this test so that repeated calls do not
                ' pile up duplicates. Each stored label with non-blank DisplayText becomes one
                ' Y-axis custom label at its Value. For example, DisplayText "Target" with Value
                ' 100 puts the text "Target" at 100 on the Y axis.
                If BagOfProps.cChartCustomYAxisLabels.LabelCount > 0 Then
                    For Each CustomXAxisLabel In BagOfProps.cChartCustomYAxisLabels

                        ' A null DisplayText is replaced by "" in the stored label itself. Blank
                        ' entries are then skipped rather than added as empty labels.
                        If CustomXAxisLabel.DisplayText Is Nothing Then
                            CustomXAxisLabel.DisplayText = ""
                        End If

                        If CustomXAxisLabel.DisplayText.Trim <> "" Then
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.CustomLabels.Add(New DevExpress.XtraCharts.CustomAxisLabel(CustomXAxisLabel.DisplayText, CustomXAxisLabel.Value))
                        End If

                    Next
                End If
            End If

            ' set the chart titles
            Chart.Titles.Clear()
            ' Titles are cleared before this test, so turning cChartShowChartTitles off also
            ' removes titles left from an earlier call.
            If BagOfProps.cChartShowChartTitles Then

                ' Only null is normalised here, not whitespace. Whitespace-only text is still
                ' rejected by the Trim test that decides whether the title is added.
                If BagOfProps.cChartChartTitleText1 Is Nothing Then
                    BagOfProps.cChartChartTitleText1 = ""
                End If

                ' A font size of 0 means unset. The first title then defaults to 12 points, and
                ' the second defaults to 8 further down; both defaults are written back into the
                ' view.
                If BagOfProps.cChartChartTitleFontSize1 = 0 Then
                    BagOfProps.cChartChartTitleFontSize1 = 12
                End If

                If BagOfProps.cChartChartTitleColor1 Is Nothing Then
                    BagOfProps.cChartChartTitleColor1 = "0,0,0"
                End If
                If BagOfProps.cChartChartTitleColor1.Trim = "" Then
                    BagOfProps.cChartChartTitleColor1 = "0,0,0"
                End If

                ' Each title is added only when its text is non-blank. Both titles are centred and
                ' docked at the top, and title 1 is added before title 2, so Titles ends up with
                ' two, one or no entries.
                If BagOfProps.cChartChartTitleText1.Trim <> "" Then
                    ChartTitle = New DevExpress.XtraCharts.ChartTitle
                    ChartTitle.Text = BagOfProps.cChartChartTitleText1
                    ChartTitle.Alignment = StringAlignment.Center
                    ChartTitle.Antialiasing = True
                    ChartTitle.Dock = DevExpress.XtraCharts.ChartTitleDockStyle.Top
                    ' The family comes from the new ChartTitle's own default font; only the size
                    ' is taken from the view.
                    ChartTitle.Font = New Drawing.Font(ChartTitle.Font.FontFamily, BagOfProps.cChartChartTitleFontSize1, Drawing.FontStyle.Regular)
                    ChartTitle.TextColor = System.Drawing.ColorTranslator.FromHtml(BagOfProps.cChartChartTitleColor1)
                    Chart.Titles.Add(ChartTitle)
                End If

                If BagOfProps.cChartChartTitleText2 Is Nothing Then
                    BagOfProps.cChartChartTitleText2 = ""
                End If

                If BagOfProps.cChartChartTitleFontSize2 = 0 Then
                    BagOfProps.cChartChartTitleFontSize2 = 8
                End If

                If BagOfProps.cChartChartTitleColor2 Is Nothing Then
                    BagOfProps.cChartChartTitleColor2 = "0,0,0"
                End If
                If BagOfProps.cChartChartTitleColor2.Trim = "" Then
                    BagOfProps.cChartChartTitleColor2 = "0,0,0"
                End If

                ' The second title repeats the first title's steps with its own fields. Its colour
                ' is normalised even when its text is blank and no title is added.
                If BagOfProps.cChartChartTitleText2.Trim <> "" Then
                    ChartTitle = New DevExpress.XtraCharts.ChartTitle
                    ChartTitle.Text = BagOfProps.cChartChartTitleText2
                    ChartTitle.Alignment = StringAlignment.Center
                    ChartTitle.Antialiasing = True
                    ChartTitle.Dock = DevExpress.XtraCharts.ChartTitleDockStyle.Top
                    ChartTitle.Font = New Drawing.Font(ChartTitle.Font.FontFamily, BagOfProps.cChartChartTitleFontSize2, Drawing.FontStyle.Regular)
                    ChartTitle.TextColor = System.Drawing.ColorTranslator.FromHtml(BagOfProps.cChartChartTitleColor2)
                    Chart.Titles.Add(ChartTitle)
                End If
            End If

            ' re- set the markers
            Try

                ' The marker step has its own Try, so a failure here is swallowed without skipping
                ' the legend and show/hide steps that follow. A null or empty marker name becomes
                ' "Circle" in the view.
                If BagOfProps.cChartLineMarker Is Nothing Then
                    BagOfProps.cChartLineMarker = "Circle"
                End If
                ' Only exactly "" is caught here, not whitespace. A blank-looking name matches no
                ' Case below and leaves the marker unchanged.
                If BagOfProps.cChartLineMarker = "" Then
                    BagOfProps.cChartLineMarker = "Circle"
                End If
                ' Markers change only when the template's view is a LineSeriesView; for any other
                ' view type every branch does nothing. A name that is not listed, such as
                ' lower-case "circle", also changes nothing, because there is no Case Else. "None"
                ' is the only value that hides the markers.
                Select Case BagOfProps.cChartLineMarker
                    Case "None"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = False
                        End If

                    Case "Circle"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Circle
                        End If

                    Case "Cross"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Cross
                        End If

                    Case "Diamond"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Diamond
                        End If

                    Case "Hexagon"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Hexagon
                        End If

                    Case "InvertedTriangle"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.InvertedTriangle
                        End If

                    Case "Pentagon"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Pentagon
                        End If

                    Case "Plus"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Plus
                        End If

                    Case "Square"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Square
                        End If

                    Case "Star"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Star
                        End If

                    Case "Triangle"
                        If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True
                            CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Triangle
                        End If
                End Select
            Catch ex As Exception
            End Try

            ' set the legend alignemnts
            Select Case BagOfProps.cChartLegendAlignmentHorizontal
                ' Unlisted, blank or null horizontal values fall through to RightOutside.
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

            ' Unlisted vertical values fall back to TopOutside. With neither alignment stored, the
            ' legend therefore sits at RightOutside and TopOutside.
            Select Case BagOfProps.cChartLegendAlignmentVertical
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

            ' The button shows the opposite of the chart's current state: a hidden chart gets
            ' ShowChartImage, and a visible one gets HideChartImage. The view object passed on
            ' already holds every default filled in above.
            If BagOfProps.HideChart Then
                btnHideChart.ImageIndex = ShowChartImage
                HideChart(BagOfProps, UpdateChartCache, CalledFrom)
            Else
                btnHideChart.ImageIndex = HideChartImage
                ShowChart(BagOfProps, UpdateChartCache, CalledFrom)
            End If
        Catch ex As Exception
        Finally
            ' This runs after success, after the early return and after a swallowed exception, so
            ' the grid always repaints with whatever options were applied before the stop.
            grd.Invalidate()
        End Try
    End Sub

#End Region

End Class
