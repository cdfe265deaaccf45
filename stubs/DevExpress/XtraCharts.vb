' Stand-in for DevExpress.XtraCharts (no registry serves DevExpress), the chart's settings: series, views, labels,
' diagrams and axes, legend, titles, palettes and fill. The ChartControl (XtraCharts.Paint.vb) binds the series to
' their data and draws them. Mono's System.Windows.Forms.DataVisualization chart cannot take the work: adding a series
' to it throws NotImplementedException here.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.XtraCharts
    Public Enum ViewType
        Bar
        StackedBar
        FullStackedBar
        Point
        Line
        StepLine
        Spline
        Area
        SplineArea
        Pie
        Doughnut
        Bar3D
        Line3D
        StepLine3D
        Spline3D
        Area3D
        Pie3D
        Doughnut3D
    End Enum

    Public Enum ScaleType
        Qualitative
        Numerical
        DateTime
    End Enum

    Public Enum NumericFormat
        General
        Number
        Currency
        FixedPoint
        Percent
        Scientific
    End Enum

    Public Enum DateTimeFormat
        General
        Custom
    End Enum

    Public Enum DateTimeMeasurementUnit
        Day
        Week
        Month
        Quarter
        Year
    End Enum

    Public Enum ResolveOverlappingMode
        [Default]
        JustifyAroundPoint
        JustifyAllAroundPoint
    End Enum

    Public Enum MarkerKind
        Circle
        Square
        Diamond
        Triangle
        InvertedTriangle
        Pentagon
        Hexagon
        Star
        Cross
        Plus
    End Enum

    Public Enum PointView
        Values
        ArgumentAndValues
    End Enum

    Public Enum LegendAlignmentHorizontal
        Left
        LeftOutside
        Center
        Right
        RightOutside
    End Enum

    Public Enum LegendAlignmentVertical
        Top
        TopOutside
        Center
        Bottom
        BottomOutside
    End Enum

    Public Enum ChartTitleDockStyle
        Top
    End Enum

    Public Enum FillMode
        Empty
        Gradient
    End Enum

    Public Enum RectangleGradientMode
        TopToBottom
    End Enum

    Public Enum PaletteScaleMode
        Repeat
    End Enum

    ''' <summary>Base of the chart's parts that designers begin and end initialising.</summary>
    Public MustInherit Class ChartElement
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

#Region " Series "
    Public Class SeriesBase
        Inherits ChartElement
        Private m_View As SeriesViewBase = New SideBySideBarSeriesView
        Private m_Label As SeriesLabelBase = New SideBySideBarSeriesLabel
        Private m_PointOptions As PointOptions = New PointOptions
        Private ReadOnly m_ValueDataMembers As New List(Of String)
        Public Property ArgumentDataMember As String = ""
        Public Property ArgumentScaleType As ScaleType = ScaleType.Qualitative
        Public Property ValueScaleType As ScaleType = ScaleType.Numerical
        Public Property PointOptionsTypeName As String
        Public Property Visible As Boolean = True

        Public Property View As SeriesViewBase
            Get
                Return m_View
            End Get
            Set(ByVal value As SeriesViewBase)
                m_View = value
                ChartControl.RedrawAll()
            End Set
        End Property

        Public Property Label As SeriesLabelBase
            Get
                Return m_Label
            End Get
            Set(ByVal value As SeriesLabelBase)
                m_Label = value
                ChartControl.RedrawAll()
            End Set
        End Property

        Public Property PointOptions As PointOptions
            Get
                Return m_PointOptions
            End Get
            Set(ByVal value As PointOptions)
                m_PointOptions = value
            End Set
        End Property

        Public ReadOnly Property ValueDataMembers As List(Of String)
            Get
                Return m_ValueDataMembers
            End Get
        End Property

        ''' <summary>Takes the template's view, label, point options and data members (for the series the chart makes).</summary>
        Friend Sub CopyFrom(ByVal template As SeriesBase)
            m_View = template.m_View
            m_Label = template.m_Label
            m_PointOptions = template.m_PointOptions
            ArgumentDataMember = template.ArgumentDataMember
            ArgumentScaleType = template.ArgumentScaleType
            ValueScaleType = template.ValueScaleType
            m_ValueDataMembers.AddRange(template.m_ValueDataMembers)
        End Sub

        ''' <summary>Puts a new view of the given type in place of the current one.</summary>
        Public Sub ChangeView(ByVal type As ViewType)
            View = SeriesViewBase.Create(type)
        End Sub
    End Class

    Public Class Series
        Inherits SeriesBase
        Public Property Name As String = ""
        Public Property ShowInLegend As Boolean = True
        Private m_DataSource As Object
        Friend Owner As ChartControl

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal type As ViewType)
            Me.Name = name
            ChangeView(type)
        End Sub

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(ByVal value As Object)
                m_DataSource = value
                If Owner IsNot Nothing Then Owner.OnBindingChanged()
            End Set
        End Property
    End Class

    ''' <summary>A point as the chart drew it.</summary>
    Public Class SeriesPoint
        Private ReadOnly m_Argument As String
        Friend ReadOnly ArgumentValue As Object
        Friend ReadOnly Value As Double

        Friend Sub New(ByVal argument As Object, ByVal value As Double)
            ArgumentValue = argument
            m_Argument = If(argument Is Nothing, "", Convert.ToString(argument))
            Me.Value = value
        End Sub

        Public ReadOnly Property Argument As String
            Get
                Return m_Argument
            End Get
        End Property
    End Class

    Public Class CustomDrawSeriesPointEventArgs
        Inherits EventArgs
        Private ReadOnly m_Series As Series
        Private ReadOnly m_Point As SeriesPoint
        Public Property LabelText As String
        Public Property LegendText As String

        Friend Sub New(ByVal series As Series, ByVal point As SeriesPoint, ByVal labelText As String, ByVal legendText As String)
            m_Series = series
            m_Point = point
            Me.LabelText = labelText
            Me.LegendText = legendText
        End Sub

        Public ReadOnly Property Series As Series
            Get
                Return m_Series
            End Get
        End Property

        Public ReadOnly Property SeriesPoint As SeriesPoint
            Get
                Return m_Point
            End Get
        End Property
    End Class

    Public Class NumericOptions
        Public Property Format As NumericFormat = NumericFormat.General
        Public Property Precision As Integer = 2

        ''' <summary>The value as the format and precision show it.</summary>
        Friend Function ToText(ByVal value As Double) As String
            Select Case Format
                Case NumericFormat.Number
                    Return value.ToString("N" & Precision)
                Case NumericFormat.Currency
                    Return value.ToString("C" & Precision)
                Case NumericFormat.FixedPoint
                    Return value.ToString("F" & Precision)
                Case NumericFormat.Percent
                    Return value.ToString("P" & Precision)
                Case NumericFormat.Scientific
                    Return value.ToString("E" & Precision)
                Case Else
                    Return value.ToString("G")
            End Select
        End Function
    End Class

    Public Class DateTimeOptions
        Public Property Format As DateTimeFormat = DateTimeFormat.General
        Public Property FormatString As String = ""

        Friend Function ToText(ByVal value As Date) As String
            If Format = DateTimeFormat.Custom AndAlso Not String.IsNullOrEmpty(FormatString) Then Return value.ToString(FormatString)
            Return value.ToString("d")
        End Function
    End Class

    Public Class PointOptions
        Inherits ChartElement
        Private ReadOnly m_ValueNumericOptions As New NumericOptions
        Public Property PointView As PointView = PointView.Values
        Public Property HiddenSerializableString As String

        Public ReadOnly Property ValueNumericOptions As NumericOptions
            Get
                Return m_ValueNumericOptions
            End Get
        End Property
    End Class

    Public Class PiePointOptions
        Inherits PointOptions
    End Class
#End Region

#Region " Views "
    ''' <summary>A view drawn see-through: 0 opaque to 255 transparent (its bars, areas and slices).</summary>
    Public Interface ISupportTransparency
        Property Transparency As Byte
    End Interface

    Public MustInherit Class SeriesViewBase
        Inherits ChartElement
        Implements ISupportTransparency
        Private ReadOnly m_Kind As ViewType
        Private m_Transparency As Byte

        Public Property Transparency As Byte Implements ISupportTransparency.Transparency
            Get
                Return m_Transparency
            End Get
            Set(ByVal value As Byte)
                m_Transparency = value
                ChartControl.RedrawAll()
            End Set
        End Property

        Protected Sub New(ByVal kind As ViewType)
            m_Kind = kind
        End Sub

        Friend ReadOnly Property Kind As ViewType
            Get
                Return m_Kind
            End Get
        End Property

        ''' <summary>The view's name as the chart shows it ("Bar Stacked 100%", "Step Line 3D", ...).</summary>
        Public Overrides Function ToString() As String
            Select Case m_Kind
                Case ViewType.StackedBar : Return "Bar Stacked"
                Case ViewType.FullStackedBar : Return "Bar Stacked 100%"
                Case ViewType.StepLine : Return "Step Line"
                Case ViewType.SplineArea : Return "Spline Area"
                Case ViewType.Bar3D : Return "Bar 3D"
                Case ViewType.Line3D : Return "Line 3D"
                Case ViewType.StepLine3D : Return "Step Line 3D"
                Case ViewType.Spline3D : Return "Spline 3D"
                Case ViewType.Area3D : Return "Area 3D"
                Case ViewType.Pie3D : Return "Pie 3D"
                Case ViewType.Doughnut3D : Return "Doughnut 3D"
                Case Else : Return m_Kind.ToString()
            End Select
        End Function

        Friend Shared Function Create(ByVal type As ViewType) As SeriesViewBase
            Select Case type
                Case ViewType.Bar : Return New SideBySideBarSeriesView
                Case ViewType.FullStackedBar : Return New FullStackedBarSeriesView
                Case ViewType.Line : Return New LineSeriesView
                Case ViewType.StepLine : Return New StepLineSeriesView
                Case ViewType.Spline : Return New SplineSeriesView
                Case ViewType.Pie : Return New PieSeriesView
                Case ViewType.Pie3D : Return New Pie3DSeriesView
                Case ViewType.Doughnut : Return New DoughnutSeriesView
                Case ViewType.Doughnut3D : Return New Doughnut3DSeriesView
                Case Else : Return New PlainSeriesView(type)
            End Select
        End Function

        Friend ReadOnly Property IsPie As Boolean
            Get
                Return m_Kind = ViewType.Pie OrElse m_Kind = ViewType.Pie3D OrElse m_Kind = ViewType.Doughnut OrElse m_Kind = ViewType.Doughnut3D
            End Get
        End Property

        Friend ReadOnly Property Is3D As Boolean
            Get
                Return m_Kind >= ViewType.Bar3D
            End Get
        End Property
    End Class

    ''' <summary>A view that no caller names by its own class (stacked bar, point, area, the 3D lines and bars).</summary>
    Friend Class PlainSeriesView
        Inherits SeriesViewBase
        Friend Sub New(ByVal kind As ViewType)
            MyBase.New(kind)
        End Sub
    End Class

    Public Class SideBySideBarSeriesView
        Inherits SeriesViewBase
        Public Sub New()
            MyBase.New(ViewType.Bar)
        End Sub
    End Class

    Public Class FullStackedBarSeriesView
        Inherits SeriesViewBase
        Public Sub New()
            MyBase.New(ViewType.FullStackedBar)
        End Sub
    End Class

    Public Class PieSeriesView
        Inherits SeriesViewBase
        Public Sub New()
            MyBase.New(ViewType.Pie)
        End Sub
    End Class

    Public Class Pie3DSeriesView
        Inherits SeriesViewBase
        Public Sub New()
            MyBase.New(ViewType.Pie3D)
        End Sub
    End Class

    Public Class DoughnutSeriesView
        Inherits SeriesViewBase
        Public Sub New()
            MyBase.New(ViewType.Doughnut)
        End Sub
    End Class

    Public Class Doughnut3DSeriesView
        Inherits SeriesViewBase
        Public Sub New()
            MyBase.New(ViewType.Doughnut3D)
        End Sub
    End Class

    Public Class LineSeriesView
        Inherits SeriesViewBase
        Private ReadOnly m_Marker As New MarkerBase

        Public Sub New()
            MyClass.New(ViewType.Line)
        End Sub

        Protected Sub New(ByVal kind As ViewType)
            MyBase.New(kind)
        End Sub

        Public ReadOnly Property LineMarkerOptions As MarkerBase
            Get
                Return m_Marker
            End Get
        End Property
    End Class

    Public Class SplineSeriesView
        Inherits LineSeriesView
        Public Sub New()
            MyBase.New(ViewType.Spline)
        End Sub
    End Class

    Public Class StepLineSeriesView
        Inherits LineSeriesView
        Public Sub New()
            MyBase.New(ViewType.StepLine)
        End Sub
    End Class

    Public Class MarkerBase
        Public Property Visible As Boolean = True
        Public Property Kind As MarkerKind = MarkerKind.Circle
    End Class
