' Holds every display setting for one chart: type, title, colours, axis formats, legend, labels,
' two series collections, colour scheme arrays, opacity, gradient and the workbook it belongs to.
' It is saved through ISerializable, where GetObjectData writes each field under a string key. The
' matching constructor reads each key back inside its own Try, so a key that is missing or has the
' wrong type falls back to a default instead of failing the whole load. Each colour is kept twice,
' as an ARGB integer and as a hex string, and setting either form rewrites the other.
Imports System.Data
Imports System.Drawing
Imports System.Runtime.Serialization
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Columns

<Serializable()> Public Class ChartConfig
    Implements ISerializable
    ''' <summary>
    ''' The chart kinds that can be chosen. When saved, the value is written by its numeric member
    ''' value, so inserting or reordering members changes which kind a stored configuration loads
    ''' as.
    ''' </summary>
    Enum DashboardChartTypes
        Pie
        Column
        Bar
        Line
        Spline
        Area
        SplineArea
        ColumnLine
        Bubble
        Doughnut
        StackedColumn
        StackedBar
    End Enum
    ''' <summary>
    ''' Where the legend is drawn. Hidden is a member here rather than a separate flag. Like the
    ''' other enums, it is stored by numeric value.
    ''' </summary>
    Enum LegendPositions
        Left
        Right
        Top
        Bottom
        Hidden
    End Enum
    ''' <summary>
    ''' Controls what text each point label shows. The default in both constructors is
    ''' LabelAndValue.
    ''' </summary>
    Enum LabelFormats
        LabelOnly
        LabelAndValue
        ValueOnly
    End Enum

    ''' <summary>
    ''' Fill styles for the chart. None is the last member, so its stored value is 3, not 0, and a
    ''' zeroed value means Horizontal.
    ''' </summary>
    Enum GradientTypes
        Horizontal
        Vertical
        Circular
        None
    End Enum
    ''' <summary>
    ''' Chart type defaults to Pie, both for a new object and when the key is absent from saved
    ''' data.
    ''' </summary>
    Private m_ChartType As DashboardChartTypes
    Private m_Title As String
    Private m_TitleSize As Integer
    ''' <summary>
    ''' ARGB form of the title colour. It is kept in step with m_TitleColorHex by the TitleColor and
    ''' TitleColorHex setters. Assigning to the field directly bypasses that step.
    ''' </summary>
    Private m_TitleColor As Integer
    ''' <summary>
    ''' Hex form of the title colour. It may or may not start with "#": the constructor stores
    ''' "000000", while the setters store text that begins with "#".
    ''' </summary>
    Private m_TitleColorHex As String

    ''' <summary>
    ''' Formatting for each axis. The parameterless constructor turns on thousands separators for
    ''' all three, and sets a 90 degree label angle on X only.
    ''' </summary>
    Private m_XAxisFormat As ChartAxisFormatting
    Private m_YAxisFormat As ChartAxisFormatting
    Private m_Y2AxisFormat As ChartAxisFormatting

    Private m_LegendPosition As LegendPositions

    Private m_LabelFormat As LabelFormats

    ''' <summary>
    ''' Name of the column used to filter the chart. A new object holds the text "None", but a load
    ''' with no key gives an empty string.
    ''' </summary>
    Private m_ChartFilterColumn As String
    Private m_BackgroundColor As Integer
    Private m_BackgroundColorHex As String

    Private m_TextForeColor As Integer
    Private m_TextForeColorHex As String

    Private m_ColumnColor As Integer
    Private m_ColumnColorHex As String
    Private m_LineColor As Integer
    Private m_LineColorHex As String

    Private m_LineThickness As Integer

    ''' <summary>
    ''' Three colour lists of 12 entries each. The field initializers also run before the
    ''' deserializing constructor body, which then replaces these lists with the stored arrays, or
    ''' with Nothing when a key cannot be read.
    ''' </summary>
    Private m_ColorSchemeFromColors() As String = New String() {"#3E92D8", "#669966", "#A03C7F", "#B69B49", "#FF6600", "#0069BF", "#A58B47", "#F7CF73", "#BA9886", "#CE694A", _
                                                           "#FFFBC6", "#E7D38C"}
    Private m_ColorSchemeToColors() As String = New String() {"#3366cc", "#709E25", "#663366", "#996600", "#994C34", "#0066cc", "#cc9933", "#E78E4A", "#AE775B", _
                                           "#AD3818", "#E7D38C", "#D69E73"}
    Private m_ColorSchemeLineColors() As String = New String() {"#3E92D8", "#709E25", "#A03C7F", "#B69B49", "#FF6600", "#0069BF", "#A58B47", "#C370A8", "#95BB5D", _
                                          "#8EC6EF", "#E0D1AB", "#DEB0CF"}

    ''' <summary>
    ''' Alpha-style value, default 255. No setter or constructor checks its range.
    ''' </summary>
    Private m_Opacity As Integer

    Private m_GradientType As GradientTypes

    Private m_WorkbookName As String
    Private m_WorkbookPath As String
    Private m_WorkbookID As Integer

    ''' <summary>
    ''' Series data for the chart, two separate collections. Both constructors create empty
    ''' collections, so these start as non-Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private m_Series1 As ChartSeriesCollection
    Private m_Series2 As ChartSeriesCollection
    Private m_SwapRowsAndColumns As Boolean
    ''' <summary>
    ''' Sets the defaults for a chart built in code. Colour pairs start matched, such as SteelBlue
    ''' for both ColumnColor and ColumnColorHex. Hex text built with ColorTranslator.ToHtml starts
    ''' with "#", while the literal defaults do not.
    ''' </summary>
    Public Sub New()
        m_ChartType = DashboardChartTypes.Pie
        m_Title = ""
        m_TitleSize = 10
        m_TitleColor = Color.Black.ToArgb()
        m_TitleColorHex = "000000"
        m_BackgroundColor = Color.White.ToArgb()
        m_BackgroundColorHex = "FFFFFF"
        m_TextForeColor = Color.Black.ToArgb()
        m_TextForeColorHex = "000000"
        m_ColumnColor = Color.SteelBlue.ToArgb()
        m_ColumnColorHex = System.Drawing.ColorTranslator.ToHtml(Color.FromArgb(Color.SteelBlue.ToArgb))
        m_LineColor = Color.White.ToArgb()
        m_LineColorHex = System.Drawing.ColorTranslator.ToHtml(Color.FromArgb(Color.White.ToArgb))
        m_Series1 = New ChartSeriesCollection
        m_Series2 = New ChartSeriesCollection
        m_SwapRowsAndColumns = False
        m_LineThickness = 3
        m_LabelFormat = LabelFormats.LabelAndValue
        m_LegendPosition = LegendPositions.Left
        m_ChartFilterColumn = "None"
        m_Opacity = 255
        m_GradientType = GradientTypes.Horizontal
        ' The axis objects are created here so the properties never return Nothing on a fresh
        ' instance. The extra flags are set only in this constructor.
        m_XAxisFormat = New ChartAxisFormatting
        m_XAxisFormat.NumUseThousandsSeparator = True
        m_XAxisFormat.LabelAngle = 90
        m_YAxisFormat = New ChartAxisFormatting
        m_YAxisFormat.NumUseThousandsSeparator = True
        m_Y2AxisFormat = New ChartAxisFormatting
        m_Y2AxisFormat.NumUseThousandsSeparator = True
        m_WorkbookName = ""
        m_WorkbookPath = ""
        m_WorkbookID = 0
    End Sub

    ''' <summary>
    ''' Deserialization constructor. Each field is read in its own Try because
    ''' SerializationInfo.GetValue throws when a key is absent. One missing field therefore costs
    ''' only that field, and data saved before a field existed still loads. GetValue returns Object,
    ''' and the assignment converts it to the field type. A conversion failure is caught the same
    ''' way.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            m_ChartType = info.GetValue("m_ChartType", GetType(DashboardChartTypes))
        Catch ex As Exception
            m_ChartType = DashboardChartTypes.Pie
        End Try
        Try
            m_Title = info.GetValue("m_Title", GetType(String))
        Catch ex As Exception
            m_Title = ""
        End Try
        Try
            m_TitleSize = info.GetValue("m_TitleSize", GetType(Integer))
        Catch ex As Exception
            m_TitleSize = 10
        End Try
        Try
            m_TitleColor = info.GetValue("m_TitleColor", GetType(Integer))
        Catch ex As Exception
            m_TitleColor = Color.Black.ToArgb()
        End Try
        Try
            m_TitleColorHex = info.GetValue("m_TitleColorHex", GetType(String))
        Catch ex As Exception
            m_TitleColorHex = "000000"
        End Try
        Try
            m_BackgroundColor = info.GetValue("m_BackgroundColor", GetType(Integer))
        Catch ex As Exception
            m_BackgroundColor = Color.White.ToArgb()
        End Try
        Try
            m_BackgroundColorHex = info.GetValue("m_BackgroundColorHex", GetType(String))
        Catch ex As Exception
            m_BackgroundColorHex = "FFFFFF"
        End Try
        Try
            m_TextForeColor = info.GetValue("m_TextForeColor", GetType(Integer))
        Catch ex As Exception
            m_TextForeColor = Color.Black.ToArgb()
        End Try
        Try
            m_TextForeColorHex = info.GetValue("m_TextForeColorHex", GetType(String))
        Catch ex As Exception
            m_TextForeColorHex = "000000"
        End Try
        Try
            m_ColumnColor = info.GetValue("m_ColumnColor", GetType(Integer))
        Catch ex As Exception
            m_ColumnColor = Color.SteelBlue.ToArgb()
        End Try
        Try
            m_ColumnColorHex = info.GetValue("m_ColumnColorHex", GetType(String))
        Catch ex As Exception
            m_ColumnColorHex = System.Drawing.ColorTranslator.ToHtml(Color.FromArgb(Color.SteelBlue.ToArgb))
        End Try
        Try
            ' A missing line colour loads as Orange here, while a new instance starts with White.
            ' Which default applies depends on which constructor ran.
            m_LineColor = info.GetValue("m_LineColor", GetType(Integer))
        Catch ex As Exception
            m_LineColor = Color.Orange.ToArgb()
        End Try
        Try
            m_LineColorHex = info.GetValue("m_LineColorHex", GetType(String))
        Catch ex As Exception
            m_LineColorHex = System.Drawing.ColorTranslator.ToHtml(Color.FromArgb(Color.Orange.ToArgb))
        End Try

        Try
            m_Series1 = info.GetValue("m_Series1", GetType(ChartSeriesCollection))
        Catch ex As Exception
            m_Series1 = New ChartSeriesCollection
        End Try
        Try
            m_Series2 = info.GetValue("m_Series2", GetType(ChartSeriesCollection))
        Catch ex As Exception
            m_Series2 = New ChartSeriesCollection
        End Try

        Try
            m_SwapRowsAndColumns = info.GetValue("m_SwapRowsAndColumns", GetType(Boolean))
        Catch ex As Exception
            m_SwapRowsAndColumns = False
        End Try

        Try
            m_LabelFormat = info.GetValue("m_LabelFormat", GetType(LabelFormats))
        Catch ex As Exception
            m_LabelFormat = LabelFormats.LabelAndValue
        End Try
        Try
            m_LegendPosition = info.GetValue("m_LegendPosition", GetType(LegendPositions))
        Catch ex As Exception
            m_LegendPosition = LegendPositions.Left
        End Try
        ' Axis formats rebuilt after a failed read are plain new objects, without the thousands
        ' separator or label angle the parameterless constructor sets.
        Try
            m_XAxisFormat = info.GetValue("m_XAxisFormat", GetType(ChartAxisFormatting))
        Catch ex As Exception
            m_XAxisFormat = New ChartAxisFormatting
        End Try
        Try
            m_YAxisFormat = info.GetValue("m_YAxisFormat", GetType(ChartAxisFormatting))
        Catch ex As Exception
            m_YAxisFormat = New ChartAxisFormatting
        End Try
        Try
            m_Y2AxisFormat = info.GetValue("m_Y2AxisFormat", GetType(ChartAxisFormatting))
        Catch ex As Exception
            m_Y2AxisFormat = New ChartAxisFormatting
        End Try
        Try
            m_LineThickness = info.GetValue("m_LineThickness", GetType(Integer))
        Catch ex As Exception
            m_LineThickness = 3
        End Try
        ' On a failed read, the colour scheme arrays become Nothing rather than the 12-entry
        ' defaults from the field initializers. Callers must allow for Nothing after a load.
        Try
            m_ColorSchemeFromColors = info.GetValue("m_ColorSchemeFromColors", GetType(String()))
        Catch ex As Exception
            m_ColorSchemeFromColors = Nothing
        End Try
        Try
            m_ColorSchemeToColors = info.GetValue("m_ColorSchemeToColors", GetType(String()))
        Catch ex As Exception
            m_ColorSchemeToColors = Nothing
        End Try
        Try
            m_ColorSchemeLineColors = info.GetValue("m_ColorSchemeLineColors", GetType(String()))
        Catch ex As Exception
            m_ColorSchemeLineColors = Nothing
        End Try
        Try
            m_Opacity = info.GetValue("m_Opacity", GetType(Integer))
        Catch ex As Exception
            m_Opacity = 255
        End Try


        ' A failed read gives an empty string here, unlike the "None" a new instance holds.
        Try
            m_ChartFilterColumn = info.GetValue("m_ChartFilterColumn", GetType(String))
        Catch ex As Exception
            m_ChartFilterColumn = ""
        End Try


        Try
            m_GradientType = info.GetValue("m_GradientType", GetType(GradientTypes))
        Catch ex As Exception
            m_GradientType = GradientTypes.Horizontal
        End Try

        Try
            m_WorkbookName = info.GetValue("m_WorkbookName", GetType(String))
        Catch ex As Exception
            m_WorkbookName = ""
        End Try
        Try
            m_WorkbookPath = info.GetValue("m_WorkbookPath", GetType(String))
        Catch ex As Exception
            m_WorkbookPath = ""
        End Try
        Try
            m_WorkbookID = info.GetValue("m_WorkbookID", GetType(Integer))
        Catch ex As Exception
            m_WorkbookID = 0
        End Try


    End Sub
    ''' <summary>
    ''' Writes every field under a key equal to its field name, and these must match the strings the
    ''' constructor reads. Renaming a key on only one side makes that field silently fall back to
    ''' its default on load. Write order does not matter, since values are looked up by name.
    ''' Reference fields such as the series collections and axis formats are serialized along with
    ''' this object, so their types must also be serializable.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("m_ChartType", m_ChartType)
        info.AddValue("m_Title", m_Title)
        info.AddValue("m_TitleSize", m_TitleSize)
        info.AddValue("m_TitleColor", m_TitleColor)
        info.AddValue("m_TitleColorHex", m_TitleColorHex)
        info.AddValue("m_BackgroundColor", m_BackgroundColor)
        info.AddValue("m_BackgroundColorHex", m_BackgroundColorHex)
        info.AddValue("m_TextForeColor", m_TextForeColor)
        info.AddValue("m_TextForeColorHex", m_TextForeColorHex)
        info.AddValue("m_ColumnColor", m_ColumnColor)
        info.AddValue("m_ColumnColorHex", m_ColumnColorHex)
        info.AddValue("m_LineColor", m_LineColor)
        info.AddValue("m_LineColorHex", m_LineColorHex)
        info.AddValue("m_Series1", m_Series1)
        info.AddValue("m_Series2", m_Series2)
        info.AddValue("m_SwapRowsAndColumns", m_SwapRowsAndColumns)
        info.AddValue("m_LabelFormat", m_LabelFormat)
        info.AddValue("m_LegendPosition", m_LegendPosition)
        info.AddValue("m_XAxisFormat", m_XAxisFormat)
        info.AddValue("m_YAxisFormat", m_YAxisFormat)
        info.AddValue("m_Y2AxisFormat", m_Y2AxisFormat)
        info.AddValue("m_LineThickness", m_LineThickness)
        info.AddValue("m_ColorSchemeFromColors", m_ColorSchemeFromColors)
        info.AddValue("m_ColorSchemeToColors", m_ColorSchemeToColors)
        info.AddValue("m_ColorSchemeLineColors", m_ColorSchemeLineColors)
        info.AddValue("m_Opacity", m_Opacity)
        info.AddValue("m_ChartFilterColumn", m_ChartFilterColumn)
        info.AddValue("m_GradientType", m_GradientType)
        info.AddValue("m_WorkbookPath", m_WorkbookPath)
        info.AddValue("m_WorkbookID", m_WorkbookID)
        info.AddValue("m_WorkbookName", m_WorkbookName)


    End Sub

    Public Property ChartType() As DashboardChartTypes
        Get
            Return m_ChartType
        End Get
        Set(ByVal value As DashboardChartTypes)
            m_ChartType = value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property
    Public Property TitleSize() As Integer
        Get
            Return m_TitleSize
        End Get
        Set(ByVal value As Integer)
            m_TitleSize = value
        End Set
    End Property

    ''' <summary>
    ''' Integer colour in ARGB form. The setter also rebuilds the hex text with
    ''' ColorTranslator.ToHtml, which drops alpha. For example, -65536 (0xFFFF0000) gives "#FF0000".
    ''' </summary>
    Public Property TitleColor() As Integer
        Get
            Return m_TitleColor
        End Get
        Set(ByVal value As Integer)
            m_TitleColor = value
            ' The hex update is wrapped in Try, so if it fails, the integer keeps the new value
            ' while the hex text keeps the old one.
            Try
                m_TitleColorHex = System.Drawing.ColorTranslator.ToHtml(Color.FromArgb(value))
            Catch ex As Exception

            End Try
        End Set
    End Property
    ''' <summary>
    ''' Accepts hex text with or without a leading "#". For example, "FF0000" is stored as
    ''' "#FF0000". It is parsed with ColorTranslator.FromHtml and passed through
    ''' Globals.ConvertColorToMeaningfulColor before the ARGB integer is set.
    ''' </summary>
    Public Property TitleColorHex() As String
        Get
            Return m_TitleColorHex
        End Get
        Set(ByVal value As String)
            m_TitleColorHex = value
            ' Nothing or an empty string is stored as given, and the integer colour is left
            ' unchanged, so the pair can differ.
            If Not m_TitleColorHex Is Nothing AndAlso m_TitleColorHex.Length > 0 Then

                If Not m_TitleColorHex.StartsWith("#") Then
                    m_TitleColorHex = "#" & value
                End If
                ' An exception from FromHtml is not caught here. It reaches the caller after the
                ' hex field already holds the new text.
                m_TitleColor = Globals.ConvertColorToMeaningfulColor(ColorTranslator.FromHtml(m_TitleColorHex)).ToArgb
            End If
        End Set
    End Property

    ''' <summary>
    ''' Background colour as ARGB. It follows the same pattern as TitleColor, with the hex form
    ''' rewritten from the integer and alpha lost in the text.
    ''' </summary>
    Public Property BackgroundColor() As Integer
        Get
            Return m_BackgroundColor
        End Get
        Set(ByVal value As Integer)
            m_BackgroundColor = value
            Try
                m_BackgroundColorHex = System.Drawing.ColorTranslator.ToHtml(Color.FromArgb(value))
            Catch ex As Exception

            End Try
        End Set
    End Property
    ''' <summary>
    ''' Same flow as TitleColorHex: add "#" if it is missing, parse, pass through the Globals
    ''' conversion, then store the integer. Empty or Nothing input leaves the integer as it was.
    ''' </summary>
    Public Property BackgroundColorHex() As String
        Get
            Return m_BackgroundColorHex
        End Get
        Set(ByVal value As String)
            m_BackgroundColorHex = value
            If Not m_BackgroundColorHex Is Nothing AndAlso m_BackgroundColorHex.Length > 0 Then

                If Not m_BackgroundColorHex.StartsWith("#") Then
                    m_BackgroundColorHex = "#" & value
                End If
                m_BackgroundColor = Globals.ConvertColorToMeaningfulColor(ColorTranslator.FromHtml(m_BackgroundColorHex)).ToArgb
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text colour as ARGB, with its hex partner rewritten on every set.
    ''' </summary>
    Public Property TextForeColor() As Integer
        Get
            Return m_TextForeColor
        End Get
        Set(ByVal value As Integer)
            m_TextForeColor = value
            Try
                m_TextForeColorHex = System.Drawing.ColorTranslator.ToHtml(Color.FromArgb(value))
            Catch ex As Exception

            End Try
        End Set
    End Property
    ''' <summary>
    ''' Hex entry for the text colour. A parse exception propagates after the hex field has been
    ''' updated.
    ''' </summary>
    Public Property TextForeColorHex() As String
        Get
            Return m_TextForeColorHex
        End Get
        Set(ByVal value As String)
            m_TextForeColorHex = value
            If Not m_TextForeColorHex Is Nothing AndAlso m_TextForeColorHex.Length > 0 Then


                If Not m_TextForeColorHex.StartsWith("#") Then
                    m_TextForeColorHex = "#" & value
                End If
                m_TextForeColor = Globals.ConvertColorToMeaningfulColor(ColorTranslator.FromHtml(m_TextForeColorHex)).ToArgb
            End If
        End Set
    End Property

    ''' <summary>
    ''' Column colour as ARGB. It defaults to SteelBlue, and both forms are set from the same value
    ''' in the constructors.
    ''' </summary>
    Public Property ColumnColor() As Integer
        Get
            Return m_ColumnColor
        End Get
        Set(ByVal value As Integer)
            m_ColumnColor = value
            Try
                m_ColumnColorHex = System.Drawing.ColorTranslator.ToHtml(Color.FromArgb(value))
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Hex entry for the column colour, normalised to start with "#" before parsing.
    ''' </summary>
    Public Property ColumnColorHex() As String
        Get
            Return m_ColumnColorHex
        End Get
        Set(ByVal value As String)
            m_ColumnColorHex = value
            If Not m_ColumnColorHex Is Nothing AndAlso m_ColumnColorHex.Length > 0 Then


                If Not m_ColumnColorHex.StartsWith("#") Then
                    m_ColumnColorHex = "#" & value
                End If
                m_ColumnColor = Globals.ConvertColorToMeaningfulColor(ColorTranslator.FromHtml(m_ColumnColorHex)).ToArgb
            End If
        End Set
    End Property

    ''' <summary>
    ''' Line colour as ARGB, with the hex text rebuilt on each set.
    ''' </summary>
    Public Property LineColor() As Integer
        Get
            Return m_LineColor
        End Get
        Set(ByVal value As Integer)
            m_LineColor = value
            Try
                m_LineColorHex = System.Drawing.ColorTranslator.ToHtml(Color.FromArgb(value))
            Catch ex As Exception

            End Try
        End Set
    End Property
    ''' <summary>
    ''' Hex entry for the line colour. The integer is only replaced when the text is non-empty.
    ''' </summary>
    Public Property LineColorHex() As String
        Get
            Return m_LineColorHex
        End Get
        Set(ByVal value As String)
            m_LineColorHex = value
            If Not m_LineColorHex Is Nothing AndAlso m_LineColorHex.Length > 0 Then


                If Not m_LineColorHex.StartsWith("#") Then
                    m_LineColorHex = "#" & value
                End If
                m_LineColor = Globals.ConvertColorToMeaningfulColor(ColorTranslator.FromHtml(m_LineColorHex)).ToArgb
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Returns the held collection itself, not a copy, so changes a caller makes to it are saved
    ''' with this configuration.
    ''' </summary>
    Public Property Series1() As ChartSeriesCollection
        Get
            Return m_Series1
        End Get
        Set(ByVal value As ChartSeriesCollection)
            m_Series1 = value
        End Set
    End Property
    Public Property Series2() As ChartSeriesCollection
        Get
            Return m_Series2
        End Get
        Set(ByVal value As ChartSeriesCollection)
            m_Series2 = value
        End Set
    End Property
    Public Property SwapRowsAndColumns() As Boolean
        Get
            Return m_SwapRowsAndColumns
        End Get
        Set(ByVal value As Boolean)
            m_SwapRowsAndColumns = value
        End Set
    End Property
    Public Property LabelFormat() As LabelFormats
        Get
            Return m_LabelFormat
        End Get
        Set(ByVal value As LabelFormats)
            m_LabelFormat = value
        End Set
    End Property
    Public Property LegendPosition() As LegendPositions
        Get
            Return m_LegendPosition
        End Get
        Set(ByVal value As LegendPositions)
            m_LegendPosition = value
        End Set
    End Property
    ''' <summary>
    ''' Axis format objects are returned by reference, so editing a returned object changes this
    ''' configuration directly.
    ''' </summary>
    Public Property XAxisFormat() As ChartAxisFormatting
        Get
            Return m_XAxisFormat
        End Get
        Set(ByVal value As ChartAxisFormatting)
            m_XAxisFormat = value
        End Set
    End Property
    Public Property YAxisFormat() As ChartAxisFormatting
        Get
            Return m_YAxisFormat
        End Get
        Set(ByVal value As ChartAxisFormatting)
            m_YAxisFormat = value
        End Set
    End Property
    Public Property Y2AxisFormat() As ChartAxisFormatting
        Get
            Return m_Y2AxisFormat
        End Get
        Set(ByVal value As ChartAxisFormatting)
            m_Y2AxisFormat = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given, with no range check. The default is 3.
    ''' </summary>
    Public Property LineThickness() As Integer
        Get
            Return m_LineThickness
        End Get
        Set(ByVal value As Integer)
            m_LineThickness = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the array itself. Element changes by a caller are kept and serialized. After a load
    ''' this may be Nothing.
    ''' </summary>
    Public Property ColorSchemeFromColors() As String()
        Get
            Return m_ColorSchemeFromColors
        End Get
        Set(ByVal value As String())
            m_ColorSchemeFromColors = value
        End Set
    End Property
    Public Property ColorSchemeToColors() As String()
        Get
            Return m_ColorSchemeToColors
        End Get
        Set(ByVal value As String())
            m_ColorSchemeToColors = value
        End Set
    End Property
    Public Property ColorSchemeLineColors() As String()
        Get
            Return m_ColorSchemeLineColors
        End Get
        Set(ByVal value As String())
            m_ColorSchemeLineColors = value
        End Set
    End Property

    ''' <summary>
    ''' Stored without clamping. Any range limit must be enforced where the value is used.
    ''' </summary>
    Public Property Opacity() As Integer
        Get
            Return m_Opacity
        End Get
        Set(ByVal value As Integer)
            m_Opacity = value
        End Set
    End Property

    Public Property ChartFilterColumn() As String
        Get
            Return m_ChartFilterColumn
        End Get
        Set(ByVal value As String)
            m_ChartFilterColumn = value
        End Set
    End Property
    Public Property GradientType() As GradientTypes
        Get
            Return m_GradientType
        End Get
        Set(ByVal value As GradientTypes)
            m_GradientType = value
        End Set
    End Property
    Public Property WorkbookName() As String
        Get
            Return m_WorkbookName
        End Get
        Set(ByVal value As String)
            m_WorkbookName = value
        End Set
    End Property
    Public Property WorkbookPath() As String
        Get
            Return m_WorkbookPath
        End Get
        Set(ByVal value As String)
            m_WorkbookPath = value
        End Set
    End Property
    ''' <summary>
    ''' Numeric workbook identifier, default 0. It is saved and loaded alongside the workbook name
    ''' and path.
    ''' </summary>
    Public Property WorkbookID() As Integer
        Get
            Return m_WorkbookID
        End Get
        Set(ByVal value As Integer)
            m_WorkbookID = value
        End Set
    End Property

    ''' <summary>
    ''' Turns a stored ARGB integer into a Color and passes it through
    ''' Globals.ConvertColorToMeaningfulColor, the same step the hex setters apply. Values set
    ''' through the integer properties skip that step until read through here.
    ''' </summary>
    Public Function GetColor(ByVal ColorArg As Integer) As Color

        Dim dc As Color = Color.FromArgb(ColorArg)
        Return Globals.ConvertColorToMeaningfulColor(dc)
    End Function

End Class
