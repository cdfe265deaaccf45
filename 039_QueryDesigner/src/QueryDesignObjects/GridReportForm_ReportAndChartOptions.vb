' Applies the currently selected report view's saved settings to the form's title panel, chart and
' grid. A single routine looks up the view by the current view name and fills missing values on
' that view object with defaults. It then configures the header labels, the chart background,
' axes, titles, line markers and legend, and the date axis used in demand-planning mode. With the
' chart configured, it hands off to HideChart or ShowChart, and finally assigns progress-bar
' editors to grid columns. Errors are swallowed, and the grid is repainted in every case.
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports FP = FarPoint.Win.Spread
Imports System.IO.Packaging
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraPrinting
Imports QueryDesigner.QueryDesignObjects
Imports ELDENIA.EldeniaEditor


Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Function RuntimeStuff"

    ''' <summary>
    ''' UpdateChartCache and CalledFrom are not read here; they are passed unchanged to HideChart or
    ''' ShowChart near the end. The routine can be called repeatedly for the same view: collections
    ''' it fills (custom Y labels, chart titles) are cleared first, so settings are replaced rather
    ''' than accumulated.
    ''' </summary>
    Private Sub SetReportAndChartOptions(ByVal UpdateChartCache As Boolean, ByVal CalledFrom As String)

        ' Stays empty until GetCurrentViewName returns, and is only used as the key into
        ' m_Report.Views.
        Dim sViewName As String = ""
        ' Loop variable for the view's own custom Y axis labels, each of which is copied into a
        ' new DevExpress CustomAxisLabel further down.
        Dim aLabels As QueryDesigner.Documents.CustomAxisLabel = Nothing
        Dim TitleResults As Object = Nothing
        Dim nFvSelectedItemValue As Integer
        Dim NewView As QueryDesigner.Documents.BlueSkyOlapReportView
        Dim LineMarkerKind As DevExpress.XtraCharts.MarkerKind
        nFvSelectedItemValue = 0

        ' Any exception in the main body ends the routine silently at the outer Catch. Steps after
        ' the failing one are then skipped, including HideChart/ShowChart and the progress-bar
        ' setup, but the Finally block still repaints the grid.
        Try

            ' The current view name selects which stored view's settings are applied. If no view
            ' matches, NewView is Nothing and only the Finally block runs.
            sViewName = GetCurrentViewName()
            NewView = m_Report.Views.ItemData(sViewName)
            If NewView IsNot Nothing Then

                ' Copied into a form field so other members of the form can read the view's
                ' print-colour choice without going back to the view.
                m_UseWhitePrintView = NewView.UseWhitePrintView

                ' Show/Hide Editor Button
                If m_Report.EditorEnabled = True Then
                    ' The editor button follows the report-level EditorEnabled flag rather than
                    ' any per-view setting.
                    btnShowEditor.Visibility = BarItemVisibility.Always
                Else
                    ' When editing is disabled, any live editor runtime is cleaned up and released
                    ' as well, so no editor state survives for this report.
                    btnShowEditor.Visibility = BarItemVisibility.Never
                    ' Cleanup runs before the reference is cleared; setting it to Nothing first
                    ' would leave no reference to call Cleanup on.
                    If m_EditorRuntime IsNot Nothing Then
                        m_EditorRuntime.Cleanup()
                        m_EditorRuntime = Nothing
                    End If
                End If

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                ' Set Titles
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                lblHeader1.Text = ""
                ' Both headers are blanked up front, so a view that hides titles, or has blank
                ' title text, never shows text left over from the previous view.
                lblHeader2.Text = ""

                ' The title panel is shown only when the view asks for titles; otherwise it is
                ' hidden and the title properties below are left untouched.
                If NewView.ShowViewTitles = True Then
                    pnlReportTitle.Visible = True
                    ' A numeric compared with Nothing tests against zero, so an unset height
                    ' becomes 10. For example, ViewTitleHeight 0 gives a 10-pixel panel and 40
                    ' gives 40.
                    pnlReportTitle.Height = CInt(IIf(NewView.ViewTitleHeight = Nothing, 10, NewView.ViewTitleHeight))

                    ' Set Title 1
                    If NewView.ViewTitleText1 Is Nothing Then
                        ' Missing values are filled in on NewView itself, not only in locals, so
                        ' later reads through NewView see the defaults.
                        NewView.ViewTitleText1 = ""
                    End If
                    ' A font size of 0 counts as unset and becomes 12.
                    If NewView.ViewTitleFontSize1 = Nothing Then
                        NewView.ViewTitleFontSize1 = 12
                    End If
                    ' A missing colour and a blank colour both get the same default string, so
                    ' FromHtml is never handed Nothing or whitespace.
                    If NewView.ViewTitleColor1 Is Nothing Then
                        NewView.ViewTitleColor1 = "0,0,0"
                    End If
                    If NewView.ViewTitleColor1.Trim = "" Then
                        NewView.ViewTitleColor1 = "0,0,0"
                    End If

                    ' Blank title text leaves the label empty and keeps its previous font and
                    ' colour; a new font is built only when there is text to show.
                    If NewView.ViewTitleText1.Trim <> "" Then
                        lblHeader1.Text = NewView.ViewTitleText1
                        ' Keeps the label's current font family and replaces only the size and
                        ' style.
                        lblHeader1.Font = New Font(lblHeader1.Font.FontFamily, NewView.ViewTitleFontSize1, FontStyle.Regular)
                        lblHeader1.ForeColor = System.Drawing.ColorTranslator.FromHtml(NewView.ViewTitleColor1)
                    Else
                        lblHeader1.Text = ""
                    End If

                    ' Set Title 2
                    If NewView.ViewTitleText2 Is Nothing Then
                        ' Title 2 goes through the same defaulting as title 1, including the
                        ' 12-point size.
                        NewView.ViewTitleText2 = ""
                    End If
                    If NewView.ViewTitleFontSize2 = Nothing Then
                        NewView.ViewTitleFontSize2 = 12
                    End If
                    If NewView.ViewTitleColor2 Is Nothing Then
                        NewView.ViewTitleColor2 = "0,0,0"
                    End If
                    If NewView.ViewTitleColor2.Trim = "" Then
                        NewView.ViewTitleColor2 = "0,0,0"
                    End If

                    ' As with title 1, the font and colour are only applied when there is text.
                    If NewView.ViewTitleText2.Trim <> "" Then
                        lblHeader2.Text = NewView.ViewTitleText2
                        lblHeader2.Font = New Font(lblHeader2.Font.FontFamily, NewView.ViewTitleFontSize2, FontStyle.Regular)
                        lblHeader2.ForeColor = System.Drawing.ColorTranslator.FromHtml(NewView.ViewTitleColor2)
                    Else
                        lblHeader2.Text = ""
                    End If

                Else
                    ' The panel is hidden, but lblHeader1 and lblHeader2 were already cleared
                    ' above.
                    pnlReportTitle.Visible = False
                End If


                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                ' Set Chart Options
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                ' Series Options - Label Options
                Chart.SeriesTemplate.Label.Visible = NewView.cChartShowLabels

                ' Label borders are set separately from label visibility, and the label background
                ' is forced to transparent whatever the view stores.
                Chart.SeriesTemplate.Label.Border.Visible = NewView.cChartShowLabelBorders
                Chart.SeriesTemplate.Label.BackColor = Color.Transparent
                ' Legend visibility is set here; its position is set later in the alignment
                ' section.
                Chart.Legend.Visible = NewView.cChartShowLegend

                ' Set chart background
                Chart.BackColor = ColorTranslator.FromHtml(NewView.cChartBackColor1)
                ' The background is a top-to-bottom gradient from cChartBackColor1 to
                ' cChartBackColor2. The cast on the next line assumes that gradient mode gives
                ' FillStyle.Options a RectangleGradientFillOptions instance.
                Chart.FillStyle.FillMode = FillMode.Gradient
                DirectCast(Chart.FillStyle.Options, RectangleGradientFillOptions).Color2 = ColorTranslator.FromHtml(NewView.cChartBackColor2)
                DirectCast(Chart.FillStyle.Options, RectangleGradientFillOptions).GradientMode = DevExpress.XtraCharts.RectangleGradientMode.TopToBottom

                ' Set rotation mode
                If TypeOf Chart.Diagram Is DevExpress.XtraCharts.XYDiagram Then
                    ' Everything up to the matching End If applies only to XY diagrams. Other
                    ' diagram types keep their own rotation, axis, range, title and custom-label
                    ' settings.
                    DirectCast(Chart.Diagram, XYDiagram).Rotated = NewView.cChartRotateChart

                    ' Set axis diagram properties
                    DirectCast(Chart.Diagram, XYDiagram).AxisX.Label.Visible = NewView.cChartXAxisLabelVisible
                    DirectCast(Chart.Diagram, XYDiagram).AxisY.Label.Visible = NewView.cChartYAxisLabelVisible
                    ' Reverse flips the direction in which axis values run, set separately for
                    ' each axis.
                    DirectCast(Chart.Diagram, XYDiagram).AxisX.Reverse = NewView.cChartXAxisReverse
                    DirectCast(Chart.Diagram, XYDiagram).AxisY.Reverse = NewView.cChartYAxisReverse
                    DirectCast(Chart.Diagram, XYDiagram).AxisX.Label.Staggered = NewView.cChartXAxisStaggered
                    DirectCast(Chart.Diagram, XYDiagram).AxisY.Label.Staggered = NewView.cChartYAxisStaggered

                    ' Axis Angles
                    DirectCast(Chart.Diagram, XYDiagram).AxisX.Label.Angle = NewView.cChartXAxisAngle
                    ' Antialiasing is switched on only for a non-zero angle. A zero angle leaves
                    ' whatever antialiasing setting the label already had.
                    If NewView.cChartXAxisAngle <> 0 Then DirectCast(Chart.Diagram, XYDiagram).AxisX.Label.Antialiasing = True
                    DirectCast(Chart.Diagram, XYDiagram).AxisY.Label.Angle = NewView.cChartYAxisAngle
                    If NewView.cChartYAxisAngle <> 0 Then DirectCast(Chart.Diagram, XYDiagram).AxisY.Label.Antialiasing = True


                    '  X Axis numeric options
                    If NewView.cChartXAxisNumericFormat Is Nothing Then NewView.cChartXAxisNumericFormat = "General"
                    ' A Nothing or blank format name is normalised to "General" on the view before
                    ' the Select Case runs.
                    If NewView.cChartXAxisNumericFormat.Trim = "" Then NewView.cChartXAxisNumericFormat = "General"
                    ' The names must match exactly, including the space in "Fixed Point"; any
                    ' other text falls through to General.
                    Select Case NewView.cChartXAxisNumericFormat
                        Case "Currency"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.Currency
                        Case "Fixed Point"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.FixedPoint
                        Case "General"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.General
                        Case "Number"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.Number
                        Case "Percent"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.Percent
                        Case "Scientific"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.Scientific
                        Case Else
                            ' Unknown format names fall back to General here, but the unknown text
                            ' itself stays stored on the view.
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Format = NumericFormat.General
                    End Select
                    ' Precision is applied whatever format was chosen, including General.
                    DirectCast(Chart.Diagram, XYDiagram).AxisX.NumericOptions.Precision = NewView.cChartXAxisNumericPrecision

                    '  Y Axis numeric options
                    If NewView.cChartYAxisNumericFormat Is Nothing Then NewView.cChartYAxisNumericFormat = "General"
                    ' The Y axis follows the same name-to-format rules as the X axis.
                    If NewView.cChartYAxisNumericFormat.Trim = "" Then NewView.cChartYAxisNumericFormat = "General"
                    Select Case NewView.cChartYAxisNumericFormat
                        Case "Currency"
                            DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Currency
                        Case "Fixed Point"
                            DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.FixedPoint
                        Case "General"
                            DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.General
                        Case "Number"
                            DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Number
                        Case "Percent"
                            DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Percent
                        Case "Scientific"
                            DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Scientific
                        Case Else
                            DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.General
                    End Select
                    ' As on the X axis, precision is set after the format and applies whichever
                    ' format was selected.
                    DirectCast(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = NewView.cChartYAxisNumericPrecision


                    '  X Axis date time options
                    If NewView.cChartXAxisDateFormat Is Nothing Then NewView.cChartXAxisDateFormat = ""
                    ' Only the Trim test matters here: all-whitespace text becomes "" so the check
                    ' below treats it as empty.
                    If NewView.cChartXAxisDateFormat.Trim = "" Then NewView.cChartXAxisDateFormat = ""

                    ' An empty date format selects the General date format with no pattern. Any
                    ' other text becomes a custom pattern; for example, "yyyy-MM" gives Custom
                    ' with FormatString "yyyy-MM".
                    If NewView.cChartXAxisDateFormat = "" Then
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DateTimeFormat.General
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = ""
                    Else
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DateTimeFormat.Custom
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = NewView.cChartXAxisDateFormat
                    End If

                    '  Y Axis date time options
                    If NewView.cChartYAxisDateFormat Is Nothing Then NewView.cChartYAxisDateFormat = ""
                    ' Whitespace-only Y date formats are turned into "" the same way, which
                    ' selects General below.
                    If NewView.cChartYAxisDateFormat.Trim = "" Then NewView.cChartYAxisDateFormat = ""

                    If NewView.cChartYAxisDateFormat = "" Then
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.DateTimeOptions.Format = DateTimeFormat.General
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.DateTimeOptions.FormatString = ""
                    Else
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.DateTimeOptions.Format = DateTimeFormat.Custom
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.DateTimeOptions.FormatString = NewView.cChartYAxisDateFormat
                    End If

                    'x
                    DirectCast(Chart.Diagram, XYDiagram).AxisX.Range.Auto = NewView.cChartXAxisRangeAuto
                    ' The stored minimum and maximum are applied only when auto range is off. With
                    ' auto on, they are ignored and kept on the view for later.
                    If NewView.cChartXAxisRangeAuto = False Then
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Range.MinValue = NewView.cChartXAxisRangeMinValue
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Range.MaxValue = NewView.cChartXAxisRangeMaxValue
                    End If

                    'y
                    DirectCast(Chart.Diagram, XYDiagram).AxisY.Range.Auto = NewView.cChartYAxisRangeAuto
                    ' The Y axis range uses the same rule: explicit limits only when
                    ' cChartYAxisRangeAuto is False.
                    If NewView.cChartYAxisRangeAuto = False Then
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.Range.MinValue = NewView.cChartYAxisRangeMinValue
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.Range.MaxValue = NewView.cChartYAxisRangeMaxValue
                    End If

                    '  X Axis title options
                    If NewView.cChartXAxisTitleText Is Nothing Then NewView.cChartXAxisTitleText = ""
                    ' A whitespace-only title is cleared to "", which makes the test below hide
                    ' the axis title.
                    If NewView.cChartXAxisTitleText.Trim = "" Then NewView.cChartXAxisTitleText = ""

                    ' A visible axis title gets its text, antialiasing, size and colour. A hidden
                    ' one only has Visible set to False, so its old text and font stay on the
                    ' axis.
                    If NewView.cChartXAxisTitleText.Trim <> "" Then
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Text = NewView.cChartXAxisTitleText
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Visible = True
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Antialiasing = True
                        ' Keeps the title's existing font family and applies the view's size in
                        ' the regular style.
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Font = New Font(DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Font.FontFamily, NewView.cChartXAxisTitleSize, FontStyle.Regular)

                        ' The colour is defaulted only when the title is shown, so a hidden title
                        ' can keep a Nothing colour on the view.
                        If NewView.cChartXAxisTitleColor Is Nothing Then NewView.cChartXAxisTitleColor = "0,0,0"
                        If NewView.cChartXAxisTitleColor.Trim = "" Then NewView.cChartXAxisTitleColor = "0,0,0"
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.TextColor = ColorTranslator.FromHtml(NewView.cChartXAxisTitleColor)

                    Else
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Title.Visible = False
                    End If

                    '  Y Axis title options
                    If NewView.cChartYAxisTitleText Is Nothing Then NewView.cChartYAxisTitleText = ""
                    ' The Y axis title follows the same show/hide rules as the X axis title.
                    If NewView.cChartYAxisTitleText.Trim = "" Then NewView.cChartYAxisTitleText = ""

                    If NewView.cChartYAxisTitleText.Trim <> "" Then
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.Title.Text = NewView.cChartYAxisTitleText
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.Title.Visible = True
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.Title.Antialiasing = True
                        ' The Y title font is sized from cChartYAxisTitleSize, keeping the family
                        ' already on the axis title.
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.Title.Font = New Font(DirectCast(Chart.Diagram, XYDiagram).AxisY.Title.Font.FontFamily, NewView.cChartYAxisTitleSize, FontStyle.Regular)

                        If NewView.cChartYAxisTitleColor Is Nothing Then NewView.cChartYAxisTitleColor = "0,0,0"
                        If NewView.cChartYAxisTitleColor.Trim = "" Then NewView.cChartYAxisTitleColor = "0,0,0"
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.Title.TextColor = ColorTranslator.FromHtml(NewView.cChartYAxisTitleColor)
                    Else
                        DirectCast(Chart.Diagram, XYDiagram).AxisY.Title.Visible = False
                    End If


                    ' Load custom labels
                    DirectCast(Chart.Diagram, XYDiagram).AxisY.CustomLabels.Clear()
                    ' Existing custom labels are cleared before this test, so a view with no
                    ' labels leaves the Y axis with none.
                    If NewView.cChartCustomYAxisLabels.LabelCount > 0 Then
                        For Each aLabels In NewView.cChartCustomYAxisLabels
                            ' A Nothing DisplayText is replaced with "" on the label object
                            ' itself, and labels with blank text are skipped. For example, labels
                            ' "Low", "" and "High" add two axis labels.
                            If aLabels.DisplayText Is Nothing Then aLabels.DisplayText = ""
                            If aLabels.DisplayText.Trim <> "" Then
                                ' Each kept label becomes a DevExpress CustomAxisLabel placed at
                                ' its Value on the Y axis.
                                DirectCast(Chart.Diagram, XYDiagram).AxisY.CustomLabels.Add(New DevExpress.XtraCharts.CustomAxisLabel(aLabels.DisplayText, aLabels.Value))
                            End If
                        Next
                    End If

                End If

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                ' Set Chart Titles
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                Chart.Titles.Clear()
                ' Chart titles are cleared whether or not titles are enabled, so switching titles
                ' off removes earlier ones.
                If NewView.cChartShowChartTitles = True Then

                    ' Set chart title 1
                    If NewView.cChartChartTitleText1 Is Nothing Then NewView.cChartChartTitleText1 = ""
                    ' The two chart titles have different default sizes: 12 for the first and 8
                    ' for the second.
                    If NewView.cChartChartTitleFontSize1 = Nothing Then NewView.cChartChartTitleFontSize1 = 12
                    If NewView.cChartChartTitleColor1 Is Nothing Then NewView.cChartChartTitleColor1 = "0,0,0"
                    If NewView.cChartChartTitleColor1.Trim = "" Then NewView.cChartChartTitleColor1 = "0,0,0"

                    ' Titles with blank text are not added, so a view may end up with zero, one or
                    ' two chart titles.
                    If NewView.cChartChartTitleText1.Trim <> "" Then
                        Dim NewChartTitle1 As New ChartTitle()
                        NewChartTitle1.Text = NewView.cChartChartTitleText1
                        NewChartTitle1.Alignment = StringAlignment.Center
                        NewChartTitle1.Antialiasing = True
                        ' Both titles dock at the top and title 1 is added first. When both are
                        ' present, title 1 therefore sits above title 2.
                        NewChartTitle1.Dock = DevExpress.XtraCharts.ChartTitleDockStyle.Top
                        NewChartTitle1.Font = New Font(NewChartTitle1.Font.FontFamily, NewView.cChartChartTitleFontSize1, FontStyle.Regular)
                        NewChartTitle1.TextColor = ColorTranslator.FromHtml(NewView.cChartChartTitleColor1)
                        Chart.Titles.Add(NewChartTitle1)
                    End If

                    ' Set chart title 2
                    If NewView.cChartChartTitleText2 Is Nothing Then NewView.cChartChartTitleText2 = ""
                    ' When unset (0), the second title defaults to the smaller size of 8.
                    If NewView.cChartChartTitleFontSize2 = Nothing Then NewView.cChartChartTitleFontSize2 = 8
                    If NewView.cChartChartTitleColor2 Is Nothing Then NewView.cChartChartTitleColor2 = "0,0,0"
                    If NewView.cChartChartTitleColor2.Trim = "" Then NewView.cChartChartTitleColor2 = "0,0,0"

                    ' The second title is added only when its text is not blank, and it is built
                    ' the same way as the first.
                    If NewView.cChartChartTitleText2.Trim <> "" Then
                        Dim NewChartTitle2 As New ChartTitle()
                        NewChartTitle2.Text = NewView.cChartChartTitleText2
                        NewChartTitle2.Alignment = StringAlignment.Center
                        NewChartTitle2.Antialiasing = True
                        NewChartTitle2.Dock = DevExpress.XtraCharts.ChartTitleDockStyle.Top
                        NewChartTitle2.Font = New Font(NewChartTitle2.Font.FontFamily, NewView.cChartChartTitleFontSize2, FontStyle.Regular)
                        NewChartTitle2.TextColor = ColorTranslator.FromHtml(NewView.cChartChartTitleColor2)
                        Chart.Titles.Add(NewChartTitle2)
                    End If
                End If


                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                ' Set Line Chart Markers
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                Dim LineMarkerVisible As Boolean
                ' A missing or empty marker name is treated as "Circle", so markers show unless
                ' "None" is chosen.
                If NewView.cChartLineMarker Is Nothing Then NewView.cChartLineMarker = "Circle"
                If NewView.cChartLineMarker = "" Then NewView.cChartLineMarker = "Circle"

                ' Matching is exact and case-sensitive. An unlisted name matches no case, which
                ' leaves LineMarkerVisible False and LineMarkerKind at its default value, so
                ' markers end up hidden.
                Select Case NewView.cChartLineMarker
                    Case "None"
                        ' For "None" a kind is still assigned, but the marker is hidden by the
                        ' visibility flag on the next line.
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Triangle
                        LineMarkerVisible = False
                    Case "Circle"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Circle
                        LineMarkerVisible = True
                    Case "Cross"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Cross
                        LineMarkerVisible = True
                    Case "Diamond"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Diamond
                        LineMarkerVisible = True
                    Case "Hexagon"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Hexagon
                        LineMarkerVisible = True
                    Case "InvertedTriangle"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.InvertedTriangle
                        LineMarkerVisible = True
                    Case "Pentagon"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Pentagon
                        LineMarkerVisible = True
                    Case "Plus"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Plus
                        LineMarkerVisible = True
                    Case "Square"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Square
                        LineMarkerVisible = True
                    Case "Star"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Star
                        LineMarkerVisible = True
                    Case "Triangle"
                        LineMarkerKind = DevExpress.XtraCharts.MarkerKind.Triangle
                        LineMarkerVisible = True
                End Select

                ' Marker failures are caught here on their own, so the legend, chart visibility
                ' and grid steps after this block still run.
                Try
                    ' Markers are set only for line, spline and step-line series templates. Other
                    ' series views ignore the marker choice.
                    If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                        DirectCast(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = LineMarkerVisible
                        DirectCast(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Kind = LineMarkerKind
                    End If
                    If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.SplineSeriesView Then
                        DirectCast(Chart.SeriesTemplate.View, SplineSeriesView).LineMarkerOptions.Visible = LineMarkerVisible
                        DirectCast(Chart.SeriesTemplate.View, SplineSeriesView).LineMarkerOptions.Kind = LineMarkerKind
                    End If
                    If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.StepLineSeriesView Then
                        DirectCast(Chart.SeriesTemplate.View, StepLineSeriesView).LineMarkerOptions.Visible = LineMarkerVisible
                        DirectCast(Chart.SeriesTemplate.View, StepLineSeriesView).LineMarkerOptions.Kind = LineMarkerKind
                    End If
                Catch ex As Exception
                    ' chart not initiallized
                End Try

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                ' Set Alignments
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                Select Case NewView.cChartLegendAlignmentHorizontal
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

                ' Any unrecognised vertical value puts the legend at TopOutside.
                Select Case NewView.cChartLegendAlignmentVertical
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

                ' In demand-planning mode, these settings overwrite the X axis date format chosen
                ' above, because they run after it.
                If m_ConfigureForDemandPlanning = True Then
                    ' The measurement unit fixes both the pattern and the grid spacing. Daily and
                    ' Weekly use "MM/dd/yyyy" with spacing 7, Monthly uses "MMM,yyyy" with 6, and
                    ' Quarterly and Yearly use "MMM,yyyy" with 1. Other values change nothing.
                    Select Case m_ChartDateMeasurement
                        Case ChartDateMeasurements.Daily
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DateTimeMeasurementUnit.Day
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DateTimeFormat.Custom
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 7
                        Case ChartDateMeasurements.Weekly
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DateTimeMeasurementUnit.Week
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DateTimeFormat.Custom
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 7
                        Case ChartDateMeasurements.Monthly
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DateTimeMeasurementUnit.Month
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DateTimeFormat.Custom
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 6
                        Case ChartDateMeasurements.Quarterly
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DateTimeMeasurementUnit.Quarter
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DateTimeFormat.Custom
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 1
                        Case ChartDateMeasurements.Yearly
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DateTimeMeasurementUnit.Year
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.Format = DateTimeFormat.Custom
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                            DirectCast(Chart.Diagram, XYDiagram).AxisX.GridSpacing = 1
                    End Select
                End If

                ' The form-wide hide flag is written onto the view, so the view stays marked
                ' hidden after this call.
                If m_HideAllChartingFlag = True Then
                    NewView.HideChart = True
                End If

                ' Showing or hiding happens only after every chart option is set, so both routines
                ' get a fully configured chart. Both receive the view and the caller's arguments.
                If NewView.HideChart = True Then
                    HideChart(NewView, UpdateChartCache, CalledFrom)
                Else
                    ShowChart(NewView, UpdateChartCache, CalledFrom)
                End If


                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                ' Set Repository Item - Progress Bar
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
                Try
                    ' A view without field options gets an empty collection instead, so later code
                    ' can loop over NewView.FieldOptions without a Nothing check.
                    If NewView.FieldOptions IsNot Nothing Then
                        Dim fo As Documents.BlueSkyOlapReportFieldOption
                        For Each fo In NewView.FieldOptions
                            ' Options with no field name, or a name with no matching grid column,
                            ' are skipped.
                            If fo.FieldName IsNot Nothing Then
                                Dim col As DevExpress.XtraGrid.Columns.GridColumn = GridView1.Columns(fo.FieldName)
                                If col IsNot Nothing Then
                                    If fo.IsProgressBar = True Then
                                        ' A new progress bar is created only when the column has
                                        ' no editor; an existing editor, of any kind, is kept. The
                                        ' bar copies the column's display format so it shows the
                                        ' same text as the column.
                                        If col.ColumnEdit Is Nothing Then
                                            Dim aRepProgressBar As New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
                                            aRepProgressBar.DisplayFormat.FormatType = col.DisplayFormat.FormatType
                                            aRepProgressBar.DisplayFormat.FormatString = col.DisplayFormat.FormatString
                                            ' Exporting the display text means exports contain the
                                            ' formatted value rather than the bar itself.
                                            aRepProgressBar.ExportMode = DevExpress.XtraEditors.Repository.ExportMode.DisplayText
                                            aRepProgressBar.ShowTitle = True
                                            aRepProgressBar.ProgressKind = DevExpress.XtraEditors.Controls.ProgressKind.Horizontal
                                            aRepProgressBar.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
                                            aRepProgressBar.ReadOnly = True
                                            col.ColumnEdit = aRepProgressBar
                                        End If
                                    Else
                                        ' Turning the option off removes whatever editor the
                                        ' column had, not only a progress bar.
                                        col.ColumnEdit = Nothing
                                    End If
                                End If
                            End If
                        Next
                    Else
                        NewView.FieldOptions = New Documents.BlueSkyOlapReportFieldOptions
                    End If
                Catch ex As Exception
                    ' allow errors
                End Try
            End If

        Catch ex As Exception
            'do nothing
        Finally

            ' Runs on every path, including when no view was found or an exception was swallowed,
            ' so the grid always repaints with the latest column editors.
            GridView1.Invalidate()

        End Try

    End Sub

#End Region

End Class
End Namespace
