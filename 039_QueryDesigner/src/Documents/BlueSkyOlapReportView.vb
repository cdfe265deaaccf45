' Keeps everything needed to restore one pivot report view and moves it between three forms: live
' MemoryStreams, Base64 strings held in fields, and the saved graph written and read by the
' SerializationInfo pair. Streams never stay in the object; each stream setter encodes into a
' string field and each getter decodes a new stream from it, so the string fields are the only
' layout state. Public constructors fill defaults in their bodies and then call InitChartOptions,
' while a binary load skips both and supplies a fallback per key instead. CopyViewSettings pushes
' the display settings of one view onto another and clears the target's cache flag so its cached
' data is rebuilt.
Imports DevExpress.XtraPivotGrid
Imports QueryDesigner.Helper
Imports Infragistics.Win.UltraWinGrid
Imports QueryDesigner.Controls
Imports QueryDesigner.Data

Namespace Documents
''' <summary>
''' One saved view of a pivot report: the serialized layout and collapsed state as Base64 strings,
''' plus chart, title, sort, KPI and print settings. Binary serialization goes through GetObjectData
''' and the info constructor, with one named entry per field. XML serialization uses the public
''' properties, with stream and runtime members marked XmlIgnore.
''' </summary>
<Serializable()> Public Class BlueSkyOlapReportView
    Implements System.Runtime.Serialization.ISerializable

#Region " VARIABLES "
    ''' <summary>
    ''' Zero from the parameterless and name-only constructors; the other three public constructors
    ''' take it from their Ordinal argument, and a load without the key also gives zero.
    ''' </summary>
    Private m_ViewOrdinal As Integer
    Private m_ViewName As String
    ''' <summary>
    ''' Holds the layout as Base64 text. ViewMemoryStream, IsViewValid and GetObjectData all go
    ''' through this string, so it is the single copy of the layout inside the object.
    ''' </summary>
    Private m_ViewBase64 As String
    ''' <summary>
    ''' Filled only by the four-argument constructor, the two collapsed-state property setters or a
    ''' load; the other constructors start it as "".
    ''' </summary>
    Private m_ViewCollapsedStateBase64 As String
    ''' <summary>
    ''' No constructor takes a stream for this one; every public constructor starts it as "", and
    ''' only its two properties or a load change it.
    ''' </summary>
    Private m_ViewCollapsedStateAtLockingBase64 As String
    ''' <summary>
    ''' CopyViewSettings skips it when Nothing, so a source without printer settings leaves the
    ''' target's own settings in place.
    ''' </summary>
    Private m_PrinterSettings As ReportPrintSettings
    Private m_Options As BlueSkyOlapReportViewOptions
    ''' <summary>
    ''' Separate from m_cachedSelectedCells; CopyViewSettings copies only the cached array, and
    ''' apart from its property nothing in this class touches this one.
    ''' </summary>
    Private m_SelectedCells() As System.Drawing.Point
    ''' <summary>
    ''' Starts as "Line" in every public constructor and is copied by CopyViewSettings, so it
    ''' survives a copy between views but not a save and reload.
    ''' </summary>
    Private m_LastChartType As String
    ''' <summary>
    ''' Starts at 0 in every public constructor; the value is stored as given, with no range check.
    ''' </summary>
    Private m_LastChartTransparency As Integer
    ''' <summary>
    ''' The three last-sort strings start as "" and are copied verbatim by CopyViewSettings; their
    ''' content is not checked here, so any text is accepted.
    ''' </summary>
    Private m_LastSortField As String
    Private m_LastSortFieldApplyTo As String
    Private m_LastSortDirection As String
    Private m_LastSortConditions As SortConditions
    Private m_SortedFields As BlueSkyOlapSortedFields ' this doesn't serialize using xmlserializer, so we "get" instead of "new"
    Private m_FieldOptions As BlueSkyOlapReportFieldOptions 'this also does not serialize using xmlserializer, so we have to "get" instead of "new"

    ''' <summary>
    ''' Created empty by every public constructor, so a freshly built view returns an empty
    ''' collection from StickyNoteArray rather than Nothing.
    ''' </summary>
    Private m_StickyNoteArray As CRCollectionStickyNotes
    Private m_StickyNoteDefs As StickyNoteDefinitionCollection

    ''' <summary>
    ''' Two independent title lines, each with text, font size and color, plus one shared height.
    ''' The constructors start the first line at 14 and "SteelBlue", the second at 10 and "DimGray",
    ''' and the height at 70.
    ''' </summary>
    Private m_ShowViewTitles As Boolean
    Private m_ViewTitleText1 As String
    Private m_ViewTitleFontSize1 As Integer
    Private m_ViewTitleColor1 As String
    Private m_ViewTitleText2 As String
    Private m_ViewTitleFontSize2 As Integer
    Private m_ViewTitleColor2 As String
    Private m_ViewTitleHeight As Integer

    ' PowerPoint drag options
    Public Enum cPowerPointDragOptions
        ''' <summary>
        ''' Stored as 0 for AssumeChartOnly through 3 for AskMe, so a saved 3 loads as AskMe and a
        ''' saved 1 as AssumeGridOnly.
        ''' </summary>
        AssumeChartOnly
        AssumeGridOnly
        AssumeBoth
        AskMe
    End Enum
    ''' <summary>
    ''' Has no assignment in the constructor bodies; every public constructor gets AskMe through
    ''' InitChartOptions, and a load without the key falls back to AskMe as well.
    ''' </summary>
    Private m_cPowerPointDragOption As cPowerPointDragOptions

    'Chart options
    Private m_cChartShowLabels As Boolean
    Private m_cChartShowLabelBorders As Boolean
    Private m_cChartShowArgumentWithData As Boolean
    Private m_cChartPercentFormat As String
    Private m_cChartShowLegend As Boolean
    ''' <summary>
    ''' Legend alignment is kept as text, "Right" and "Top" by default, so any string is stored,
    ''' saved and copied; no conversion to an alignment type happens in this class.
    ''' </summary>
    Private m_cChartLegendAlignmentHorizontal As String
    Private m_cChartLegendAlignmentVertical As String
    Private m_cChartLineMarker As String

    Private m_cChartRotateChart As Boolean
    Private m_cChartBackColor1 As String 'Backcolor if lockchart is false
    Private m_cChartBackColor2 As String 'Backcolor if lockchart is true

    ''' <summary>
    ''' Chart titles follow the same two-line pattern as the view titles, with 14/"SteelBlue" and
    ''' 10/"DimGray" from InitChartOptions, while a load without those keys gives sizes 12 and 8 and
    ''' the color "0,0,0".
    ''' </summary>
    Private m_cChartShowChartTitles As Boolean
    Private m_cChartChartTitleText1 As String
    Private m_cChartChartTitleFontSize1 As Integer
    Private m_cChartChartTitleColor1 As String
    Private m_cChartChartTitleText2 As String
    Private m_cChartChartTitleFontSize2 As Integer
    Private m_cChartChartTitleColor2 As String

    Private m_cChartXAxisLabelVisible As Boolean ' X-Axis options
    ''' <summary>
    ''' Each X-axis field has a Y-axis twin of the same type and default below, except the numeric
    ''' format, which InitChartOptions starts as "General" for X and "Number" for Y.
    ''' </summary>
    Private m_cChartXAxisReverse As Boolean
    Private m_cChartXAxisStaggered As Boolean
    Private m_cChartXAxisAngle As Integer
    Private m_cChartXAxisNumericFormat As String
    ''' <summary>
    ''' Integer precision, 0 on both axes for new views and in the load fallback alike.
    ''' </summary>
    Private m_cChartXAxisNumericPrecision As Integer
    Private m_cChartXAxisDateFormat As String
    ''' <summary>
    ''' When the auto flag is True the min and max still keep their stored values; both start at 0
    ''' and are saved and copied whatever the flag holds.
    ''' </summary>
    Private m_cChartXAxisRangeAuto As Boolean
    ''' <summary>
    ''' Decimal, so range limits keep exact decimal fractions such as 0.1 through save and reload.
    ''' </summary>
    Private m_cChartXAxisRangeMinValue As Decimal
    Private m_cChartXAxisRangeMaxValue As Decimal
    Private m_cChartXAxisTitleText As String
    Private m_cChartXAxisTitleSize As Integer
    Private m_cChartXAxisTitleColor As String

    Private m_cChartYAxisLabelVisible As Boolean ' Y-Axis options
    Private m_cChartYAxisReverse As Boolean
    Private m_cChartYAxisStaggered As Boolean
    Private m_cChartYAxisAngle As Integer
    Private m_cChartYAxisNumericFormat As String
    Private m_cChartYAxisNumericPrecision As Integer
    Private m_cChartYAxisDateFormat As String
    Private m_cChartYAxisRangeAuto As Boolean
    Private m_cChartYAxisRangeMinValue As Decimal
    Private m_cChartYAxisRangeMaxValue As Decimal
    Private m_cChartYAxisTitleText As String
    Private m_cChartYAxisTitleSize As Integer
    Private m_cChartYAxisTitleColor As String
    ''' <summary>
    ''' The only axis-label collection in the class; the X axis has no counterpart. InitChartOptions
    ''' and a failed load each create it empty.
    ''' </summary>
    Private m_cChartCustomYAxisLabels As CustomAxisLabels

    ''' <summary>
    ''' Two separate size settings, an Integer starting at 250 and a Decimal fraction starting at
    ''' 0.35; this class stores both and never derives one from the other.
    ''' </summary>
    Private m_cChartHeight As Integer
    Private m_cChartHeightPercent As Decimal
    Private m_cChartLockChart As Boolean
    ''' <summary>
    ''' Four whole-number thresholds starting at -10, -10, 10 and 10. Being Integer, a value such as
    ''' 7.5 cannot be held here.
    ''' </summary>
    Private m_KPIPercLessThan As Integer
    Private m_KPIPercBetweenMin As Integer
    Private m_KPIPercBetweenMax As Integer
    Private m_KPIPercGreaterThan As Integer

    ''' <summary>
    ''' Saved and restored under its own key, False when the key is missing, and set False by every
    ''' public constructor.
    ''' </summary>
    Private m_AllowCrossGroupVariation As Boolean
    ''' <summary>
    ''' Same handling as AllowCrossGroupVariation: False from every public constructor and on a
    ''' missing key.
    ''' </summary>
    Private m_UseWhitePrintView As Boolean

    ''' <summary>
    ''' Saved as its Integer value like cPowerPointDragOptions, so members may only be appended.
    ''' </summary>
    Public Enum HorizontalScrollingOptions
        ''' <summary>
        ''' DataArea is stored as 0 and All as 1, and DataArea is the default in every public
        ''' constructor and in the load fallback.
        ''' </summary>
        DataArea
        All
    End Enum

    ' private members
    Private m_HorizontalScrolling As HorizontalScrollingOptions
    ''' <summary>
    ''' Only stored, saved, loaded and copied in this class; False is its default everywhere, the
    ''' load fallback included.
    ''' </summary>
    Private m_HideEmptyRows As Boolean
    ''' <summary>
    ''' Free-text sort target and direction; the direction starts as the upper-case string
    ''' "ASCENDING" in the constructors and the load fallback, and is copied unchanged between
    ''' views.
    ''' </summary>
    Private m_CustomFieldSortOn As String
    Private m_CustomFieldSortDirection As String
    ''' <summary>
    ''' False by default and on load; CopyViewSettings copies it through the HideChart property.
    ''' </summary>
    Private m_HideChart As Boolean
#End Region