#End Region

#Region " Labels "
    Public Class BorderOptions
        Public Property Visible As Boolean = True
    End Class

    Public Class SeriesLabelBase
        Inherits ChartElement
        Private ReadOnly m_Border As New BorderOptions
        Private ReadOnly m_Shadow As New BorderOptions With {.Visible = False}
        Public Property Visible As Boolean = True
        Public Property BackColor As Color = Color.White
        Public Property Font As Font = New Font(FontFamily.GenericSansSerif, 8)
        Public Property Antialiasing As Boolean
        Public Property LineVisible As Boolean
        Public Property ResolveOverlappingMode As ResolveOverlappingMode = ResolveOverlappingMode.Default
        Public Property ResolveOverlappingMinIndent As Integer
        Public Property HiddenSerializableString As String

        Public ReadOnly Property Border As BorderOptions
            Get
                Return m_Border
            End Get
        End Property

        Public ReadOnly Property Shadow As BorderOptions
            Get
                Return m_Shadow
            End Get
        End Property
    End Class

    Public Class SideBySideBarSeriesLabel
        Inherits SeriesLabelBase
    End Class

    Public Class PointSeriesLabel
        Inherits SeriesLabelBase
    End Class

    Public Class Pie3DSeriesLabel
        Inherits SeriesLabelBase
    End Class
#End Region

#Region " Diagrams and axes "
    Public MustInherit Class Diagram
        Inherits ChartElement

        ''' <summary>Whether this diagram shows the given view (XY or pie, flat or 3D).</summary>
        Friend Overridable Function Fits(ByVal view As SeriesViewBase) As Boolean
            Return False
        End Function

        Friend Shared Function ForView(ByVal view As SeriesViewBase) As Diagram
            If view.IsPie Then
                If view.Is3D Then Return New SimpleDiagram3D
                Return New SimpleDiagram
            End If
            If view.Is3D Then Return New XYDiagram3D
            Return New XYDiagram
        End Function
    End Class

    Public Class XYDiagram
        Inherits Diagram
        Private ReadOnly m_AxisX As New Axis
        Private ReadOnly m_AxisY As New Axis
        Public Property Rotated As Boolean

        Public ReadOnly Property AxisX As Axis
            Get
                Return m_AxisX
            End Get
        End Property

        Public ReadOnly Property AxisY As Axis
            Get
                Return m_AxisY
            End Get
        End Property

        Friend Overrides Function Fits(ByVal view As SeriesViewBase) As Boolean
            Return Not view.IsPie AndAlso Not view.Is3D
        End Function
    End Class

    ''' <summary>The flat pie and doughnut diagram.</summary>
    Friend Class SimpleDiagram
        Inherits Diagram
        Friend Overrides Function Fits(ByVal view As SeriesViewBase) As Boolean
            Return view.IsPie AndAlso Not view.Is3D
        End Function
    End Class

    ''' <summary>3D diagrams; the stand-in draws them flat, so the rotation settings are only kept.</summary>
    Public MustInherit Class Diagram3D
        Inherits Diagram
        Public Property RuntimeRotation As Boolean
        Public Property RuntimeZooming As Boolean
        Public Property RuntimeScrolling As Boolean
    End Class

    Public Class SimpleDiagram3D
        Inherits Diagram3D
        Public Property RotationMatrixSerializable As String

        Friend Overrides Function Fits(ByVal view As SeriesViewBase) As Boolean
            Return view.IsPie AndAlso view.Is3D
        End Function
    End Class

    Friend Class XYDiagram3D
        Inherits Diagram3D
        Friend Overrides Function Fits(ByVal view As SeriesViewBase) As Boolean
            Return Not view.IsPie AndAlso view.Is3D
        End Function
    End Class

    Public Class Axis
        Private ReadOnly m_NumericOptions As New NumericOptions
        Private ReadOnly m_DateTimeOptions As New DateTimeOptions
        Private ReadOnly m_Title As New AxisTitle
        Private ReadOnly m_Label As New AxisLabel
        Private ReadOnly m_Range As New AxisRange
        Private ReadOnly m_CustomLabels As New List(Of CustomAxisLabel)
        Private m_GridSpacing As Double = 1
        Public Property GridSpacingAuto As Boolean = True
        Public Property DateTimeMeasureUnit As DateTimeMeasurementUnit = DateTimeMeasurementUnit.Day
        Public Property Reverse As Boolean
        Public Property VisibleInPanesSerializable As String

        Public ReadOnly Property NumericOptions As NumericOptions
            Get
                Return m_NumericOptions
            End Get
        End Property

        Public ReadOnly Property DateTimeOptions As DateTimeOptions
            Get
                Return m_DateTimeOptions
            End Get
        End Property

        Public ReadOnly Property Title As AxisTitle
            Get
                Return m_Title
            End Get
        End Property

        Public ReadOnly Property Label As AxisLabel
            Get
                Return m_Label
            End Get
        End Property

        Public ReadOnly Property Range As AxisRange
            Get
                Return m_Range
            End Get
        End Property

        Public ReadOnly Property CustomLabels As List(Of CustomAxisLabel)
            Get
                Return m_CustomLabels
            End Get
        End Property

        ''' <summary>Grid step in DateTimeMeasureUnit units (date axes) or values; setting it turns the automatic step off.</summary>
        Public Property GridSpacing As Double
            Get
                Return m_GridSpacing
            End Get
            Set(ByVal value As Double)
                m_GridSpacing = value
                GridSpacingAuto = False
            End Set
        End Property
    End Class

    Public Class AxisTitle
        Public Property Visible As Boolean
        Public Property Text As String = ""
        Public Property Font As Font = New Font(FontFamily.GenericSansSerif, 10)
        Public Property TextColor As Color = Color.Black
        Public Property Antialiasing As Boolean
    End Class

    Public Class AxisLabel
        Public Property Visible As Boolean = True
        Public Property TextColor As Color = Color.Black
        Public Property Staggered As Boolean
        Public Property Angle As Integer
        Public Property Antialiasing As Boolean
    End Class

    Public Class AxisRange
        Private ReadOnly m_ScrollingRange As New ScrollingRange
        Public Property Auto As Boolean = True
        Public Property MinValue As Object
        Public Property MaxValue As Object
        Public Property SideMarginsEnabled As Boolean = True

        Public ReadOnly Property ScrollingRange As ScrollingRange
            Get
                Return m_ScrollingRange
            End Get
        End Property
    End Class

    Public Class ScrollingRange
        Public Property SideMarginsEnabled As Boolean = True
    End Class

    Public Class CustomAxisLabel
        Friend ReadOnly Text As String
        Friend ReadOnly AxisValue As Object

        Public Sub New(ByVal name As String, ByVal axisValue As Object)
            Text = name
            Me.AxisValue = axisValue
        End Sub
    End Class