#Region " CONSTRUCTORS "
    ''' <summary>
    ''' Every constructor repeats the same defaults. A changed default must be changed in all four
    ''' constructors, in InitChartOptions and in the Catch fallbacks of the info constructor to stay
    ''' consistent.
    ''' </summary>
    Public Sub New()
        ' Create a new, empty view.
        Me.m_ViewOrdinal = 0
        ' XmlSerializer builds a view through this parameterless constructor and then sets only
        ' the properties present in the XML, so an element missing from the XML keeps the default
        ' set here, unlike a binary load, where the Catch fallback applies.
        Me.m_ViewName = ""
        m_ViewBase64 = ""
        Me.m_ViewCollapsedStateBase64 = ""
        Me.m_ViewCollapsedStateAtLockingBase64 = ""
        m_LastSortField = ""
        m_LastSortFieldApplyTo = ""
        m_LastSortDirection = ""
        m_LastSortConditions = Nothing
        ' CopyViewSettings calls Clone on this without a Nothing check, and every public
        ' constructor creates it, so a copy from a freshly built view reaches the chart settings.
        m_SortedFields = New BlueSkyOlapSortedFields()
        m_FieldOptions = New BlueSkyOlapReportFieldOptions()
        m_PrinterSettings = New ReportPrintSettings
        m_Options = New BlueSkyOlapReportViewOptions
        m_LastChartType = "Line"
        m_LastChartTransparency = 0
        m_StickyNoteArray = New CRCollectionStickyNotes
        m_StickyNoteDefs = New StickyNoteDefinitionCollection
        m_AllowCrossGroupVariation = False
        m_ShowViewTitles = False
        m_ViewTitleText1 = ""
        m_ViewTitleFontSize1 = 14
        m_ViewTitleColor1 = "SteelBlue"
        m_ViewTitleText2 = ""
        m_ViewTitleFontSize2 = 10
        m_ViewTitleColor2 = "DimGray"
        m_ViewTitleHeight = 70
        m_KPIPercLessThan = -10
        m_KPIPercBetweenMin = -10
        m_KPIPercBetweenMax = 10
        m_KPIPercGreaterThan = 10
        m_HideEmptyRows = False
        m_UseWhitePrintView = False
        m_HorizontalScrolling = HorizontalScrollingOptions.DataArea
        m_CustomFieldSortOn = ""
        m_CustomFieldSortDirection = "ASCENDING"
        m_HideChart = False
        ' Runs last, so its values win for the fields it shares with the lines above:
        ' HideEmptyRows and the four KPI thresholds.
        InitChartOptions()
    End Sub

    ''' <summary>
    ''' Same field values as the parameterless constructor apart from the name; a Nothing ViewName
    ''' is stored as Nothing rather than "".
    ''' </summary>
    Public Sub New(ByVal ViewName As String)
        ' Create a new, empty view.
        Me.m_ViewOrdinal = 0
        Me.m_ViewName = ViewName
        Me.m_ViewBase64 = ""
        Me.m_ViewCollapsedStateBase64 = ""
        Me.m_ViewCollapsedStateAtLockingBase64 = ""
        m_LastSortField = ""
        m_LastSortFieldApplyTo = ""
        m_LastSortDirection = ""
        m_LastSortConditions = Nothing
        m_SortedFields = New BlueSkyOlapSortedFields()
        m_FieldOptions = New BlueSkyOlapReportFieldOptions()
        m_PrinterSettings = New ReportPrintSettings
        m_Options = New BlueSkyOlapReportViewOptions
        m_LastChartType = "Line"
        m_LastChartTransparency = 0
        m_StickyNoteArray = New CRCollectionStickyNotes
        m_StickyNoteDefs = New StickyNoteDefinitionCollection
        m_AllowCrossGroupVariation = False
        m_ShowViewTitles = False
        m_ViewTitleText1 = ""
        m_ViewTitleFontSize1 = 14
        m_ViewTitleColor1 = "SteelBlue"
        m_ViewTitleText2 = ""
        m_ViewTitleFontSize2 = 10
        m_ViewTitleColor2 = "DimGray"
        m_ViewTitleHeight = 70
        m_KPIPercLessThan = -10
        m_KPIPercBetweenMin = -10
        m_KPIPercBetweenMax = 10
        m_KPIPercGreaterThan = 10
        m_HideEmptyRows = False
        m_UseWhitePrintView = False
        m_HorizontalScrolling = HorizontalScrollingOptions.DataArea
        m_CustomFieldSortOn = ""
        m_CustomFieldSortDirection = "ASCENDING"
        m_HideChart = False
        InitChartOptions()
    End Sub

    ''' <summary>
    ''' Unlike the first two constructors, this one does not create m_Options, so Options returns
    ''' Nothing until it is assigned.
    ''' </summary>
    Public Sub New(ByVal ViewName As String, ByVal Ordinal As Integer)
        ' Create a new, empty view.
        Me.m_ViewOrdinal = Ordinal
        ' Name and ordinal are stored unchecked; a Nothing name stays Nothing and any Integer,
        ' negative included, is accepted as the ordinal.
        Me.m_ViewName = ViewName
        Me.m_ViewBase64 = ""
        Me.m_ViewCollapsedStateBase64 = ""
        Me.m_ViewCollapsedStateAtLockingBase64 = ""
        m_LastSortField = ""
        m_LastSortFieldApplyTo = ""
        m_LastSortDirection = ""
        m_LastSortConditions = Nothing
        m_SortedFields = New BlueSkyOlapSortedFields()
        m_FieldOptions = New BlueSkyOlapReportFieldOptions()
        ' The assignments are independent of one another, so the different order here compared
        ' with the first two constructors does not change the resulting values.
        m_LastChartType = "Line"
        m_LastChartTransparency = 0
        m_PrinterSettings = New ReportPrintSettings
        m_StickyNoteArray = New CRCollectionStickyNotes
        m_StickyNoteDefs = New StickyNoteDefinitionCollection
        m_AllowCrossGroupVariation = False
        m_ShowViewTitles = False
        m_ViewTitleText1 = ""
        m_ViewTitleFontSize1 = 14
        m_ViewTitleColor1 = "SteelBlue"
        m_ViewTitleText2 = ""
        m_ViewTitleFontSize2 = 10
        m_ViewTitleColor2 = "DimGray"
        m_ViewTitleHeight = 70
        m_KPIPercLessThan = -10
        m_KPIPercBetweenMin = -10
        m_KPIPercBetweenMax = 10
        m_KPIPercGreaterThan = 10
        m_HideEmptyRows = False
        m_UseWhitePrintView = False
        m_HorizontalScrolling = HorizontalScrollingOptions.DataArea
        m_CustomFieldSortOn = ""
        m_CustomFieldSortDirection = "ASCENDING"
        m_HideChart = False
        InitChartOptions()
    End Sub

    ''' <summary>
    ''' Neither m_PrinterSettings nor m_Options is created here, so PrinterSettings and Options
    ''' return Nothing until they are assigned.
    ''' </summary>
    Public Sub New(ByVal ViewName As String, ByVal Ordinal As Integer, ByVal ms As System.IO.MemoryStream)
        ' Create a new view from the specifed name, ordinal, and serialized view.
        Me.m_ViewOrdinal = Ordinal
        Me.m_ViewName = ViewName
        m_LastChartType = "Line"
        m_LastChartTransparency = 0
        ' A Nothing stream is stored as an empty string. Otherwise the whole stream buffer is
        ' encoded, whatever its Position.
        m_ViewBase64 = GetBase64FromMemoryStream(ms)
        ' Only the layout stream is taken; the collapsed state starts empty here, and only the
        ' four-argument constructor fills it from a stream.
        Me.m_ViewCollapsedStateBase64 = ""
        Me.m_ViewCollapsedStateAtLockingBase64 = ""
        m_LastSortField = ""
        m_LastSortFieldApplyTo = ""
        m_LastSortDirection = ""
        m_LastSortConditions = Nothing
        m_SortedFields = New BlueSkyOlapSortedFields()
        m_FieldOptions = New BlueSkyOlapReportFieldOptions()
        ' The sticky-note containers and sort objects are still created here, although printer
        ' settings and options are not.
        m_StickyNoteArray = New CRCollectionStickyNotes
        m_StickyNoteDefs = New StickyNoteDefinitionCollection
        m_AllowCrossGroupVariation = False
        m_ShowViewTitles = False
        m_ViewTitleText1 = ""
        m_ViewTitleFontSize1 = 14
        m_ViewTitleColor1 = "SteelBlue"
        m_ViewTitleText2 = ""
        m_ViewTitleFontSize2 = 10
        m_ViewTitleColor2 = "DimGray"
        m_ViewTitleHeight = 70
        m_KPIPercLessThan = -10
        m_KPIPercBetweenMin = -10
        m_KPIPercBetweenMax = 10
        m_KPIPercGreaterThan = 10
        m_HideEmptyRows = False
        m_UseWhitePrintView = False
        m_HorizontalScrolling = HorizontalScrollingOptions.DataArea
        m_CustomFieldSortOn = ""
        m_CustomFieldSortDirection = "ASCENDING"
        m_HideChart = False

        InitChartOptions()
    End Sub

    ''' <summary>
    ''' As in the overload above, m_PrinterSettings and m_Options are not created, so
    ''' PrinterSettings and Options return Nothing until they are assigned.
    ''' </summary>
    Public Sub New(ByVal ViewName As String, ByVal Ordinal As Integer, ByVal ms As System.IO.MemoryStream, ByVal CollapsedStateMS As System.IO.MemoryStream)
        ' Create a new view from the specifed name, ordinal, and serialized view.
        Me.m_ViewOrdinal = Ordinal
        Me.m_ViewName = ViewName
        m_LastChartType = "Line"
        m_LastChartTransparency = 0
        ' The two streams are encoded independently; either may be Nothing, and a Nothing
        ' collapsed-state stream gives "" while the layout is still stored.
        m_ViewBase64 = GetBase64FromMemoryStream(ms)
        Me.m_ViewCollapsedStateBase64 = GetBase64FromMemoryStream(CollapsedStateMS)
        Me.m_ViewCollapsedStateAtLockingBase64 = ""
        m_LastSortField = ""
        m_LastSortFieldApplyTo = ""
        m_LastSortDirection = ""
        m_LastSortConditions = Nothing
        m_SortedFields = New BlueSkyOlapSortedFields()
        m_FieldOptions = New BlueSkyOlapReportFieldOptions()
        m_StickyNoteArray = New CRCollectionStickyNotes
        m_StickyNoteDefs = New StickyNoteDefinitionCollection
        m_AllowCrossGroupVariation = False
        m_ShowViewTitles = False
        m_ViewTitleText1 = ""
        m_ViewTitleFontSize1 = 14
        m_ViewTitleColor1 = "SteelBlue"
        m_ViewTitleText2 = ""
        m_ViewTitleFontSize2 = 10
        m_ViewTitleColor2 = "DimGray"
        m_ViewTitleHeight = 70
        m_KPIPercLessThan = -10
        m_KPIPercBetweenMin = -10
        m_KPIPercBetweenMax = 10
        m_KPIPercGreaterThan = 10
        m_HideEmptyRows = False
        m_UseWhitePrintView = False
        m_HorizontalScrolling = HorizontalScrollingOptions.DataArea
        m_CustomFieldSortOn = ""
        m_CustomFieldSortDirection = "ASCENDING"
        m_HideChart = False
        InitChartOptions()
    End Sub

    ''' <summary>
    ''' Besides chart settings it resets HideEmptyRows, the four KPI thresholds and cacheLoaded, so
    ''' calling it on a loaded view would overwrite those saved values too; in the code shown only
    ''' the public constructors call it.
    ''' </summary>
    Private Sub InitChartOptions()
        ' Initialize chart options (drawing)
        m_cPowerPointDragOption = cPowerPointDragOptions.AskMe
        ' Labels shown, borders off and the argument shown with the data; a load without the
        ' argument key gives False, not the True set here.
        m_cChartShowLabels = True
        m_cChartShowLabelBorders = False
        m_cChartShowArgumentWithData = True
        ' Read as a .NET custom numeric format, the % multiplies by 100 and the comma groups
        ' thousands: 0.1234 shows as 12.34% and 12.5 as 1,250.00%.
        m_cChartPercentFormat = "###,##0.00%"
        m_cChartShowLegend = True
        m_cChartLegendAlignmentHorizontal = "Right"
        ' Legend at the top right by default; both alignment fallbacks on load give the same
        ' values.
        m_cChartLegendAlignmentVertical = "Top"
        m_cChartLineMarker = "Circle"
        m_cChartRotateChart = False
        m_cChartBackColor1 = "255,255,255"
        m_cChartBackColor2 = "LightSteelBlue"
        m_cChartShowChartTitles = False
        m_cChartChartTitleText1 = ""
        m_cChartChartTitleFontSize1 = 14
        m_cChartChartTitleColor1 = "SteelBlue"
        m_cChartChartTitleText2 = ""
        m_cChartChartTitleFontSize2 = 10
        m_cChartChartTitleColor2 = "DimGray"
        m_cChartXAxisLabelVisible = True
        m_cChartXAxisReverse = False
        m_cChartXAxisStaggered = False
        ' Both axes start at -30, and the load fallback uses the same value, so this default
        ' agrees on every path.
        m_cChartXAxisAngle = -30
        ' A load without the Y-axis format key gets "General" there instead of the "Number" a new
        ' view gets.
        m_cChartXAxisNumericFormat = "General"
        m_cChartXAxisNumericPrecision = 0
        ' A .NET custom date format: two-digit month, two-digit day and four-digit year, where "/"
        ' is replaced by the current culture's date separator when formatted.
        m_cChartXAxisDateFormat = "MM/dd/yyyy"
        ' Auto range on, with both limits at 0, for each axis.
        m_cChartXAxisRangeAuto = True
        m_cChartXAxisRangeMinValue = 0
        m_cChartXAxisRangeMaxValue = 0
        m_cChartXAxisTitleText = ""
        ' Axis titles start at size 8 with "DimGray"; a load without the color keys gives "0,0,0"
        ' instead.
        m_cChartXAxisTitleSize = 8
        m_cChartXAxisTitleColor = "DimGray"
        ' The Y-axis block repeats the X-axis defaults except for the numeric format.
        m_cChartYAxisLabelVisible = True
        m_cChartYAxisReverse = False
        m_cChartYAxisStaggered = False
        m_cChartYAxisAngle = -30
        m_cChartYAxisNumericFormat = "Number"
        m_cChartYAxisNumericPrecision = 0
        m_cChartYAxisDateFormat = "MM/dd/yyyy"
        m_cChartYAxisRangeAuto = True
        m_cChartYAxisRangeMinValue = 0
        m_cChartYAxisRangeMaxValue = 0
        m_cChartYAxisTitleText = ""
        m_cChartYAxisTitleSize = 8
        m_cChartYAxisTitleColor = "DimGray"

        ' A new empty label collection per view, so two freshly built views never share one; the
        ' info constructor creates one only when the key is missing or unreadable.
        m_cChartCustomYAxisLabels = New CustomAxisLabels

        m_cChartHeight = 250
        ' The D suffix makes this a Decimal literal matching the field type, and the load fallback
        ' uses the same 0.35D.
        m_cChartHeightPercent = 0.35D
        m_HideEmptyRows = False
        m_KPIPercLessThan = -10
        m_KPIPercBetweenMin = -10
        m_KPIPercBetweenMax = 10
        m_KPIPercGreaterThan = 10
        m_cChartLockChart = False

        ' initialize optimization properties
        cacheLoaded = False
    End Sub

    ''' <summary>
    ''' Each value is read in its own Try, so a stream saved before a key existed, or holding a
    ''' value of another type, still loads, and only that field takes the fallback in its Catch.
    ''' These fallbacks do not all match the defaults of New(). A missing chart height gives 225
    ''' here but 250 there, missing KPI thresholds give 0 instead of -10 and 10, and a missing view
    ''' title height gives 0 instead of 70. Missing title colors give "0,0,0" instead of the named
    ''' colors. InitChartOptions is not called on this path.
    ''' </summary>
    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
           ByVal context As System.Runtime.Serialization.StreamingContext)
        Dim TmpMemStream As System.IO.MemoryStream = Nothing

        Try
            ' Keys are looked up by name, so these reads need not follow the order GetObjectData
            ' writes them in; only the key strings and value types must agree.
            m_ViewOrdinal = CType(info.GetValue("m_ViewOrdinal", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_ViewOrdinal = 0
        End Try
        Try
            ' A name saved as Nothing comes back as Nothing without an exception, so the ""
            ' fallback only covers a missing or unreadable key.
            m_ViewName = CType(info.GetValue("m_ViewName", GetType(String)), String)
        Catch ce As System.Exception
            m_ViewName = ""
        End Try
        Try
            ' Likewise a Nothing string loads as Nothing; the stream getters then treat it as an
            ' empty string through the Nothing check in GetMemoryStreamFromBase64.
            m_ViewBase64 = CType(info.GetValue("m_ViewBase64", GetType(String)), String)
        Catch ce As System.Exception
            m_ViewBase64 = ""
        End Try
        Try
            ' Views saved without a collapsed-state stream hold "" here, which loads as "" without
            ' reaching the fallback.
            m_ViewCollapsedStateBase64 = CType(info.GetValue("m_ViewCollapsedStateBase64", GetType(String)), String)
        Catch ce As System.Exception
            m_ViewCollapsedStateBase64 = ""
        End Try
        Try
            m_ViewCollapsedStateAtLockingBase64 = CType(info.GetValue("m_ViewCollapsedStateAtLockingBase64", GetType(String)), String)
        Catch ce As System.Exception
            m_ViewCollapsedStateAtLockingBase64 = ""
        End Try
        Try
            ' Views built by the two stream constructors save Nothing here, and GetValue returns
            ' that Nothing rather than throwing, so they load without printer settings; the New
            ' fallback applies only to a missing or unreadable entry.
            m_PrinterSettings = CType(info.GetValue("m_PrinterSettings", GetType(ReportPrintSettings)), ReportPrintSettings)
        Catch ce As System.Exception
            m_PrinterSettings = New ReportPrintSettings
        End Try


        Try
            m_LastSortConditions = CType(info.GetValue("m_LastSortConditions", GetType(SortConditions)), SortConditions)
        Catch ce As System.Exception
            m_LastSortConditions = Nothing
        End Try

        Try
            ' Same as printer settings: a saved Nothing stays Nothing, and only a missing or
            ' unreadable entry gets a new options object.
            m_Options = CType(info.GetValue("m_Options", GetType(BlueSkyOlapReportViewOptions)), BlueSkyOlapReportViewOptions)
        Catch ce As System.Exception
            m_Options = New BlueSkyOlapReportViewOptions
        End Try

        Try
            ' Enum values are stored as their Integer (see GetObjectData), so the saved number is
            ' mapped back by position. Reordering or inserting members of cPowerPointDragOptions
            ' would change what existing saved views load as. A number outside the enum is cast
            ' without error and kept as it is.
            m_cPowerPointDragOption = CType(info.GetValue("m_cPowerPointDragOption", GetType(Integer)), cPowerPointDragOptions)
        Catch ce As System.Exception
            m_cPowerPointDragOption = cPowerPointDragOptions.AskMe
        End Try


        Try
            ' The chart flags below are read one by one with the same pattern; where a fallback
            ' differs from InitChartOptions, the difference is noted at that read.
            m_cChartShowLabels = CType(info.GetValue("m_cChartShowLabels", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartShowLabels = True
        End Try
        Try
            m_cChartShowLabelBorders = CType(info.GetValue("m_cChartShowLabelBorders", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartShowLabelBorders = False
        End Try
        Try
            m_cChartShowArgumentWithData = CType(info.GetValue("m_cChartShowArgumentWithData", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            ' Falls back to False, while InitChartOptions sets True.
            m_cChartShowArgumentWithData = False
        End Try
        Try
            m_cChartPercentFormat = CType(info.GetValue("m_cChartPercentFormat", GetType(String)), String)
        Catch ce As System.Exception
            ' Same format string as InitChartOptions.
            m_cChartPercentFormat = "###,##0.00%"
        End Try
        Try
            m_cChartShowLegend = CType(info.GetValue("m_cChartShowLegend", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartShowLegend = True
        End Try
        Try
            ' Matches the new-view value "Right"; the vertical fallback "Top" below matches too.
            m_cChartLegendAlignmentHorizontal = CType(info.GetValue("m_cChartLegendAlignmentHorizontal", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartLegendAlignmentHorizontal = "Right"
        End Try
        Try
            m_cChartLegendAlignmentVertical = CType(info.GetValue("m_cChartLegendAlignmentVertical", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartLegendAlignmentVertical = "Top"
        End Try
        Try
            m_cChartLineMarker = CType(info.GetValue("m_cChartLineMarker", GetType(String)), String)
        Catch ce As System.Exception
            ' Matches the "Circle" set by InitChartOptions.
            m_cChartLineMarker = "Circle"
        End Try
        Try
            m_cChartRotateChart = CType(info.GetValue("m_cChartRotateChart", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartRotateChart = False
        End Try
        Try
            m_cChartBackColor1 = CType(info.GetValue("m_cChartBackColor1", GetType(String)), String)
        Catch ce As System.Exception
            ' Matches the InitChartOptions value.
            m_cChartBackColor1 = "255,255,255"
        End Try
        Try
            m_cChartBackColor2 = CType(info.GetValue("m_cChartBackColor2", GetType(String)), String)
        Catch ce As System.Exception
            ' Falls back to "255,255,255", not the "LightSteelBlue" that InitChartOptions gives a
            ' new view.
            m_cChartBackColor2 = "255,255,255"
        End Try
        Try
            m_cChartShowChartTitles = CType(info.GetValue("m_cChartShowChartTitles", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartShowChartTitles = False
        End Try
        Try
            m_cChartChartTitleText1 = CType(info.GetValue("m_cChartChartTitleText1", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartChartTitleText1 = ""
        End Try
        Try
            m_cChartChartTitleFontSize1 = CType(info.GetValue("m_cChartChartTitleFontSize1", GetType(Integer)), Integer)
        Catch ce As System.Exception
            ' 12 here against 14 for a new view; the second chart title's fallback of 8 below is
            ' likewise under the new-view 10.
            m_cChartChartTitleFontSize1 = 12
        End Try
        Try
            m_cChartChartTitleColor1 = CType(info.GetValue("m_cChartChartTitleColor1", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartChartTitleColor1 = "0,0,0"
        End Try
        Try
            m_cChartChartTitleText2 = CType(info.GetValue("m_cChartChartTitleText2", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartChartTitleText2 = ""
        End Try
        Try
            m_cChartChartTitleFontSize2 = CType(info.GetValue("m_cChartChartTitleFontSize2", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_cChartChartTitleFontSize2 = 8
        End Try
        Try
            m_cChartChartTitleColor2 = CType(info.GetValue("m_cChartChartTitleColor2", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartChartTitleColor2 = "0,0,0"
        End Try
        Try
            m_cChartXAxisLabelVisible = CType(info.GetValue("m_cChartXAxisLabelVisible", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartXAxisLabelVisible = True
        End Try
        Try
            ' The X-axis booleans fall back to the same values InitChartOptions uses.
            m_cChartXAxisReverse = CType(info.GetValue("m_cChartXAxisReverse", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartXAxisReverse = False
        End Try
        Try
            m_cChartXAxisStaggered = CType(info.GetValue("m_cChartXAxisStaggered", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartXAxisStaggered = False
        End Try
        Try
            m_cChartXAxisAngle = CType(info.GetValue("m_cChartXAxisAngle", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_cChartXAxisAngle = -30
        End Try
        Try
            m_cChartXAxisNumericFormat = CType(info.GetValue("m_cChartXAxisNumericFormat", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartXAxisNumericFormat = "General"
        End Try
        Try
            m_cChartXAxisNumericPrecision = CType(info.GetValue("m_cChartXAxisNumericPrecision", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_cChartXAxisNumericPrecision = 0
        End Try
        Try
            m_cChartXAxisDateFormat = CType(info.GetValue("m_cChartXAxisDateFormat", GetType(String)), String)
        Catch ce As System.Exception
            ' Same date format as InitChartOptions.
            m_cChartXAxisDateFormat = "MM/dd/yyyy"
        End Try
        Try
            m_cChartXAxisRangeAuto = CType(info.GetValue("m_cChartXAxisRangeAuto", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartXAxisRangeAuto = True
        End Try
        Try
            ' Both X limits fall back to 0, matching a new view.
            m_cChartXAxisRangeMinValue = CType(info.GetValue("m_cChartXAxisRangeMinValue", GetType(Decimal)), Decimal)
        Catch ce As System.Exception
            m_cChartXAxisRangeMinValue = 0
        End Try
        Try
            m_cChartXAxisRangeMaxValue = CType(info.GetValue("m_cChartXAxisRangeMaxValue", GetType(Decimal)), Decimal)
        Catch ce As System.Exception
            m_cChartXAxisRangeMaxValue = 0
        End Try
        Try
            m_cChartXAxisTitleText = CType(info.GetValue("m_cChartXAxisTitleText", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartXAxisTitleText = ""
        End Try
        Try
            m_cChartXAxisTitleSize = CType(info.GetValue("m_cChartXAxisTitleSize", GetType(Integer)), Integer)
        Catch ce As System.Exception
            ' Size 8 matches a new view; only the color fallback that follows differs.
            m_cChartXAxisTitleSize = 8
        End Try
        Try
            m_cChartXAxisTitleColor = CType(info.GetValue("m_cChartXAxisTitleColor", GetType(String)), String)
        Catch ce As System.Exception
            ' "0,0,0" here against "DimGray" for a new view; the Y-axis title color falls back the
            ' same way.
            m_cChartXAxisTitleColor = "0,0,0"
        End Try
        Try
            m_cChartYAxisLabelVisible = CType(info.GetValue("m_cChartYAxisLabelVisible", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartYAxisLabelVisible = True
        End Try
        Try
            m_cChartYAxisReverse = CType(info.GetValue("m_cChartYAxisReverse", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartYAxisReverse = False
        End Try
        Try
            m_cChartYAxisStaggered = CType(info.GetValue("m_cChartYAxisStaggered", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartYAxisStaggered = False
        End Try
        Try
            m_cChartYAxisAngle = CType(info.GetValue("m_cChartYAxisAngle", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_cChartYAxisAngle = -30
        End Try
        Try
            m_cChartYAxisNumericFormat = CType(info.GetValue("m_cChartYAxisNumericFormat", GetType(String)), String)
        Catch ce As System.Exception
            ' "General" here although a new view gets "Number" for the Y axis.
            m_cChartYAxisNumericFormat = "General"
        End Try
        Try
            m_cChartYAxisNumericPrecision = CType(info.GetValue("m_cChartYAxisNumericPrecision", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_cChartYAxisNumericPrecision = 0
        End Try
        Try
            m_cChartYAxisDateFormat = CType(info.GetValue("m_cChartYAxisDateFormat", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartYAxisDateFormat = "MM/dd/yyyy"
        End Try
        Try
            m_cChartYAxisRangeAuto = CType(info.GetValue("m_cChartYAxisRangeAuto", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartYAxisRangeAuto = True
        End Try
        Try
            m_cChartYAxisRangeMinValue = CType(info.GetValue("m_cChartYAxisRangeMinValue", GetType(Decimal)), Decimal)
        Catch ce As System.Exception
            m_cChartYAxisRangeMinValue = 0
        End Try
        Try
            m_cChartYAxisRangeMaxValue = CType(info.GetValue("m_cChartYAxisRangeMaxValue", GetType(Decimal)), Decimal)
        Catch ce As System.Exception
            m_cChartYAxisRangeMaxValue = 0
        End Try
        Try
            m_cChartYAxisTitleText = CType(info.GetValue("m_cChartYAxisTitleText", GetType(String)), String)
        Catch ce As System.Exception
            m_cChartYAxisTitleText = ""
        End Try
        Try
            m_cChartYAxisTitleSize = CType(info.GetValue("m_cChartYAxisTitleSize", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_cChartYAxisTitleSize = 8
        End Try
        Try
            m_cChartYAxisTitleColor = CType(info.GetValue("m_cChartYAxisTitleColor", GetType(String)), String)
        Catch ce As System.Exception
            ' Also "0,0,0" against "DimGray", like the X-axis title color.
            m_cChartYAxisTitleColor = "0,0,0"
        End Try
        Try
            ' A saved Nothing loads as Nothing; only a missing or unreadable entry gets an empty
            ' collection.
            m_cChartCustomYAxisLabels = CType(info.GetValue("m_cChartCustomYAxisLabels", GetType(CustomAxisLabels)), CustomAxisLabels)
        Catch ce As System.Exception
            m_cChartCustomYAxisLabels = New CustomAxisLabels
        End Try
        Try
            m_cChartHeight = CType(info.GetValue("m_cChartHeight", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_cChartHeight = 225
        End Try
        Try
            m_cChartHeightPercent = CType(info.GetValue("m_cChartHeightPercent", GetType(Decimal)), Decimal)
        Catch ce As System.Exception
            ' 0.35D matches the new-view value, unlike the chart height read just above.
            m_cChartHeightPercent = 0.35D
        End Try
        Try
            m_cChartLockChart = CType(info.GetValue("m_cChartLockChart", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_cChartLockChart = False
        End Try
        Try
            m_ShowViewTitles = CType(info.GetValue("m_ShowViewTitles", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_ShowViewTitles = False
        End Try
        Try
            m_ViewTitleText1 = CType(info.GetValue("m_ViewTitleText1", GetType(String)), String)
        Catch ce As System.Exception
            m_ViewTitleText1 = ""
        End Try
        Try
            m_ViewTitleFontSize1 = CType(info.GetValue("m_ViewTitleFontSize1", GetType(Integer)), Integer)
        Catch ce As System.Exception
            ' 12 here against 14 from the constructors; the second title's fallback of 10 does
            ' match.
            m_ViewTitleFontSize1 = 12
        End Try
        Try
            m_ViewTitleColor1 = CType(info.GetValue("m_ViewTitleColor1", GetType(String)), String)
        Catch ce As System.Exception
            m_ViewTitleColor1 = "0,0,0"
        End Try
        Try
            m_ViewTitleText2 = CType(info.GetValue("m_ViewTitleText2", GetType(String)), String)
        Catch ce As System.Exception
            m_ViewTitleText2 = ""
        End Try
        Try
            m_ViewTitleFontSize2 = CType(info.GetValue("m_ViewTitleFontSize2", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_ViewTitleFontSize2 = 10
        End Try
        Try
            m_ViewTitleColor2 = CType(info.GetValue("m_ViewTitleColor2", GetType(String)), String)
        Catch ce As System.Exception
            m_ViewTitleColor2 = "0,0,0"
        End Try
        Try
            m_ViewTitleHeight = CType(info.GetValue("m_ViewTitleHeight", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_ViewTitleHeight = 0
        End Try
        Try
            m_AllowCrossGroupVariation = CType(info.GetValue("m_AllowCrossGroupVariation", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_AllowCrossGroupVariation = False
        End Try
        Try
            m_SortedFields = New BlueSkyOlapSortedFields
            ' A stored Nothing loads as Nothing, which ends any later CopyViewSettings from this
            ' view at its SortedFields step.
            m_SortedFields = CType(info.GetValue("m_SortedFields", GetType(BlueSkyOlapSortedFields)), BlueSkyOlapSortedFields)
        Catch ce As System.Exception
            m_SortedFields = New BlueSkyOlapSortedFields
        End Try

        Try
            ' A missing key gives False, as a new view has.
            m_UseWhitePrintView = CType(info.GetValue("m_UseWhitePrintView", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_UseWhitePrintView = False
        End Try

        Try
            ' Same Integer round trip as the PowerPoint drag option; an out-of-range number is
            ' kept without error.
            m_HorizontalScrolling = CType(info.GetValue("m_HorizontalScrolling", GetType(Integer)), [HorizontalScrollingOptions])
        Catch ce As System.Exception
            m_HorizontalScrolling = HorizontalScrollingOptions.DataArea
        End Try

        Try
            ' Both custom sort entries fall back to the same values the constructors use.
            m_CustomFieldSortOn = CType(info.GetValue("m_CustomFieldSortOn", GetType(String)), String)
        Catch ce As System.Exception
            m_CustomFieldSortOn = ""
        End Try

        Try
            m_CustomFieldSortDirection = CType(info.GetValue("m_CustomFieldSortDirection", GetType(String)), String)
        Catch ce As System.Exception
            m_CustomFieldSortDirection = "ASCENDING"
        End Try

        Try
            m_HideChart = CType(info.GetValue("m_HideChart", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_HideChart = False
        End Try

        Try
            ' Same Nothing handling as the other object entries: only a missing or unreadable key
            ' gets a new object.
            m_FieldOptions = CType(info.GetValue("m_FieldOptions", GetType(BlueSkyOlapReportFieldOptions)), BlueSkyOlapReportFieldOptions)
        Catch ce As System.Exception
            m_FieldOptions = New BlueSkyOlapReportFieldOptions
        End Try

        Try
            m_KPIPercLessThan = CType(info.GetValue("m_KPIPercLessThan", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_KPIPercLessThan = 0
        End Try
        Try
            m_KPIPercBetweenMin = CType(info.GetValue("m_KPIPercBetweenMin", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_KPIPercBetweenMin = 0
        End Try
        Try
            m_KPIPercBetweenMax = CType(info.GetValue("m_KPIPercBetweenMax", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_KPIPercBetweenMax = 0
        End Try
        Try
            m_KPIPercGreaterThan = CType(info.GetValue("m_KPIPercGreaterThan", GetType(Integer)), Integer)
        Catch ce As System.Exception
            m_KPIPercGreaterThan = 0
        End Try
        Try
            ' The last read; as with the other Boolean entries, a missing key gives the
            ' constructor default of False.
            m_HideEmptyRows = CType(info.GetValue("m_HideEmptyRows", GetType(Boolean)), Boolean)
        Catch ce As System.Exception
            m_HideEmptyRows = False
        End Try

    End Sub

    ''' <summary>
    ''' Every key written here must match the string the info constructor reads, character for
    ''' character; a key renamed on one side silently falls back to its default on the next load.
    ''' Only these fields travel this path: the last chart type and transparency, the last sort
    ''' field, apply-to and direction, the sticky notes and the selected cells are not written. The
    ''' info constructor does not set them either, so after a load they hold Nothing or zero.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, _
        ByVal context As System.Runtime.Serialization.StreamingContext) _
        Implements System.Runtime.Serialization.ISerializable.GetObjectData

        ' Key names are the field names written as strings, so renaming a field leaves saved data
        ' readable as long as the key string is left alone.
        info.AddValue("m_ViewOrdinal", Me.m_ViewOrdinal)
        info.AddValue("m_ViewName", Me.m_ViewName)
        info.AddValue("m_ViewBase64", Me.m_ViewBase64)
        info.AddValue("m_ViewCollapsedStateBase64", Me.m_ViewCollapsedStateBase64)
        ' The three Base64 strings carry the layout and both collapsed states as text, so the
        ' binary save stores no MemoryStream.
        info.AddValue("m_ViewCollapsedStateAtLockingBase64", Me.m_ViewCollapsedStateAtLockingBase64)
        ' Objects added here are serialized as part of this view's graph, so their types must be
        ' serializable by the formatter in use, or saving the whole view fails.
        info.AddValue("m_PrinterSettings", m_PrinterSettings)

        ' A Nothing value is written as such, and the info constructor returns Nothing for it.
        info.AddValue("m_LastSortConditions", m_LastSortConditions)


        ' Views made by the ordinal or stream constructors have no options object, so Nothing is
        ' written here and comes back as Nothing.
        info.AddValue("m_Options", m_Options)

        'Chart options (drawing)
        info.AddValue("m_cPowerPointDragOption", CInt(m_cPowerPointDragOption))
        ' The Booleans, Integers, Strings and Decimals below are written in their own types,
        ' matching the GetType used by each read.
        info.AddValue("m_cChartShowLabels", m_cChartShowLabels)
        info.AddValue("m_cChartShowLabelBorders", m_cChartShowLabelBorders)
        info.AddValue("m_cChartShowArgumentWithData", m_cChartShowArgumentWithData)

        info.AddValue("m_cChartPercentFormat", m_cChartPercentFormat)
        info.AddValue("m_cChartShowLegend", m_cChartShowLegend)
        info.AddValue("m_cChartLegendAlignmentHorizontal", m_cChartLegendAlignmentHorizontal)
        info.AddValue("m_cChartLegendAlignmentVertical", m_cChartLegendAlignmentVertical)
        info.AddValue("m_cChartLineMarker", m_cChartLineMarker)

        info.AddValue("m_cChartRotateChart", m_cChartRotateChart)
        info.AddValue("m_cChartBackColor1", m_cChartBackColor1)
        info.AddValue("m_cChartBackColor2", m_cChartBackColor2)

        info.AddValue("m_cChartShowChartTitles", m_cChartShowChartTitles)
        info.AddValue("m_cChartChartTitleText1", m_cChartChartTitleText1)
        info.AddValue("m_cChartChartTitleFontSize1", m_cChartChartTitleFontSize1)
        info.AddValue("m_cChartChartTitleColor1", m_cChartChartTitleColor1)
        info.AddValue("m_cChartChartTitleText2", m_cChartChartTitleText2)
        info.AddValue("m_cChartChartTitleFontSize2", m_cChartChartTitleFontSize2)
        info.AddValue("m_cChartChartTitleColor2", m_cChartChartTitleColor2)

        ' X-Axis Options
        info.AddValue("m_cChartXAxisLabelVisible", m_cChartXAxisLabelVisible)
        info.AddValue("m_cChartXAxisReverse", m_cChartXAxisReverse)
        info.AddValue("m_cChartXAxisStaggered", m_cChartXAxisStaggered)
        info.AddValue("m_cChartXAxisAngle", m_cChartXAxisAngle)
        info.AddValue("m_cChartXAxisNumericFormat", m_cChartXAxisNumericFormat)
        info.AddValue("m_cChartXAxisNumericPrecision", m_cChartXAxisNumericPrecision)
        info.AddValue("m_cChartXAxisDateFormat", m_cChartXAxisDateFormat)
        info.AddValue("m_cChartXAxisRangeAuto", m_cChartXAxisRangeAuto)
        ' Decimal values go in as Decimal and are read back with GetType(Decimal), so no precision
        ' is lost.
        info.AddValue("m_cChartXAxisRangeMinValue", m_cChartXAxisRangeMinValue)
        info.AddValue("m_cChartXAxisRangeMaxValue", m_cChartXAxisRangeMaxValue)
        info.AddValue("m_cChartXAxisTitleText", m_cChartXAxisTitleText)
        info.AddValue("m_cChartXAxisTitleSize", m_cChartXAxisTitleSize)
        info.AddValue("m_cChartXAxisTitleColor", m_cChartXAxisTitleColor)

        ' Y-Axis Options
        info.AddValue("m_cChartYAxisLabelVisible", m_cChartYAxisLabelVisible)
        info.AddValue("m_cChartYAxisReverse", m_cChartYAxisReverse)
        info.AddValue("m_cChartYAxisStaggered", m_cChartYAxisStaggered)
        info.AddValue("m_cChartYAxisAngle", m_cChartYAxisAngle)
        info.AddValue("m_cChartYAxisNumericFormat", m_cChartYAxisNumericFormat)
        info.AddValue("m_cChartYAxisNumericPrecision", m_cChartYAxisNumericPrecision)
        info.AddValue("m_cChartYAxisDateFormat", m_cChartYAxisDateFormat)
        info.AddValue("m_cChartYAxisRangeAuto", m_cChartYAxisRangeAuto)
        info.AddValue("m_cChartYAxisRangeMinValue", m_cChartYAxisRangeMinValue)
        info.AddValue("m_cChartYAxisRangeMaxValue", m_cChartYAxisRangeMaxValue)
        info.AddValue("m_cChartYAxisTitleText", m_cChartYAxisTitleText)
        info.AddValue("m_cChartYAxisTitleSize", m_cChartYAxisTitleSize)
        info.AddValue("m_cChartYAxisTitleColor", m_cChartYAxisTitleColor)
        info.AddValue("m_cChartCustomYAxisLabels", m_cChartCustomYAxisLabels)

        ' Other options
        info.AddValue("m_cChartHeight", m_cChartHeight)
        info.AddValue("m_cChartHeightPercent", m_cChartHeightPercent)
        info.AddValue("m_cChartLockChart", m_cChartLockChart)

        info.AddValue("m_ShowViewTitles", Me.m_ShowViewTitles)
        info.AddValue("m_ViewTitleText1", Me.m_ViewTitleText1)
        info.AddValue("m_ViewTitleFontSize1", Me.m_ViewTitleFontSize1)
        info.AddValue("m_ViewTitleColor1", Me.m_ViewTitleColor1)
        info.AddValue("m_ViewTitleText2", Me.m_ViewTitleText2)
        info.AddValue("m_ViewTitleFontSize2", Me.m_ViewTitleFontSize2)
        info.AddValue("m_ViewTitleColor2", Me.m_ViewTitleColor2)
        info.AddValue("m_ViewTitleHeight", Me.m_ViewTitleHeight)
        info.AddValue("m_AllowCrossGroupVariation", Me.m_AllowCrossGroupVariation)
        ' Sorted fields go in as an object graph; a Nothing value is written and read back as
        ' Nothing.
        info.AddValue("m_SortedFields", m_SortedFields)

        info.AddValue("m_UseWhitePrintView", Me.m_UseWhitePrintView)

        ' Enums go in as Integer to match the GetType(Integer) reads in the info constructor; the
        ' PowerPoint drag option above is written the same way.
        info.AddValue("m_HorizontalScrolling", CInt(Me.m_HorizontalScrolling))
        ' Custom sort text is written as given, Nothing included.
        info.AddValue("m_CustomFieldSortOn", Me.m_CustomFieldSortOn)
        info.AddValue("m_CustomFieldSortDirection", Me.m_CustomFieldSortDirection)
        info.AddValue("m_HideChart", Me.m_HideChart)
        ' Field options also travel as an object graph, although CopyViewSettings leaves them out.
        info.AddValue("m_FieldOptions", m_FieldOptions)

        info.AddValue("m_KPIPercLessThan", Me.m_KPIPercLessThan)
        info.AddValue("m_KPIPercBetweenMin", Me.m_KPIPercBetweenMin)
        info.AddValue("m_KPIPercBetweenMax", Me.m_KPIPercBetweenMax)
        info.AddValue("m_KPIPercGreaterThan", Me.m_KPIPercGreaterThan)

        info.AddValue("m_HideEmptyRows", Me.m_HideEmptyRows)

    End Sub

    ''' <summary>
    ''' Copies the display, chart, sort, KPI and title settings to v. Not copied: name, ordinal, the
    ''' saved view and collapsed-state Base64 strings, sticky notes, field options, selected cells,
    ''' AllowCrossGroupVariation, UseWhitePrintView and HorizontalScrolling. A Nothing target is
    ''' ignored. Any exception ends the copy silently, leaving v with only the fields assigned up to
    ''' that point.
    ''' </summary>
    Sub CopyViewSettings(ByRef v As BlueSkyOlapReportView)
        Dim newcond As SortCondition, tmp As SortCondition

        ' Function to copy all settings except query settings to target view (ByRef v as BlueSkyReportView).
        If v Is Nothing = True Then Exit Sub
        Try
            ' Options and printer settings are each skipped when the source has none, leaving the
            ' target's existing objects untouched.
            If m_PrinterSettings IsNot Nothing Then v.PrinterSettings = m_PrinterSettings.Clone
            If m_Options IsNot Nothing Then v.Options = m_Options.Clone
            ' These last-chart and last-sort values are copied even though GetObjectData does not
            ' save them, so they survive a copy but not a save and reload.
            v.LastChartType = m_LastChartType
            v.LastChartTransparency = m_LastChartTransparency
            v.LastSortField = m_LastSortField
            v.LastSortFieldApplyTo = m_LastSortFieldApplyTo
            v.LastSortDirection = m_LastSortDirection
            ' The target's existing collection object is kept and emptied rather than replaced, so
            ' anything holding a reference to it sees the new conditions.
            If v.LastSortConditions Is Nothing Then
                v.LastSortConditions = New SortConditions
            End If
            ' Cleared even when the source has no conditions, so a Nothing source leaves the
            ' target with an empty collection rather than Nothing.
            v.LastSortConditions.Clear()
            If m_LastSortConditions IsNot Nothing Then
                ' Two source conditions, for example, give the target two new SortCondition
                ' objects in the same order.
                For Each tmp In m_LastSortConditions
                    ' Each condition is rebuilt with only FieldName and Value, so the two views
                    ' never share SortCondition objects.
                    newcond = New SortCondition
                    newcond.FieldName = tmp.FieldName
                    newcond.Value = tmp.Value
                    v.LastSortConditions.Add(newcond)
                Next
            End If
            ' If m_SortedFields is Nothing, Clone throws, the Catch ends the copy, and v keeps
            ' SortedFields as Nothing with none of the steps below applied.
            v.SortedFields = Nothing
            v.SortedFields = m_SortedFields.Clone

            ' Runs only when the source has cached cells; otherwise v keeps whatever array it had.
            ' The target gets its own array, so later edits to one view's array do not show in the
            ' other.
            If cachedSelectedCells Is Nothing = False Then
                ' Declared with upper bound Length - 1, so it holds exactly Length elements: three
                ' source cells give New Point(2) {} with indexes 0 to 2, and an empty source gives
                ' upper bound -1, a zero-length array.
                Dim tmpval As System.Drawing.Point() = New System.Drawing.Point(cachedSelectedCells.Length - 1) {}
                v.cachedSelectedCells = tmpval
                ' Point is a structure, so CopyTo copies the coordinates themselves, not
                ' references.
                cachedSelectedCells.CopyTo(v.cachedSelectedCells, 0)
            End If
            ' Forces v to rebuild its cached data before use; the cached data itself is not
            ' copied.
            v.cacheLoaded = False

            ' The enum is copied as its value; no Integer round trip happens here.
            v.cPowerPointDragOption = Me.m_cPowerPointDragOption
            'Drawing
            v.cChartShowLabels = Me.m_cChartShowLabels
            v.cChartShowLabelBorders = Me.m_cChartShowLabelBorders
            v.cChartShowArgumentWithData = Me.m_cChartShowArgumentWithData
            v.cChartPercentFormat = Me.m_cChartPercentFormat
            v.cChartShowLegend = Me.m_cChartShowLegend
            v.cChartLegendAlignmentHorizontal = Me.m_cChartLegendAlignmentHorizontal
            v.cChartLegendAlignmentVertical = Me.m_cChartLegendAlignmentVertical
            v.cChartLineMarker = Me.m_cChartLineMarker
            v.cChartRotateChart = Me.m_cChartRotateChart
            v.cChartBackColor1 = Me.m_cChartBackColor1
            v.cChartBackColor2 = Me.m_cChartBackColor2

            v.cChartShowChartTitles = Me.m_cChartShowChartTitles
            v.cChartChartTitleText1 = Me.m_cChartChartTitleText1
            v.cChartChartTitleFontSize1 = Me.m_cChartChartTitleFontSize1
            v.cChartChartTitleColor1 = Me.m_cChartChartTitleColor1
            v.cChartChartTitleText2 = Me.m_cChartChartTitleText2
            v.cChartChartTitleFontSize2 = Me.m_cChartChartTitleFontSize2
            v.cChartChartTitleColor2 = Me.m_cChartChartTitleColor2

            ' X-Axis properties
            v.cChartXAxisLabelVisible = Me.m_cChartXAxisLabelVisible
            v.cChartXAxisReverse = Me.m_cChartXAxisReverse
            v.cChartXAxisStaggered = Me.m_cChartXAxisStaggered
            v.cChartXAxisAngle = Me.m_cChartXAxisAngle
            v.cChartXAxisNumericFormat = Me.m_cChartXAxisNumericFormat
            v.cChartXAxisNumericPrecision = Me.m_cChartXAxisNumericPrecision
            v.cChartXAxisDateFormat = Me.m_cChartXAxisDateFormat
            v.cChartXAxisRangeAuto = Me.m_cChartXAxisRangeAuto
            v.cChartXAxisRangeMinValue = Me.m_cChartXAxisRangeMinValue
            v.cChartXAxisRangeMaxValue = Me.m_cChartXAxisRangeMaxValue
            v.cChartXAxisTitleText = Me.m_cChartXAxisTitleText
            v.cChartXAxisTitleSize = Me.m_cChartXAxisTitleSize
            v.cChartXAxisTitleColor = Me.m_cChartXAxisTitleColor

            ' Y-Axis properties
            v.cChartYAxisLabelVisible = Me.m_cChartYAxisLabelVisible
            v.cChartYAxisReverse = Me.m_cChartYAxisReverse
            v.cChartYAxisStaggered = Me.m_cChartYAxisStaggered
            v.cChartYAxisAngle = Me.m_cChartYAxisAngle
            v.cChartYAxisNumericFormat = Me.m_cChartYAxisNumericFormat
            v.cChartYAxisNumericPrecision = Me.m_cChartYAxisNumericPrecision
            v.cChartYAxisDateFormat = Me.m_cChartYAxisDateFormat
            v.cChartYAxisRangeAuto = Me.m_cChartYAxisRangeAuto
            v.cChartYAxisRangeMinValue = Me.m_cChartYAxisRangeMinValue
            v.cChartYAxisRangeMaxValue = Me.m_cChartYAxisRangeMaxValue
            v.cChartYAxisTitleText = Me.m_cChartYAxisTitleText
            v.cChartYAxisTitleSize = Me.m_cChartYAxisTitleSize
            v.cChartYAxisTitleColor = Me.m_cChartYAxisTitleColor
            ' Assigns the same CustomAxisLabels instance to the target, unlike the printer
            ' settings, options and sorted fields, which go through Clone. Changing the labels on
            ' either view afterwards affects both.
            v.cChartCustomYAxisLabels = Me.m_cChartCustomYAxisLabels

            ' Other properties
            v.cChartHeight = Me.m_cChartHeight
            v.cChartHeightPercent = Me.m_cChartHeightPercent
            v.cChartLockChart = Me.m_cChartLockChart
            ' These are private fields of v, reachable because v is the same class, so they are
            ' assigned directly and bypass the property setters.
            v.m_KPIPercLessThan = Me.m_KPIPercLessThan
            v.m_KPIPercBetweenMin = Me.m_KPIPercBetweenMin
            v.m_KPIPercBetweenMax = Me.m_KPIPercBetweenMax
            v.m_KPIPercGreaterThan = Me.m_KPIPercGreaterThan
            v.m_HideEmptyRows = Me.m_HideEmptyRows


            ' View titles go through the setters, unlike the KPI fields above.
            v.ShowViewTitles = Me.m_ShowViewTitles
            v.ViewTitleText1 = Me.m_ViewTitleText1
            v.ViewTitleFontSize1 = Me.m_ViewTitleFontSize1
            v.ViewTitleColor1 = Me.m_ViewTitleColor1
            v.ViewTitleText2 = Me.m_ViewTitleText2
            v.ViewTitleFontSize2 = Me.m_ViewTitleFontSize2
            v.ViewTitleColor2 = Me.m_ViewTitleColor2
            v.ViewTitleHeight = Me.m_ViewTitleHeight

            v.cacheLoaded = False 'cache must be reloaded
            ' Custom sort and HideChart close the copy; an exception anywhere before here leaves
            ' these three with the target's previous values.
            v.CustomFieldSortOn = Me.m_CustomFieldSortOn
            v.CustomFieldSortDirection = Me.m_CustomFieldSortDirection
            v.HideChart = Me.m_HideChart
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " PROPERTIES "
    Public Property ViewOrdinal() As Integer
        Get
            Return m_ViewOrdinal
        End Get
        Set(ByVal Value As Integer)
            m_ViewOrdinal = Value
        End Set
    End Property

    Public Property ViewName() As String
        Get
            Return m_ViewName
        End Get
        Set(ByVal Value As String)
            m_ViewName = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer skips the stream properties; the same data reaches XML through the Base64
    ''' string properties below.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
       Public Property ViewMemoryStream() As System.IO.MemoryStream
        Get
            ' Decodes a new stream on every read, so each call returns a separate stream at
            ' Position 0. Changes written to it are not stored back unless it is assigned through
            ' the setter.
            Return GetMemoryStreamFromBase64(m_ViewBase64)
        End Get
        Set(ByVal Value As System.IO.MemoryStream)
            ' Encodes the stream's whole buffer into m_ViewBase64 and keeps no reference to the
            ' stream, so the caller may dispose it afterwards.
            m_ViewBase64 = GetBase64FromMemoryStream(Value)
        End Set
    End Property

    ''' <summary>
    ''' Valid here means only that the stored string decodes to at least one byte; the content is
    ''' not checked. Each ViewMemoryStream read decodes the string again, so this decodes twice, and
    ''' a malformed string throws instead of returning False.
    ''' </summary>
    Public Function IsViewValid() As Boolean
        Dim result As Boolean = False
        ' GetMemoryStreamFromBase64 never returns Nothing; it either returns a stream or throws,
        ' so this outer test always passes and the Length test decides the result.
        If Me.ViewMemoryStream Is Nothing = False Then
            If Me.ViewMemoryStream.Length > 0 Then
                result = True
            End If
        End If
        Return result
    End Function

    <Xml.Serialization.XmlIgnore()> _
    Public Property ViewCollapsedStateMemoryStream() As System.IO.MemoryStream
        Get
            ' Same decode-on-read pattern as ViewMemoryStream, so each read gives a fresh stream
            ' at Position 0.
            Return GetMemoryStreamFromBase64(m_ViewCollapsedStateBase64)
        End Get
        Set(ByVal Value As System.IO.MemoryStream)
            ' Same encoding as the layout setter; the stream is not kept, only its Base64 text.
            m_ViewCollapsedStateBase64 = GetBase64FromMemoryStream(Value)
        End Set
    End Property
    <Xml.Serialization.XmlIgnore()> _
    Public Property ViewCollapsedStateAtLockingMemoryStream() As System.IO.MemoryStream
        Get
            ' Same pattern for the at-locking state; neither collapsed-state property has a
            ' validity check like IsViewValid.
            Return GetMemoryStreamFromBase64(m_ViewCollapsedStateAtLockingBase64)
        End Get
        Set(ByVal Value As System.IO.MemoryStream)
            m_ViewCollapsedStateAtLockingBase64 = GetBase64FromMemoryStream(Value)
        End Set
    End Property
    ''' <summary>
    ''' Sticky note objects are left out of XML and are not written by GetObjectData either.
    ''' StickyNoteDefs carries no XmlIgnore, so it is the sticky note data XmlSerializer sees.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property StickyNoteArray() As CRCollectionStickyNotes
        Get
            Return m_StickyNoteArray
        End Get
        Set(ByVal Value As CRCollectionStickyNotes)
            m_StickyNoteArray = Value
        End Set
    End Property

    Public Property StickyNoteDefs() As StickyNoteDefinitionCollection
        Get
            Return m_StickyNoteDefs
        End Get
        Set(ByVal Value As StickyNoteDefinitionCollection)
            m_StickyNoteDefs = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the string unchecked. A malformed value only surfaces as an exception when
    ''' ViewMemoryStream or IsViewValid is next read.
    ''' </summary>
    Public Property ViewBase64() As String
        Get
            Return m_ViewBase64
        End Get
        Set(ByVal Value As String)
            m_ViewBase64 = Value
        End Set
    End Property

    Public Property ViewCollapsedStateBase64() As String
        Get
            Return m_ViewCollapsedStateBase64
        End Get
        Set(ByVal Value As String)
            ' Stored unchecked like ViewBase64; a malformed value throws only when
            ' ViewCollapsedStateMemoryStream is next read.
            m_ViewCollapsedStateBase64 = Value
        End Set
    End Property
    Public Property ViewCollapsedStateAtLockingBase64() As String
        Get
            Return m_ViewCollapsedStateAtLockingBase64
        End Get
        Set(ByVal Value As String)
            m_ViewCollapsedStateAtLockingBase64 = Value
        End Set
    End Property

    Public Property PrinterSettings() As ReportPrintSettings
        Get
            Return m_PrinterSettings
        End Get
        Set(ByVal Value As ReportPrintSettings)
            ' Accepts Nothing; CopyViewSettings then skips copying printer settings from this
            ' view.
            m_PrinterSettings = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts as Nothing in every constructor, and may be Nothing after a load. CopyViewSettings
    ''' creates the collection on the target when needed and skips a Nothing source.
    ''' </summary>
    Public Property LastSortConditions() As SortConditions
        Get
            Return m_LastSortConditions
        End Get
        Set(ByVal Value As SortConditions)
            m_LastSortConditions = Value
        End Set
    End Property

    'SortFields - Implementing the accessor methods allows the object to be serialized so it can be written to the sqlite database.
    Public Property SortedFields() As BlueSkyOlapSortedFields
        Get
            Return m_SortedFields
        End Get
        Set(ByVal value As BlueSkyOlapSortedFields)
            ' Accepts Nothing, after which CopyViewSettings from this view stops at its Clone
            ' step.
            m_SortedFields = value
        End Set
    End Property

    'BlueSkyOlapReportFieldOptions - Implementing the accessor methods allows the object to be serialized so it can be written to the sqlite database.
    Public Property FieldOptions() As BlueSkyOlapReportFieldOptions
        Get
            Return m_FieldOptions
        End Get
        Set(ByVal value As BlueSkyOlapReportFieldOptions)
            ' Accepts Nothing; GetObjectData then writes Nothing under the m_FieldOptions key.
            m_FieldOptions = value
        End Set
    End Property

    Public Property Options() As BlueSkyOlapReportViewOptions
        Get
            Return m_Options
        End Get
        Set(ByVal Value As BlueSkyOlapReportViewOptions)
            ' Accepts Nothing, the state the ordinal and stream constructors leave it in.
            m_Options = Value
        End Set
    End Property

    ''' <summary>
    ''' SelectedCells is neither written by GetObjectData nor copied by CopyViewSettings.
    ''' </summary>
    Public Property SelectedCells() As System.Drawing.Point()
        Get
            Return m_SelectedCells
        End Get
        Set(ByVal Value As System.Drawing.Point())
            ' Stores the caller's array reference itself, so later edits to that array show
            ' through this property.
            m_SelectedCells = Value
        End Set
    End Property

    ' Optimization Stuffs
    <Xml.Serialization.XmlIgnore()> _
    Public cachedData As New List(Of Object)
    ''' <summary>
    ''' cacheLoaded and cachedData are runtime state: they are excluded from XML and never written
    ''' by GetObjectData. Through its field initializer, cachedData is a fresh empty list after
    ''' every constructor, the info constructor included.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public cacheLoaded As Boolean

    ''' <summary>
    ''' No constructor sets it, so it starts as Nothing; CopyViewSettings copies it only when it is
    ''' set.
    ''' </summary>
    Private m_cachedSelectedCells() As System.Drawing.Point
    ''' <summary>
    ''' Unlike the two fields above, this property has no XmlIgnore, so XmlSerializer includes it;
    ''' GetObjectData does not.
    ''' </summary>
    Public Property cachedSelectedCells() As System.Drawing.Point()
        Get
            Return m_cachedSelectedCells
        End Get
        Set(ByVal value As System.Drawing.Point())
            ' Stores the array reference as given, like SelectedCells.
            m_cachedSelectedCells = value
        End Set
    End Property

    Public Property LastChartType() As String
        Get
            Return m_LastChartType
        End Get
        Set(ByVal Value As String)
            m_LastChartType = Value
        End Set
    End Property

    Public Property LastChartTransparency() As Integer
        Get
            Return m_LastChartTransparency
        End Get
        Set(ByVal Value As Integer)
            m_LastChartTransparency = Value
        End Set
    End Property

    Public Property LastSortField() As String
        Get
            Return m_LastSortField
        End Get
        Set(ByVal Value As String)
            m_LastSortField = Value
        End Set
    End Property
    Public Property LastSortFieldApplyTo() As String
        Get
            Return m_LastSortFieldApplyTo
        End Get
        Set(ByVal Value As String)
            m_LastSortFieldApplyTo = Value
        End Set
    End Property
    Public Property LastSortDirection() As String
        Get
            Return m_LastSortDirection
        End Get
        Set(ByVal Value As String)
            m_LastSortDirection = Value
        End Set
    End Property

    Public Property cPowerPointDragOption() As cPowerPointDragOptions
        Get
            Return m_cPowerPointDragOption
        End Get
        Set(ByVal Value As cPowerPointDragOptions)
            ' Any cPowerPointDragOptions value is stored, including an undefined number cast to
            ' the enum.
            m_cPowerPointDragOption = Value
        End Set
    End Property

    Public Property cChartShowLabels() As Boolean
        Get
            Return m_cChartShowLabels
        End Get
        Set(ByVal Value As Boolean)
            m_cChartShowLabels = Value
        End Set
    End Property
    Public Property cChartShowLabelBorders() As Boolean
        Get
            Return m_cChartShowLabelBorders
        End Get
        Set(ByVal Value As Boolean)
            m_cChartShowLabelBorders = Value
        End Set
    End Property
    Public Property cChartShowArgumentWithData() As Boolean
        Get
            Return m_cChartShowArgumentWithData
        End Get
        Set(ByVal Value As Boolean)
            m_cChartShowArgumentWithData = Value
        End Set
    End Property
    Public Property cChartPercentFormat() As String
        Get
            Return m_cChartPercentFormat
        End Get
        Set(ByVal Value As String)
            ' The setter stores any text; nothing here validates it as a format string.
            m_cChartPercentFormat = Value
        End Set
    End Property
    Public Property cChartShowLegend() As Boolean
        Get
            Return m_cChartShowLegend
        End Get
        Set(ByVal Value As Boolean)
            m_cChartShowLegend = Value
        End Set
    End Property
    Public Property cChartLegendAlignmentHorizontal() As String
        Get
            Return m_cChartLegendAlignmentHorizontal
        End Get
        Set(ByVal Value As String)
            m_cChartLegendAlignmentHorizontal = Value
        End Set
    End Property
    Public Property cChartLegendAlignmentVertical() As String
        Get
            Return m_cChartLegendAlignmentVertical
        End Get
        Set(ByVal Value As String)
            m_cChartLegendAlignmentVertical = Value
        End Set
    End Property
    Public Property cChartLineMarker() As String
        Get
            Return m_cChartLineMarker
        End Get
        Set(ByVal Value As String)
            m_cChartLineMarker = Value
        End Set
    End Property
    Public Property cChartRotateChart() As Boolean
        Get
            Return m_cChartRotateChart
        End Get
        Set(ByVal Value As Boolean)
            m_cChartRotateChart = Value
        End Set
    End Property
    ''' <summary>
    ''' Reading this property repairs a Nothing or blank field to "255,255,255" and stores it back,
    ''' so the getter changes state. GetObjectData and CopyViewSettings read the field, not this
    ''' property, so a blank value is saved or copied as blank unless the getter ran first.
    ''' </summary>
    Public Property cChartBackColor1() As String
        Get
            If m_cChartBackColor1 Is Nothing = True Then m_cChartBackColor1 = "255,255,255"
            ' Order matters: the Nothing test must come first, since calling Trim on Nothing would
            ' throw NullReferenceException. Trim also turns an all-space value such as "   " into
            ' "", so that is repaired too.
            If m_cChartBackColor1.Trim = "" Then m_cChartBackColor1 = "255,255,255"
            Return m_cChartBackColor1
        End Get
        Set(ByVal Value As String)
            m_cChartBackColor1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Same repair as cChartBackColor1. The fallback here is "255,255,255", while InitChartOptions
    ''' starts this field at "LightSteelBlue", so the field may hold either an "R,G,B" triple or a
    ''' color name.
    ''' </summary>
    Public Property cChartBackColor2() As String
        Get
            If m_cChartBackColor2 Is Nothing = True Then m_cChartBackColor2 = "255,255,255"
            ' Same two-step repair; a stored "LightSteelBlue" passes both tests and is returned
            ' unchanged.
            If m_cChartBackColor2.Trim = "" Then m_cChartBackColor2 = "255,255,255"
            Return m_cChartBackColor2
        End Get
        Set(ByVal Value As String)
            m_cChartBackColor2 = Value
        End Set
    End Property

    Public Property cChartShowChartTitles() As Boolean
        Get
            Return m_cChartShowChartTitles
        End Get
        Set(ByVal Value As Boolean)
            m_cChartShowChartTitles = Value
        End Set
    End Property
    Public Property cChartChartTitleText1() As String
        Get
            Return m_cChartChartTitleText1
        End Get
        Set(ByVal Value As String)
            m_cChartChartTitleText1 = Value
        End Set
    End Property
    Public Property cChartChartTitleFontSize1() As Integer
        Get
            Return m_cChartChartTitleFontSize1
        End Get
        Set(ByVal Value As Integer)
            m_cChartChartTitleFontSize1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Same repair, with a fallback of "0,0,0". Only the two chart title colors and the two back
    ''' colors have this repair; the axis and view title colors return the field unchanged, Nothing
    ''' included.
    ''' </summary>
    Public Property cChartChartTitleColor1() As String
        Get
            If m_cChartChartTitleColor1 Is Nothing = True Then m_cChartChartTitleColor1 = "0,0,0"
            ' The "SteelBlue" set by InitChartOptions passes both tests and is returned unchanged.
            If m_cChartChartTitleColor1.Trim = "" Then m_cChartChartTitleColor1 = "0,0,0"
            Return m_cChartChartTitleColor1
        End Get
        Set(ByVal Value As String)
            m_cChartChartTitleColor1 = Value
        End Set
    End Property
    Public Property cChartChartTitleText2() As String
        Get
            Return m_cChartChartTitleText2
        End Get
        Set(ByVal Value As String)
            m_cChartChartTitleText2 = Value
        End Set
    End Property
    Public Property cChartChartTitleFontSize2() As Integer
        Get
            Return m_cChartChartTitleFontSize2
        End Get
        Set(ByVal Value As Integer)
            m_cChartChartTitleFontSize2 = Value
        End Set
    End Property
    Public Property cChartChartTitleColor2() As String
        Get
            If m_cChartChartTitleColor2 Is Nothing = True Then m_cChartChartTitleColor2 = "0,0,0"
            ' Same repair; the "DimGray" from InitChartOptions passes unchanged.
            If m_cChartChartTitleColor2.Trim = "" Then m_cChartChartTitleColor2 = "0,0,0"
            Return m_cChartChartTitleColor2
        End Get
        Set(ByVal Value As String)
            m_cChartChartTitleColor2 = Value
        End Set
    End Property

    Public Property cChartXAxisLabelVisible() As Boolean
        Get
            Return m_cChartXAxisLabelVisible
        End Get
        Set(ByVal Value As Boolean)
            m_cChartXAxisLabelVisible = Value
        End Set
    End Property
    Public Property cChartXAxisReverse() As Boolean
        Get
            Return m_cChartXAxisReverse
        End Get
        Set(ByVal Value As Boolean)
            m_cChartXAxisReverse = Value
        End Set
    End Property
    Public Property cChartXAxisStaggered() As Boolean
        Get
            Return m_cChartXAxisStaggered
        End Get
        Set(ByVal Value As Boolean)
            m_cChartXAxisStaggered = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored unchecked; -30 by default on both axes and on load.
    ''' </summary>
    Public Property cChartXAxisAngle() As Integer
        Get
            Return m_cChartXAxisAngle
        End Get
        Set(ByVal Value As Integer)
            m_cChartXAxisAngle = Value
        End Set
    End Property
    Public Property cChartXAxisNumericFormat() As String
        Get
            Return m_cChartXAxisNumericFormat
        End Get
        Set(ByVal Value As String)
            m_cChartXAxisNumericFormat = Value
        End Set
    End Property
    Public Property cChartXAxisNumericPrecision() As Integer
        Get
            Return m_cChartXAxisNumericPrecision
        End Get
        Set(ByVal Value As Integer)
            m_cChartXAxisNumericPrecision = Value
        End Set
    End Property
    Public Property cChartXAxisDateFormat() As String
        Get
            Return m_cChartXAxisDateFormat
        End Get
        Set(ByVal Value As String)
            m_cChartXAxisDateFormat = Value
        End Set
    End Property
    Public Property cChartXAxisRangeAuto() As Boolean
        Get
            Return m_cChartXAxisRangeAuto
        End Get
        Set(ByVal Value As Boolean)
            m_cChartXAxisRangeAuto = Value
        End Set
    End Property
    Public Property cChartXAxisRangeMinValue() As Decimal
        Get
            Return m_cChartXAxisRangeMinValue
        End Get
        Set(ByVal Value As Decimal)
            m_cChartXAxisRangeMinValue = Value
        End Set
    End Property
    Public Property cChartXAxisRangeMaxValue() As Decimal
        Get
            Return m_cChartXAxisRangeMaxValue
        End Get
        Set(ByVal Value As Decimal)
            m_cChartXAxisRangeMaxValue = Value
        End Set
    End Property
    Public Property cChartXAxisTitleText() As String
        Get
            Return m_cChartXAxisTitleText
        End Get
        Set(ByVal Value As String)
            m_cChartXAxisTitleText = Value
        End Set
    End Property
    Public Property cChartXAxisTitleSize() As Integer
        Get
            Return m_cChartXAxisTitleSize
        End Get
        Set(ByVal Value As Integer)
            m_cChartXAxisTitleSize = Value
        End Set
    End Property
    Public Property cChartXAxisTitleColor() As String
        Get
            Return m_cChartXAxisTitleColor
        End Get
        Set(ByVal Value As String)
            m_cChartXAxisTitleColor = Value
        End Set
    End Property

    Public Property cChartYAxisLabelVisible() As Boolean
        Get
            Return m_cChartYAxisLabelVisible
        End Get
        Set(ByVal Value As Boolean)
            m_cChartYAxisLabelVisible = Value
        End Set
    End Property
    Public Property cChartYAxisReverse() As Boolean
        Get
            Return m_cChartYAxisReverse
        End Get
        Set(ByVal Value As Boolean)
            m_cChartYAxisReverse = Value
        End Set
    End Property
    Public Property cChartYAxisStaggered() As Boolean
        Get
            Return m_cChartYAxisStaggered
        End Get
        Set(ByVal Value As Boolean)
            m_cChartYAxisStaggered = Value
        End Set
    End Property
    Public Property cChartYAxisAngle() As Integer
        Get
            Return m_cChartYAxisAngle
        End Get
        Set(ByVal Value As Integer)
            m_cChartYAxisAngle = Value
        End Set
    End Property
    Public Property cChartYAxisNumericFormat() As String
        Get
            Return m_cChartYAxisNumericFormat
        End Get
        Set(ByVal Value As String)
            m_cChartYAxisNumericFormat = Value
        End Set
    End Property
    Public Property cChartYAxisNumericPrecision() As Integer
        Get
            Return m_cChartYAxisNumericPrecision
        End Get
        Set(ByVal Value As Integer)
            m_cChartYAxisNumericPrecision = Value
        End Set
    End Property
    Public Property cChartYAxisDateFormat() As String
        Get
            Return m_cChartYAxisDateFormat
        End Get
        Set(ByVal Value As String)
            m_cChartYAxisDateFormat = Value
        End Set
    End Property
    Public Property cChartYAxisRangeAuto() As Boolean
        Get
            Return m_cChartYAxisRangeAuto
        End Get
        Set(ByVal Value As Boolean)
            m_cChartYAxisRangeAuto = Value
        End Set
    End Property
    Public Property cChartYAxisRangeMinValue() As Decimal
        Get
            Return m_cChartYAxisRangeMinValue
        End Get
        Set(ByVal Value As Decimal)
            m_cChartYAxisRangeMinValue = Value
        End Set
    End Property
    Public Property cChartYAxisRangeMaxValue() As Decimal
        Get
            Return m_cChartYAxisRangeMaxValue
        End Get
        Set(ByVal Value As Decimal)
            m_cChartYAxisRangeMaxValue = Value
        End Set
    End Property
    Public Property cChartYAxisTitleText() As String
        Get
            Return m_cChartYAxisTitleText
        End Get
        Set(ByVal Value As String)
            m_cChartYAxisTitleText = Value
        End Set
    End Property
    Public Property cChartYAxisTitleSize() As Integer
        Get
            Return m_cChartYAxisTitleSize
        End Get
        Set(ByVal Value As Integer)
            m_cChartYAxisTitleSize = Value
        End Set
    End Property
    Public Property cChartYAxisTitleColor() As String
        Get
            Return m_cChartYAxisTitleColor
        End Get
        Set(ByVal Value As String)
            m_cChartYAxisTitleColor = Value
        End Set
    End Property
    Public Property cChartCustomYAxisLabels() As CustomAxisLabels
        Get
            Return m_cChartCustomYAxisLabels
        End Get
        Set(ByVal Value As CustomAxisLabels)
            ' Accepts Nothing; CopyViewSettings then passes Nothing on to the target.
            m_cChartCustomYAxisLabels = Value
        End Set
    End Property

    Public Property cChartHeight() As Integer
        Get
            Return m_cChartHeight
        End Get
        Set(ByVal Value As Integer)
            m_cChartHeight = Value
        End Set
    End Property
    Public Property cChartHeightPercent() As Decimal
        Get
            Return m_cChartHeightPercent
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal, so a value like 0.35 is kept exactly rather than as a binary fraction.
            m_cChartHeightPercent = Value
        End Set
    End Property
    Public Property cChartLockChart() As Boolean
        Get
            Return m_cChartLockChart
        End Get
        Set(ByVal Value As Boolean)
            m_cChartLockChart = Value
        End Set
    End Property

    ''' <summary>
    ''' MemoryStream.ToArray returns every byte written, independent of Position, so a stream the
    ''' caller has already read to the end still encodes in full.
    ''' </summary>
    Private Function GetBase64FromMemoryStream(ByVal ms As System.IO.MemoryStream) As String
        ' Convert MS to base64 string.
        Dim s As String = Nothing
        Dim bytArray() As Byte

        ' Returning "" instead of Nothing keeps the Base64 fields non-Nothing after a stream
        ' setter runs with Nothing.
        If ms Is Nothing = True Then Return ""

        bytArray = ms.ToArray
        ' Four characters per three bytes, padded with "=" to a multiple of four: a 10-byte stream
        ' becomes 16 characters ending in "==".
        s = System.Convert.ToBase64String(bytArray)

        Return s
    End Function

    ''' <summary>
    ''' Nothing is treated as an empty string. A string that is not valid Base64 makes
    ''' Convert.FromBase64String throw FormatException, which reaches the caller of the stream
    ''' properties. The returned stream wraps the decoded array and cannot grow, so writing past its
    ''' length throws NotSupportedException.
    ''' </summary>
    Private Function GetMemoryStreamFromBase64(ByVal Base64String As String) As System.IO.MemoryStream
        Dim TmpMS As System.IO.MemoryStream = Nothing, BytArray As Byte()

        If Base64String Is Nothing = True Then Base64String = ""

        ' Converrt Base64 string to byte array and create a memorystream.
        BytArray = System.Convert.FromBase64String(Base64String)
        ' Created over the decoded array without a publicly visible buffer, so GetBuffer on the
        ' returned stream throws UnauthorizedAccessException; ToArray still works.
        TmpMS = New System.IO.MemoryStream(BytArray)

        Return TmpMS
    End Function

    Public Property ShowViewTitles() As Boolean
        Get
            Return Me.m_ShowViewTitles
        End Get
        Set(ByVal Value As Boolean)
            Me.m_ShowViewTitles = Value
        End Set
    End Property

    Public Property ViewTitleText1() As String
        Get
            Return Me.m_ViewTitleText1
        End Get
        Set(ByVal Value As String)
            Me.m_ViewTitleText1 = Value
        End Set
    End Property

    Public Property ViewTitleFontSize1() As Integer
        Get
            Return Me.m_ViewTitleFontSize1
        End Get
        Set(ByVal Value As Integer)
            Me.m_ViewTitleFontSize1 = Value
        End Set
    End Property

    Public Property ViewTitleColor1() As String
        Get
            Return Me.m_ViewTitleColor1
        End Get
        Set(ByVal Value As String)
            Me.m_ViewTitleColor1 = Value
        End Set
    End Property

    Public Property ViewTitleText2() As String
        Get
            Return Me.m_ViewTitleText2
        End Get
        Set(ByVal Value As String)
            Me.m_ViewTitleText2 = Value
        End Set
    End Property

    Public Property ViewTitleFontSize2() As Integer
        Get
            Return Me.m_ViewTitleFontSize2
        End Get
        Set(ByVal Value As Integer)
            Me.m_ViewTitleFontSize2 = Value
        End Set
    End Property


    Public Property ViewTitleColor2() As String
        Get
            Return Me.m_ViewTitleColor2
        End Get
        Set(ByVal Value As String)
            Me.m_ViewTitleColor2 = Value
        End Set
    End Property


    ''' <summary>
    ''' 70 for new views and 0 when loaded without the key; CopyViewSettings copies it through this
    ''' setter.
    ''' </summary>
    Public Property ViewTitleHeight() As Integer
        Get
            Return Me.m_ViewTitleHeight
        End Get
        Set(ByVal Value As Integer)
            Me.m_ViewTitleHeight = Value
        End Set
    End Property

    Public Property AllowCrossGroupVariation() As Boolean
        Get
            Return Me.m_AllowCrossGroupVariation
        End Get
        Set(ByVal Value As Boolean)
            Me.m_AllowCrossGroupVariation = Value
        End Set
    End Property

    Public Property UseWhitePrintView() As Boolean
        Get
            Return Me.m_UseWhitePrintView
        End Get
        Set(ByVal Value As Boolean)
            Me.m_UseWhitePrintView = Value
        End Set
    End Property

    Public Property HorizontalScrolling() As HorizontalScrollingOptions
        Get
            Return Me.m_HorizontalScrolling
        End Get
        Set(ByVal Value As HorizontalScrollingOptions)
            Me.m_HorizontalScrolling = Value
        End Set
    End Property

    Public Property CustomFieldSortOn() As String
        Get
            Return Me.m_CustomFieldSortOn
        End Get
        Set(ByVal Value As String)
            Me.m_CustomFieldSortOn = Value
        End Set
    End Property

    Public Property CustomFieldSortDirection() As String
        Get
            Return Me.m_CustomFieldSortDirection
        End Get
        Set(ByVal Value As String)
            Me.m_CustomFieldSortDirection = Value
        End Set
    End Property
    Public Property HideChart() As Boolean
        Get
            Return Me.m_HideChart
        End Get
        Set(ByVal Value As Boolean)
            Me.m_HideChart = Value
        End Set
    End Property

    Public Property HideEmptyRows() As Boolean
        Get
            ' CopyViewSettings bypasses this property and writes the field; both paths store the
            ' same value, since the setter adds nothing.
            Return Me.m_HideEmptyRows
        End Get
        Set(ByVal Value As Boolean)
            Me.m_HideEmptyRows = Value
        End Set
    End Property

    ''' <summary>
    ''' CopyViewSettings writes the KPI fields directly, which gives the same result as these
    ''' setters because they only store the value.
    ''' </summary>
    Public Property KPIPercLessThan() As Integer
        Get
            Return m_KPIPercLessThan
        End Get
        Set(ByVal value As Integer)
            m_KPIPercLessThan = value
        End Set
    End Property


    Public Property KPIPercBetweenMin() As Integer
        Get
            Return m_KPIPercBetweenMin
        End Get
        Set(ByVal value As Integer)
            m_KPIPercBetweenMin = value
        End Set
    End Property

    Public Property KPIPercBetweenMax() As Integer
        Get
            Return m_KPIPercBetweenMax
        End Get
        Set(ByVal value As Integer)
            m_KPIPercBetweenMax = value
        End Set
    End Property


    Public Property KPIPercGreaterThan() As Integer
        Get
            Return m_KPIPercGreaterThan
        End Get
        Set(ByVal value As Integer)
            m_KPIPercGreaterThan = value
        End Set
    End Property

#End Region
End Class

End Namespace