#End Region

#Region " Legend, titles, fill, palettes "
    Public Class Legend
        Public Property Visible As Boolean = True
        Public Property AlignmentHorizontal As LegendAlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
        Public Property AlignmentVertical As LegendAlignmentVertical = LegendAlignmentVertical.Top
        Public Property Font As Font = New Font(FontFamily.GenericSansSerif, 8)
    End Class

    Public Class ChartTitle
        Inherits ChartElement
        Public Property Text As String = ""
        Public Property Alignment As StringAlignment = StringAlignment.Center
        Public Property Antialiasing As Boolean
        Public Property Dock As ChartTitleDockStyle = ChartTitleDockStyle.Top
        Public Property Font As Font = New Font(FontFamily.GenericSansSerif, 14)
        Public Property TextColor As Color = Color.Black
    End Class

    Public Class FillStyle2D
        Private m_FillMode As FillMode = FillMode.Empty
        Private m_Options As FillOptionsBase

        ''' <summary>Gradient fill brings gradient options (second colour, direction) with it.</summary>
        Public Property FillMode As FillMode
            Get
                Return m_FillMode
            End Get
            Set(ByVal value As FillMode)
                m_FillMode = value
                If value = FillMode.Gradient Then
                    If Not TypeOf m_Options Is RectangleGradientFillOptions Then m_Options = New RectangleGradientFillOptions
                Else
                    m_Options = Nothing
                End If
            End Set
        End Property

        Public Property Options As FillOptionsBase
            Get
                Return m_Options
            End Get
            Set(ByVal value As FillOptionsBase)
                m_Options = value
            End Set
        End Property
    End Class

    Public MustInherit Class FillOptionsBase
        Inherits ChartElement
    End Class

    Public Class RectangleGradientFillOptions
        Inherits FillOptionsBase
        Public Property Color2 As Color = Color.White
        Public Property GradientMode As RectangleGradientMode = RectangleGradientMode.TopToBottom
    End Class

    Public Class PaletteEntry
        Public Property Color As Color
        Public Property Color2 As Color

        Public Sub New(ByVal color As Color, ByVal color2 As Color)
            Me.Color = color
            Me.Color2 = color2
        End Sub
    End Class

    Public Class Palette
        Private ReadOnly m_Name As String
        Private ReadOnly m_Entries As New List(Of PaletteEntry)

        Public Sub New(ByVal name As String, ByVal scaleMode As PaletteScaleMode, ByVal entries As PaletteEntry())
            m_Name = name
            m_Entries.AddRange(entries)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As PaletteEntry
            Get
                Return m_Entries(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Entries.Count
            End Get
        End Property

        Friend ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>Colour of the i-th series or slice; the entries repeat.</summary>
        Friend Function ColorAt(ByVal i As Integer) As Color
            If m_Entries.Count = 0 Then Return Color.SteelBlue
            Return m_Entries(i Mod m_Entries.Count).Color
        End Function

        ''' <summary>The palettes the chart offers by name.</summary>
        Friend Shared Function BuiltIn() As List(Of Palette)
            Dim list As New List(Of Palette)
            list.Add(Make("Chameleon", &H5B9BD5, &HED7D31, &HA5A5A5, &HFFC000, &H4472C4, &H70AD47, &H264478, &H9E480E))
            list.Add(Make("Mixed", &HCC3333, &H3366CC, &H33AA55, &HFF9900, &H9933CC, &H00AACC, &HCCAA00, &H777777))
            list.Add(Make("Solstice", &H2F6EBA, &HF2A541, &HC1403D, &H59A14F, &H8CD17D, &HB6992D, &H499894, &HE15759))
            Return list
        End Function

        Private Shared Function Make(ByVal name As String, ByVal ParamArray rgb As Integer()) As Palette
            Dim entries As New List(Of PaletteEntry)
            For Each c As Integer In rgb
                Dim col As Color = Color.FromArgb(&HFF000000 Or c)
                entries.Add(New PaletteEntry(col, ControlPaint.Light(col)))
            Next
            Return New Palette(name, PaletteScaleMode.Repeat, entries.ToArray())
        End Function
    End Class

    ''' <summary>The chart's own named palettes, beside the built-in ones.</summary>
    Public Class PaletteRepository
        Private ReadOnly m_Palettes As New Dictionary(Of String, Palette)(StringComparer.OrdinalIgnoreCase)

        Public Sub Add(ByVal name As String, ByVal palette As Palette)
            m_Palettes(name) = palette
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Palette
            Get
                Dim p As Palette = Nothing
                m_Palettes.TryGetValue(name, p)
                Return p
            End Get
        End Property

        Friend ReadOnly Property Names As IEnumerable(Of String)
            Get
                Return m_Palettes.Keys
            End Get
        End Property
    End Class
#End Region
End Namespace
