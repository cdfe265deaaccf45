Imports QueryDesigner.Documents
Imports PBLib.ELDENIA.PerformanceBooks.Reports
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.Controls
Imports CyroVia

''' <summary>
''' QuadrantObject shows one report object as a chart, a data grid or learn-more text. It keeps the
''' unfiltered XML of the last load and rebuilds m_ObjectData from it on every filter change, so
''' changing the drop-down or page filter needs no data fetch; only the book filter profile is read
''' again. Layout actions are raised as events carrying m_PageQuadrant, and the host acts on them.
''' </summary>
Public Class QuadrantObject

#Region "Events and Enums"
    ''' <summary>
    ''' This enum describes the chart type to redraw chart as
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ChartTypes
        ''' <summary>
        ''' Pie is the default in both constructors. Bar and Line share RedrawBarOrLine. LineBar
        ''' draws a bar series for YAxis and a line series for YAxisOverlay, so it renders only when
        ''' YAxisOverlay is set.
        ''' </summary>
        Pie
        Line
        Bar
        LineBar
    End Enum

    ''' <summary>
    ''' Event for the configure events click
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ConfigureEvents(ByVal PageQuadrant As PageQuadrants)

    ''' <summary>
    ''' Event for the double click which configures the chart
    ''' </summary>
    ''' <remarks></remarks>
    Public Event DblClick(ByVal PageQuadrant As PageQuadrants)

    ''' <summary>
    ''' Event for when object needs to be deleted
    ''' </summary>
    ''' <remarks></remarks>
    Public Event DeleteQuadrant(ByVal PageQuadrant As PageQuadrants)

    ''' <summary>
    ''' Event for when object needs to be moved
    ''' </summary>
    ''' <remarks></remarks>
    Public Event MoveQuadrant(ByVal PageQuadrant As PageQuadrants, ByVal Direction As String)

    ''' <summary>
    ''' This enum holds the page quadrants.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum PageQuadrants
        ''' <summary>
        ''' Positions in a two by two page layout. lblDragDrop_Click relies on these meanings to
        ''' hide the move directions that would leave the layout, so a new member needs a matching
        ''' case there.
        ''' </summary>
        TopLeft
        BottomLeft
        TopRight
        BottomRight
    End Enum

    ''' <summary>
    ''' Views enumeration.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ViewTypes
        ''' <summary>
        ''' Each view shows exactly one of RuntimeChart, Grid and TextBox; see InitControlLayout.
        ''' </summary>
        Chart
        dataGrid
        learnMore
    End Enum
#End Region

#Region "Declares"

    'views and types
    Dim m_View As ViewTypes
    Dim m_ChartType As ChartTypes
    Dim m_Quadrant As quadrant
    'data
    Dim m_ObjectData As Data.DataTable
    ''' <summary>
    ''' Unfiltered data XML and schema text from the last load. Every refilter starts from these two
    ''' strings. Writing filtered XML into them would make filters accumulate across selections.
    ''' </summary>
    Dim m_OrigObjectDataXML As String
    Dim m_OrigObjectDataXSD As String

    ''' <summary>
    ''' True while LoadAsync runs. RefreshChartOnFilterEvent returns at once while it is set, so
    ''' selection changes made during the load do not refilter half-loaded data.
    ''' </summary>
    Dim m_IsLoading As Boolean

    'the chart x and y fields
    Dim m_XAxis As String
    Dim m_YAxis As String
    Dim m_YAxisOverlay As String
    Dim m_GroupBy As String
    'page quadrant
    Dim m_PageQuadrant As PageQuadrants
    'dropdown list items
    Dim m_DropDownListFieldName As String = ""
    ''' <summary>
    ''' The URL and query id come from the drop-down wizard. The physical XML and XSD paths below
    ''' are derived in LoadAsync from m_Quadrant.title.QueryId.
    ''' </summary>
    Dim m_DropDownListDataURL As String = ""
    Dim m_DropDownListDataPhysical As String = ""
    Dim m_DropDownListDataXSD As String = ""
    Dim m_DropDownListQueryId As Integer = 0
    ''' <summary>
    ''' Rows of the drop-down query; only the first column fills ChartFilterList. Set in bw_DoWork
    ''' only when the drop-down dataset holds exactly one table.
    ''' </summary>
    Dim m_DropDownObjectData As Data.DataTable
    ''' <summary>
    ''' Value applied as the drop-down filter during a load, and the item
    ''' SetDefaultDropDownListValue selects afterwards. An empty string means no load-time drop-down
    ''' filter, and the first list item is selected.
    ''' </summary>
    Dim m_DropDownListDefaultValue As String = ""
    Dim m_WebProviderBase As String = ""
    ''' <summary>
    ''' The page-level filter applies only when this field is among the chart's event consumers.
    ''' Otherwise its value is ignored for filtering, the title and the combo text.
    ''' </summary>
    Dim m_PageLevelFilterField As String
    Dim m_PageLevelFilterValue As String

    'web services
    Dim m_WebServiceURL As String
    Dim m_WebServerBase As String
    Dim m_AppSeparator As String

    Dim m_CurUserId As Integer

    Dim m_CurrentReportName As String
    ''' <summary>
    ''' Book filter profile id. Only values above zero trigger a GetProfileById call and a filter.
    ''' The parameterless constructor sets -1 and the other leaves 0, and both mean no profile.
    ''' </summary>
    Dim m_CurrentBookFilterProfile As Integer

    'performance book data
    Dim m_PerformanceBookDataPhysical As String = ""
    ''' <summary>
    ''' These data paths are derived in LoadAsync from the main query path. An empty physical path
    ''' makes bw_DoWork skip the data call.
    ''' </summary>
    Dim m_PerformanceBookDataXSD As String = ""
    'the last load log
    Dim m_LastLoadLog As String = ""

    'bluesky home folders
    Dim m_BlueSkyHome As String
    ''' <summary>
    ''' Both home paths end with a backslash after LoadAsync or the Properties menu item, because
    ''' the path mapping joins them with "Queries\" and "DataSets\".
    ''' </summary>
    Dim m_PerformanceBookHome As String

#End Region

#Region "Properties"


#Region "Design Overidables"

    ''' <summary>
    ''' Chart control for designing and runtime charts.
    ''' </summary>
    ''' <value>DevExpress.Charts.ChartControl</value>
    ''' <remarks></remarks>
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.Description("DevExpress Chart")> _
    <System.ComponentModel.Category("Attributes")> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    Public Property ChartControl() As DevExpress.XtraCharts.ChartControl
        Get
            Return Me.RuntimeChart
        End Get
        Set(ByVal value As DevExpress.XtraCharts.ChartControl)
            Me.RuntimeChart = value
        End Set
    End Property
    ''' <summary>
    ''' TextBox holds learn more data text.
    ''' </summary>
    ''' <value>System.Windows.Forms.TextBox</value>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("TextBox Control")> _
    <System.ComponentModel.Category("Attributes")> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    Public Property TextBoxControl() As System.Windows.Forms.TextBox
        Get
            Return Me.TextBox
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            Me.TextBox = value
        End Set
    End Property

    ''' <summary>
    ''' Data Grid in design mode control.
    ''' </summary>
    ''' <value>System.Windows.Forms.DataGridView</value>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Attributes")> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    <System.ComponentModel.Description("Data Grid Control")> _
    Public Property DataGridControl() As System.Windows.Forms.DataGridView

        Get
            Return Me.Grid
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridView)
            Me.Grid = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The current user
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property CurrentUserId() As Integer
        Get
            Return m_CurUserId
        End Get
        Set(ByVal value As Integer)
            m_CurUserId = value
        End Set
    End Property

    ''' <summary>
    ''' The quadrant definition
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property Quadrant() As quadrant
        Get
            Return m_Quadrant
        End Get
        Set(ByVal value As quadrant)
            m_Quadrant = value
        End Set
    End Property

    ''' <summary>
    ''' The location on the page of this object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property PageQuadrant() As PageQuadrants
        Get
            Return m_PageQuadrant
        End Get
        Set(ByVal value As PageQuadrants)
            m_PageQuadrant = value
        End Set
    End Property

    ''' <summary>
    ''' The dataset of the object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property ObjectData() As Data.DataTable
        Get
            Return m_ObjectData
        End Get
        Set(ByVal value As Data.DataTable)
            m_ObjectData = value
        End Set
    End Property
    ''' <summary>
    ''' The dataset XML of the object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property OrigObjectDataXML() As String
        Get
            Return m_OrigObjectDataXML
        End Get
        Set(ByVal value As String)
            m_OrigObjectDataXML = value
        End Set
    End Property
    ''' <summary>
    ''' The dataset XSD of the object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property OrigObjectDataXSD() As String
        Get
            Return m_OrigObjectDataXSD
        End Get
        Set(ByVal value As String)
            m_OrigObjectDataXSD = value
        End Set
    End Property

    ''' <summary>
    ''' The chart type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property ChartType() As ChartTypes
        Get
            Return m_ChartType
        End Get
        Set(ByVal value As ChartTypes)
            m_ChartType = value
            ' ChartType, XAxis, YAxis, YAxisOverlay and GroupBy each redraw at once, so setting
            ' them in a row redraws several times. With m_ObjectData Nothing, each redraw only
            ' hides the error panel.
            RedrawChart()
        End Set
    End Property

    ''' <summary>
    ''' The x axis data field
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property XAxis() As String
        Get
            Return m_XAxis
        End Get
        Set(ByVal value As String)
            m_XAxis = value
            RedrawChart()
        End Set
    End Property

    ''' <summary>
    ''' The y axis data field
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property YAxis() As String
        Get
            Return m_YAxis
        End Get
        Set(ByVal value As String)
            m_YAxis = value
            RedrawChart()
        End Set
    End Property

    ''' <summary>
    ''' The y axis overlay data field
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property YAxisOverlay() As String
        Get
            Return m_YAxisOverlay
        End Get
        Set(ByVal value As String)
            m_YAxisOverlay = value
            RedrawChart()
        End Set
    End Property

    ''' <summary>
    ''' The group by data field
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property GroupBy() As String
        Get
            Return m_GroupBy
        End Get
        Set(ByVal value As String)
            m_GroupBy = value
            RedrawChart()
        End Set
    End Property

    ''' <summary>
    ''' Current web service url
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property WebServiceURL() As String
        Get
            Return m_WebServiceURL
        End Get
        Set(ByVal value As String)
            m_WebServiceURL = value
        End Set
    End Property
    ''' <summary>
    ''' The web server base url
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property WebServerBase() As String
        Get
            Return m_WebServerBase
        End Get
        Set(ByVal value As String)
            m_WebServerBase = value
        End Set
    End Property
    ''' <summary>
    ''' The application separator string obtained on application startup
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property AppSeparator() As String
        Get
            Return m_AppSeparator
        End Get
        Set(ByVal value As String)
            m_AppSeparator = value
        End Set
    End Property

    ''' <summary>
    ''' the drop down list field name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property DropDownListFieldName() As String
        Get
            Return m_DropDownListFieldName
        End Get
        Set(ByVal value As String)
            m_DropDownListFieldName = value
        End Set
    End Property


    ''' <summary>
    ''' the drop down list data url
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property DropDownListDataURL() As String
        Get
            Return m_DropDownListDataURL
        End Get
        Set(ByVal value As String)
            m_DropDownListDataURL = value
        End Set
    End Property
    ''' <summary>
    ''' the drop down list data Query Id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property DropDownListQueryId() As Integer
        Get
            Return m_DropDownListQueryId
        End Get
        Set(ByVal value As Integer)
            m_DropDownListQueryId = value
        End Set
    End Property
    ''' <summary>
    ''' the drop down list data physical
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property DropDownListDataPhysical() As String
        Get
            Return m_DropDownListDataPhysical
        End Get
        Set(ByVal value As String)
            m_DropDownListDataPhysical = value
        End Set
    End Property
    ''' <summary>
    ''' the drop down list data XSD Physical location
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property DropDownListDataXSD() As String
        Get
            Return m_DropDownListDataXSD
        End Get
        Set(ByVal value As String)
            m_DropDownListDataXSD = value
        End Set
    End Property
    ''' <summary>
    ''' The drop down list default value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property DropDownListDefaultValue() As String
        Get
            Return m_DropDownListDefaultValue
        End Get
        Set(ByVal value As String)
            m_DropDownListDefaultValue = value
        End Set
    End Property

    ''' <summary>
    ''' Page level filter field
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property PageLevelFilterField() As String
        Get
            Return m_PageLevelFilterField
        End Get
        Set(ByVal value As String)
            m_PageLevelFilterField = value
        End Set
    End Property

    ''' <summary>
    ''' Page level filter value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property PageLevelFilterValue() As String
        Get
            Return m_PageLevelFilterValue
        End Get
        Set(ByVal value As String)
            m_PageLevelFilterValue = value
        End Set
    End Property

    ''' <summary>
    ''' Returns this object's performance book data physical location
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property PerformanceBookDataPhysical() As String
        Get
            Return m_PerformanceBookDataPhysical
        End Get
        Set(ByVal value As String)
            m_PerformanceBookDataPhysical = value
        End Set
    End Property
    ''' <summary>
    ''' Returns this object's performance book data xsd physical location
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property PerformanceBookDataXSD() As String
        Get
            Return m_PerformanceBookDataXSD
        End Get
        Set(ByVal value As String)
            m_PerformanceBookDataXSD = value
        End Set
    End Property

    ''' <summary>
    ''' Blue sky home directory
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property BlueSkyHome() As String
        Get
            Return m_BlueSkyHome
        End Get
        Set(ByVal value As String)
            m_BlueSkyHome = value
        End Set
    End Property

    ''' <summary>
    ''' PerformanceBook home directory
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property PerformanceBookHome() As String
        Get
            Return m_PerformanceBookHome
        End Get
        Set(ByVal value As String)
            m_PerformanceBookHome = value
        End Set
    End Property

    ''' <summary>
    ''' Returns this object's consumers
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property Consumers() As consumers
        Get
            ' Reads through m_Quadrant.chart.events. The constructors create these objects, but a
            ' quadrant assigned through the Quadrant property gets no such defaults. Its chart and
            ' events must therefore be set before this property or any filter code runs.
            Return m_Quadrant.chart.events.consumers
        End Get
        Set(ByVal value As consumers)
            m_Quadrant.chart.events.consumers = value
        End Set
    End Property

    ''' <summary>
    ''' Returns this object's producers
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property Producers() As producers
        Get
            Return m_Quadrant.chart.events.producers
        End Get
        Set(ByVal value As producers)
            m_Quadrant.chart.events.producers = value
        End Set
    End Property

    ''' <summary>
    ''' The current report name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property CurrentReportName() As String
        Get
            Return m_CurrentReportName
        End Get
        Set(ByVal value As String)
            m_CurrentReportName = value
            ' Repaints the filter combo, so its display text is recomputed; that text leaves out a
            ' page filter value equal to the report name.
            ChartFilterList.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Returns the current view
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property View() As ViewTypes
        Get
            Return m_View
        End Get
        Set(ByVal value As ViewTypes)
            m_View = value
            ' Setting View lays out the controls at once, the same as ChangeView.
            InitControlLayout()
        End Set
    End Property

    ''' <summary>
    ''' The current BookFilterProfile Id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property CurrentBookFilterProfile() As Integer
        Get
            Return m_CurrentBookFilterProfile
        End Get
        Set(ByVal value As Integer)
            m_CurrentBookFilterProfile = value
        End Set
    End Property

    ''' <summary>
    ''' A useful load log
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property LastLoadLog() As String
        Get
            Return m_LastLoadLog
        End Get
        Set(ByVal value As String)
            m_LastLoadLog = value
        End Set
    End Property

#End Region

#Region "SUBS and FUNCTIONS"


    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_View = ViewTypes.Chart
        ' chart, events, consumers and producers are created when missing, because the consumer
        ' loops and the Consumers and Producers properties dereference them without checks.
        m_Quadrant = New quadrant
        m_XAxis = ""
        m_YAxis = ""
        m_YAxisOverlay = ""
        m_GroupBy = ""
        m_ChartType = ChartTypes.Pie
        ' -1 means no book filter profile; so does any value up to zero.
        m_CurrentBookFilterProfile = -1
        m_WebServiceURL = ""
        m_WebServerBase = ""
        m_AppSeparator = ""
        m_IsLoading = False
        m_PageLevelFilterField = ""
        m_PageLevelFilterValue = ""

        'clear the filter list
        ChartFilterList.Properties.Items.Clear()

        'positions?
        If m_Quadrant.chart Is Nothing Then
            m_Quadrant.chart = New chart
        End If
        'event configuration
        If m_Quadrant.chart.events Is Nothing Then
            m_Quadrant.chart.events = New events
        End If
        If m_Quadrant.chart.events.consumers Is Nothing Then
            m_Quadrant.chart.events.consumers = New consumers
        End If
        If m_Quadrant.chart.events.producers Is Nothing Then
            m_Quadrant.chart.events.producers = New producers
        End If

    End Sub

    ''' <summary>
    ''' Constructor with app parameters
    ''' </summary>
    ''' <remarks>For creating quadrant objects in runtime mode.</remarks>
    Public Sub New(ByVal WebServiceURL As String, ByVal WebServerBase As String, ByVal WebProviderBase As String, ByVal AppSeparator As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_View = ViewTypes.Chart
        ' WebProviderBase is stored only through this constructor and is prefixed to the drop-down
        ' URL kept in the title. Clone passes it on through this constructor.
        m_Quadrant = New quadrant
        m_XAxis = ""
        m_YAxis = ""
        m_YAxisOverlay = ""
        m_GroupBy = ""
        m_ChartType = ChartTypes.Pie
        m_WebServiceURL = WebServiceURL
        m_WebServerBase = WebServerBase
        m_AppSeparator = AppSeparator
        m_WebProviderBase = WebProviderBase
        m_PageLevelFilterField = ""
        m_PageLevelFilterValue = ""

        'clear the filter list
        ChartFilterList.Properties.Items.Clear()

        'positions?
        If m_Quadrant.chart Is Nothing Then
            m_Quadrant.chart = New chart
        End If
        'event configuration
        If m_Quadrant.chart.events Is Nothing Then
            m_Quadrant.chart.events = New events
        End If
        If m_Quadrant.chart.events.consumers Is Nothing Then
            m_Quadrant.chart.events.consumers = New consumers
        End If
        If m_Quadrant.chart.events.producers Is Nothing Then
            m_Quadrant.chart.events.producers = New producers
        End If

    End Sub

    ''' <summary>
    ''' Setup the defaults
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub QuadrantObject_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any code that was previously placed in sub New should be placed in this Load event. 
        ' This will ensure that it executes at design and runtime.

        InitControlLayout()

    End Sub

    ''' <summary>
    ''' Change the view and lay out the controls for it.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ChangeView(ByVal View As ViewTypes)
        m_View = View
        InitControlLayout()
    End Sub


    ''' <summary>
    ''' Position the controls and change the layout for each view type
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitControlLayout()

        ' Only one of the three content controls is visible and docked Fill; the other two are
        ' undocked and hidden. The Fill control takes the area left by pnlTop and pnlRight, which
        ' are docked Top and Right in the designer.
        Select Case m_View
            Case ViewTypes.Chart
                'chart view 
                'set the visibility and dock style of the grid 
                Grid.Dock = DockStyle.None
                Grid.Visible = False
                'set the visibility and dock style of the textbox 
                TextBox.Dock = DockStyle.None
                TextBox.Visible = False
                'set the visibility and dock style of the chart 
                RuntimeChart.Visible = True
                RuntimeChart.Dock = DockStyle.Fill

            Case ViewTypes.dataGrid
                'data grid view
                'hide the textbox
                TextBox.Dock = DockStyle.None
                TextBox.Visible = False
                'chart visibility is false/not docked
                RuntimeChart.Visible = False
                RuntimeChart.Dock = DockStyle.None
                'show and dock the grid
                Grid.Dock = DockStyle.Fill
                Grid.Visible = True

            Case ViewTypes.learnMore
                'hide the grid and textbox
                'learn more
                Grid.Dock = DockStyle.None
                Grid.Visible = False
                'chart visibility is false/not docked
                RuntimeChart.Visible = False
                RuntimeChart.Dock = DockStyle.None
                'now re-dock the text box
                TextBox.Dock = DockStyle.Fill
                TextBox.Visible = True
        End Select

    End Sub


    ''' <summary>
    ''' Learn more view
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnLearnMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLearnMore.Click
        'learn more
        m_View = ViewTypes.learnMore
        InitControlLayout()
    End Sub

    ''' <summary>
    ''' Data grid view
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDataGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataGrid.Click
        'data grid view
        m_View = ViewTypes.dataGrid
        InitControlLayout()

    End Sub


    ''' <summary>
    ''' Chart view
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChart.Click
        'chart view 
        m_View = ViewTypes.Chart
        InitControlLayout()

    End Sub

    ''' <summary>
    ''' Perform the zoom click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoom.Click

        ' The zoom window gets a separate QuadrantObject built by Clone and docked to fill it. It
        ' shares m_ObjectData with this instance, so both grids show the same DataTable.
        Dim zm As New PerformanceBookQuadrantZoom
        Dim newQuad As QuadrantObject
        newQuad = Clone()

        newQuad.Dock = DockStyle.Fill
        zm.SetControl(newQuad)
        zm.Show()
    End Sub

    Private Sub btnConfigureEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigureEvents.Click
        RaiseEvent ConfigureEvents(m_PageQuadrant)
    End Sub

    ''' <summary>
    ''' Perform a double click on the chart
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RuntimeChart_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RuntimeChart.DoubleClick
        ' Chart, grid, text box and the Configuration Wizard menu item all raise DblClick, and the
        ' host decides how to configure the object.
        RaiseEvent DblClick(m_PageQuadrant)

    End Sub

    ''' <summary>
    ''' Perform a double click on the grid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Grid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.DoubleClick
        RaiseEvent DblClick(m_PageQuadrant)

    End Sub

    ''' <summary>
    ''' Perform a double click on the textbox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.DoubleClick
        RaiseEvent DblClick(m_PageQuadrant)

    End Sub

    ''' <summary>
    ''' Readjust anytime the quadrant changes size.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub QuadrantObject_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        'move the dropdowns if necessary
        btnClearList.Top = 0
        ' Keeps the clear button and the filter configuration button at the top of PanelControl1
        ' when the control is resized.
        btnConfigDropDown.Top = 0

    End Sub

    ''' <summary>
    ''' Clear the filter list.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClearList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearList.Click

        'object defaults
        Dim QTD As QuadrantTitleDefaults
        Dim strTitle As String = ""
        Dim blnFound As Boolean = False
        Dim column As consumerscolumn

        'clear format object defaults for this field

        QTD = Nothing

        Try
            'loop through formatting object defaults (quadrant title defaults) 
            'seeing if there is a match with this object
            If Not m_Quadrant.title.defaultsCollection Is Nothing Then
                If m_Quadrant.title.defaultsCollection.Count > 0 Then
                    ' After the loop, QTD holds the match only when blnFound is set. The removal
                    ' happens after the loop because removing an item during For Each would break
                    ' the enumeration.
                    For Each QTD In m_Quadrant.title.defaultsCollection
                        If QTD.field = m_DropDownListFieldName Then

                            'these are the defaults
                            blnFound = True
                            Exit For

                        End If
                    Next
                    'remove the object default
                    If blnFound Then
                        m_Quadrant.title.defaultsCollection.Remove(QTD)
                    End If

                End If
            End If

            'clear event defaults for this field
            blnFound = False
            ' column keeps the last item visited when nothing matches, so the removal below also
            ' tests blnFound.
            column = Nothing
            'clear consumers for this item
            For Each column In m_Quadrant.chart.events.consumers
                If column.name = m_DropDownListFieldName Then
                    blnFound = True
                    Exit For
                End If
            Next

            If blnFound Then
                If Not column Is Nothing Then
                    m_Quadrant.chart.events.consumers.Remove(column)
                End If
            End If

            ' The list and all drop-down settings are cleared before BuildTitle, so the rebuilt
            ' label drops the {field} part. A page-level part stays if its field is still a
            ' consumer.
            ChartFilterList.Properties.Items.Clear()
            ChartFilterList.Text = ""

            m_DropDownListFieldName = ""
            m_DropDownListDataURL = ""
            m_DropDownListQueryId = 0
            m_DropDownListDefaultValue = ""
            m_DropDownListDataPhysical = ""
            m_DropDownListDataXSD = ""

            m_Quadrant.title.url = ""
            m_Quadrant.title.list = ""
            m_Quadrant.title.QueryId = ""

            strTitle = m_Quadrant.title.label
            ' Strip the variable suffix before rebuilding. InStr is 1-based: for "Sales
            ' ({Region})" it returns 6, and Substring(0, 5) gives "Sales".
            If InStr(strTitle, " ({") > 0 Then
                strTitle = strTitle.Substring(0, InStr(strTitle, " ({") - 1)
            End If
            BuildTitle(strTitle)

            ' Refilters from the original XML, now without a drop-down filter. The profile and
            ' page-level filters still apply.
            RefreshChartOnFilterEvent("Clear Filter List Click")

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Clear Filter List")
        End Try

    End Sub

    ''' <summary>
    ''' Delete this quadrant.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDelete.Click
        RaiseEvent DeleteQuadrant(m_PageQuadrant)
    End Sub

    ''' <summary>
    ''' Move this quadrant
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblDragDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDragDrop.Click
        Dim frm As New MoveQuadrant

        'set visibility of the buttons according to the current quadrant positioning
        Select Case m_PageQuadrant
            ' Hide the directions that would move the panel out of the two by two layout.
            Case PageQuadrants.TopLeft
                frm.LeftVisible = False
                frm.UpVisible = False
            Case PageQuadrants.BottomLeft
                frm.DownVisible = False
                frm.LeftVisible = False
            Case PageQuadrants.TopRight
                frm.RightVisible = False
                frm.UpVisible = False
            Case PageQuadrants.BottomRight
                frm.RightVisible = False
                frm.DownVisible = False
        End Select

        frm.ShowDialog()

        ' No event is raised while Direction is empty.
        If frm.Direction <> "" Then
            RaiseEvent MoveQuadrant(m_PageQuadrant, frm.Direction)
        End If
    End Sub

    ''' <summary>
    ''' Clones this quad
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As QuadrantObject
        ' The clone is built with the runtime constructor and then given this instance's settings
        ' and data. It does not load anything itself. m_ObjectData is the same DataTable object in
        ' both, so rows are shared, not copied.
        Dim o As New QuadrantObject(m_WebServiceURL, _
                                    m_WebServerBase, _
                                    m_WebProviderBase, _
                                    m_AppSeparator)

        Dim lj As Integer
        Dim strWork As String = ""

        ' View is set first so the layout is right before drawing. Each chart property setter
        ' below redraws, and RedrawChart at the end draws once more after the palette copy.
        o.View = m_View
        o.Quadrant = m_Quadrant
        o.OrigObjectDataXML = m_OrigObjectDataXML
        o.OrigObjectDataXSD = m_OrigObjectDataXSD
        o.ObjectData = m_ObjectData
        o.TextBox.Text = TextBox.Text
        o.DataGridControl.DataSource = m_ObjectData
        o.WebServiceURL = m_WebServiceURL
        o.WebServerBase = m_WebServerBase
        o.AppSeparator = m_AppSeparator
        'the dropdown list options
        o.DropDownListFieldName = m_DropDownListFieldName
        o.DropDownListDataURL = m_DropDownListDataURL
        o.DropDownListQueryId = m_DropDownListQueryId
        o.DropDownListDataPhysical = m_DropDownListDataPhysical
        o.DropDownListDataXSD = m_DropDownListDataXSD
        o.DropDownListDefaultValue = m_DropDownListDefaultValue
        o.BlueSkyHome = m_BlueSkyHome
        o.PerformanceBookHome = m_PerformanceBookHome
        o.PerformanceBookDataPhysical = m_PerformanceBookDataPhysical
        o.PerformanceBookDataXSD = m_PerformanceBookDataXSD
        'page level filter
        o.PageLevelFilterValue = m_PageLevelFilterValue
        o.PageLevelFilterField = m_PageLevelFilterField
        'user id
        o.CurrentUserId = m_CurUserId
        o.CurrentBookFilterProfile = m_CurrentBookFilterProfile

        ' Items are copied one by one as strings. m_DropDownObjectData is not copied.
        o.ChartFilterList.Properties.Items.Clear()
        'the chart filter list
        For Each strWork In ChartFilterList.Properties.Items
            o.ChartFilterList.Properties.Items.Add(strWork)
        Next
        o.PageQuadrant = m_PageQuadrant

        o.ChartType = m_ChartType
        o.XAxis = m_XAxis
        o.YAxis = m_YAxis
        o.YAxisOverlay = m_YAxisOverlay
        o.GroupBy = m_GroupBy

        Try
            '
            'copy the palette colors to the clone.
            '
            Dim pal1 As Palette = ChartControl.PaletteRepository("BlueSkyDefault")
            Dim pal2 As Palette = o.ChartControl.PaletteRepository("BlueSkyDefault")

            For lj = 0 To pal1.Count - 1
                Try
                    pal2(lj).Color = pal1(lj).Color
                    pal2(lj).Color2 = pal1(lj).Color2
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception

        End Try

        Call o.RedrawChart()


        Return o
    End Function

    ''' <summary>
    ''' Copies the current quadrant object into the passed quadrant object.
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Public Sub CopyInto(ByRef obj As QuadrantObject)
        ' Same copy as Clone, into an existing control and without the palette copy. Only the
        ' members of obj change; the reference itself is never reassigned.
        Dim strWork As String = ""

        obj.View = m_View
        obj.Quadrant = m_Quadrant
        obj.OrigObjectDataXML = m_OrigObjectDataXML
        obj.OrigObjectDataXSD = m_OrigObjectDataXSD
        obj.ObjectData = m_ObjectData
        obj.TextBox.Text = TextBox.Text
        obj.DataGridControl.DataSource = m_ObjectData
        obj.WebServiceURL = m_WebServiceURL
        obj.WebServerBase = m_WebServerBase
        obj.AppSeparator = m_AppSeparator
        'the dropdown list options
        obj.DropDownListFieldName = m_DropDownListFieldName
        obj.DropDownListDataURL = m_DropDownListDataURL
        obj.DropDownListQueryId = m_DropDownListQueryId
        obj.DropDownListDataPhysical = m_DropDownListDataPhysical
        obj.DropDownListDataXSD = m_DropDownListDataXSD
        obj.DropDownListDefaultValue = m_DropDownListDefaultValue
        obj.BlueSkyHome = m_BlueSkyHome
        obj.PerformanceBookHome = m_PerformanceBookHome
        obj.PerformanceBookDataPhysical = m_PerformanceBookDataPhysical
        obj.PerformanceBookDataXSD = m_PerformanceBookDataXSD
        'page level filter
        obj.PageLevelFilterValue = m_PageLevelFilterValue
        obj.PageLevelFilterField = m_PageLevelFilterField
        'user id
        obj.CurrentUserId = m_CurUserId
        obj.CurrentBookFilterProfile = m_CurrentBookFilterProfile

        obj.ChartFilterList.Properties.Items.Clear()
        'the chart filter list
        For Each strWork In ChartFilterList.Properties.Items
            obj.ChartFilterList.Properties.Items.Add(strWork)
        Next
        obj.PageQuadrant = m_PageQuadrant

        obj.ChartType = m_ChartType
        obj.XAxis = m_XAxis
        obj.YAxis = m_YAxis
        obj.YAxisOverlay = m_YAxisOverlay
        obj.GroupBy = m_GroupBy

        obj.RedrawChart()

    End Sub

    ''' <summary>
    ''' Redraw the chart.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RedrawChart()

        Try
            ' Clears a previous error before drawing. A failing draw shows it again through
            ' ShowErrorPanel.
            Me.HideErrorPanel()
            ' Bar and Line go to one method, which picks the series view from m_ChartType.
            Select Case m_ChartType
                Case ChartTypes.Bar, ChartTypes.Line
                    RedrawBarOrLine()
                    Exit Sub
                Case ChartTypes.Pie
                    RedrawPie()
                    Exit Sub

                Case ChartTypes.LineBar
                    RedrawLineBar()
            End Select

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Redraw Chart")
        End Try

    End Sub

    ''' <summary>
    ''' Redraw a pie chart.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RedrawPie()
        Dim l_Series As DevExpress.XtraCharts.Series = Nothing
        Dim strValues() As String = {""}
        Dim ex As Exception

        Try
            If Not m_ObjectData Is Nothing Then

                ' These Nothing checks must come before the test below. VB And evaluates both
                ' operands, so a Nothing field would throw on Trim.
                If m_XAxis Is Nothing Then m_XAxis = ""
                If m_YAxis Is Nothing Then m_YAxis = ""
                If m_YAxisOverlay Is Nothing Then m_YAxisOverlay = ""
                If m_GroupBy Is Nothing Then m_GroupBy = ""

                ' With X or Y unset, the chart is left as it was last drawn.
                If m_XAxis.Trim <> "" And _
                    m_YAxis.Trim <> "" Then

                    'set all
                    RuntimeChart.Series.Clear()
                    ' Unbind before clearing and rebuilding the series, and bind m_ObjectData
                    ' again only as the last step. This way the chart is never bound to
                    ' half-configured series.
                    RuntimeChart.DataSource = Nothing

                    'no legend for the pie
                    RuntimeChart.Legend.Visible = False

                    ' One explicit pie series plus a pie template. SeriesDataMember is cleared so
                    ' no series are generated per group, which means GroupBy is ignored for pies.
                    l_Series = New DevExpress.XtraCharts.Series("PieView", ViewType.Pie)
                    strValues(0) = m_YAxis

                    'the data source member acts like an overall series group by field
                    'we should set it to empty and place group by field into series data source member
                    RuntimeChart.SeriesDataMember = Nothing

                    'apply to template
                    RuntimeChart.SeriesTemplate.ArgumentDataMember = m_XAxis
                    RuntimeChart.SeriesTemplate.ValueDataMembers.AddRange(strValues)
                    RuntimeChart.SeriesTemplate.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
                    RuntimeChart.SeriesTemplate.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
                    RuntimeChart.SeriesTemplate.PointOptions.PointView = DevExpress.XtraCharts.PointView.Values
                    RuntimeChart.SeriesTemplate.Label.Visible = True
                    RuntimeChart.SeriesTemplate.Label.Border.Visible = False
                    RuntimeChart.SeriesTemplate.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default
                    RuntimeChart.SeriesTemplate.Label.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

                    l_Series.ArgumentDataMember = m_XAxis
                    l_Series.ValueDataMembers.AddRange(strValues)
                    l_Series.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
                    l_Series.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
                    l_Series.PointOptions.PointView = DevExpress.XtraCharts.PointView.Values
                    l_Series.Label.Visible = True
                    l_Series.Label.Border.Visible = False
                    l_Series.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default
                    l_Series.Label.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

                    RuntimeChart.Series.Add(l_Series)

                    RuntimeChart.SeriesTemplate.View = New PieSeriesView

                    'final - bind all to the dataset itself here.
                    RuntimeChart.DataSource = m_ObjectData


                End If

            End If

            Exit Sub

        Catch ex

            If ex IsNot Nothing AndAlso ex.Message IsNot Nothing Then
                ShowErrorPanel(ex.Message)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Redraw a bar or line chart
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RedrawBarOrLine()

        'object vars
        Dim l_Series As DevExpress.XtraCharts.Series = Nothing
        Dim strValues() As String
        Dim ex As Exception

        Try

            If Not m_ObjectData Is Nothing Then

                ' strValues is built before the Nothing checks, so with m_YAxis Nothing it holds
                ' Nothing. Both drawing branches require a non-empty YAxis.
                strValues = {m_YAxis}
                'null checks
                If m_XAxis Is Nothing Then m_XAxis = ""
                If m_YAxis Is Nothing Then m_YAxis = ""
                If m_YAxisOverlay Is Nothing Then m_YAxisOverlay = ""
                If m_GroupBy Is Nothing Then m_GroupBy = ""

                ' Unbinding comes before the checks, so with X or Y unset the chart ends up with
                ' no data source.
                RuntimeChart.DataSource = Nothing

                'the various charting options
                '   XAxis / YAxis not empty and Groupby empty
                If m_XAxis.Trim <> "" And _
                    m_YAxis.Trim <> "" And _
                    m_GroupBy.Trim = "" Then

                    'set all
                    RuntimeChart.Legend.Visible = False
                    ' Without GroupBy, one explicit series is drawn from XAxis and YAxis, and the
                    ' legend is hidden.
                    RuntimeChart.Series.Clear()

                    'the data source member acts like an overall series group by field
                    'we should set it to empty and place group by field into series data source member
                    RuntimeChart.SeriesDataMember = ""

                    l_Series = New DevExpress.XtraCharts.Series
                    l_Series.ArgumentDataMember = m_XAxis
                    l_Series.ValueDataMembers.AddRange(strValues)
                    l_Series.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
                    l_Series.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
                    l_Series.PointOptions.PointView = DevExpress.XtraCharts.PointView.Values
                    l_Series.Label.Visible = False
                    l_Series.Label.Border.Visible = False
                    l_Series.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default

                    'apply to template
                    RuntimeChart.SeriesTemplate.ArgumentDataMember = m_XAxis
                    RuntimeChart.SeriesTemplate.ValueDataMembers.AddRange(strValues)
                    RuntimeChart.SeriesTemplate.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
                    RuntimeChart.SeriesTemplate.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
                    RuntimeChart.SeriesTemplate.PointOptions.PointView = DevExpress.XtraCharts.PointView.Values
                    RuntimeChart.SeriesTemplate.Label.Visible = False
                    RuntimeChart.SeriesTemplate.Label.Border.Visible = False
                    RuntimeChart.SeriesTemplate.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default


                    RuntimeChart.Series.Add(l_Series)
                    RuntimeChart.Legend.Visible = False

                    'set the type
                    Select Case m_ChartType
                        Case ChartTypes.Bar
                            ' ChangeView switches the explicit series, and the template view is
                            ' set too so both agree.
                            RuntimeChart.SeriesTemplate.View = New SideBySideBarSeriesView
                            l_Series.ChangeView(ViewType.Bar)
                        Case ChartTypes.Line

                            RuntimeChart.SeriesTemplate.View = New LineSeriesView
                            DirectCast(RuntimeChart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = False

                            l_Series.ChangeView(ViewType.Line)
                            DirectCast(l_Series.View, LineSeriesView).LineMarkerOptions.Visible = False

                    End Select


                    'final - bind all to the dataset itself here.
                    RuntimeChart.DataSource = m_ObjectData


                ElseIf m_XAxis.Trim <> "" And _
                    m_YAxis.Trim <> "" And _
                    m_GroupBy.Trim <> "" Then

                    ' With GroupBy set, SeriesDataMember makes the chart generate one series per
                    ' distinct GroupBy value from the template. For example, a Region column
                    ' holding East and West gives two series and two legend entries. No explicit
                    ' series is added in this branch.
                    RuntimeChart.Legend.Visible = True
                    RuntimeChart.Legend.Font = New Font("Arial", 7, FontStyle.Regular)

                    RuntimeChart.Series.Clear()
                    RuntimeChart.SeriesDataMember = m_GroupBy
                    RuntimeChart.SeriesTemplate.ArgumentDataMember = m_XAxis
                    RuntimeChart.SeriesTemplate.ValueDataMembers.AddRange(strValues)

                    RuntimeChart.SeriesTemplate.Label.Visible = False
                    RuntimeChart.SeriesTemplate.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default
                    RuntimeChart.SeriesTemplate.Label.Border.Visible = False

                    'had to add staggered here or the xaxis labels don't show up right.
                    If Not RuntimeChart.Diagram Is Nothing Then
                        If TypeOf RuntimeChart.Diagram Is XYDiagram Then
                            If Not DirectCast(RuntimeChart.Diagram, XYDiagram).AxisX Is Nothing Then
                                DirectCast(RuntimeChart.Diagram, XYDiagram).AxisX.Label.Staggered = True
                            End If
                        End If
                    End If

                    ' Only the template view is set here, because every series in this branch is
                    ' generated from the template.
                    Select Case m_ChartType
                        Case ChartTypes.Bar
                            RuntimeChart.SeriesTemplate.View = New SideBySideBarSeriesView
                        Case ChartTypes.Line

                            RuntimeChart.SeriesTemplate.View = New LineSeriesView
                            DirectCast(RuntimeChart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = False


                    End Select

                    'final - bind all to the dataset itself here.
                    RuntimeChart.DataSource = m_ObjectData

                End If

            End If

            Exit Sub

        Catch ex

            If ex IsNot Nothing AndAlso ex.Message IsNot Nothing Then
                ShowErrorPanel(ex.Message)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Redraw a line and bar chart
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RedrawLineBar()

        'object vars
        Dim l_SeriesBar As DevExpress.XtraCharts.Series = Nothing
        Dim l_SeriesLine As DevExpress.XtraCharts.Series = Nothing
        Dim strValues1() As String
        Dim strValues2() As String
        Dim ex As Exception

        Try

            If Not m_ObjectData Is Nothing Then

                'null checks
                If m_XAxis Is Nothing Then m_XAxis = ""
                If m_YAxis Is Nothing Then m_YAxis = ""
                If m_YAxisOverlay Is Nothing Then m_YAxisOverlay = ""
                If m_GroupBy Is Nothing Then m_GroupBy = ""

                '
                '  XAxis / YAxis / YAxisOverlay not empty
                If m_XAxis.Trim <> "" And _
                    m_YAxis.Trim <> "" And _
                    m_YAxisOverlay.Trim <> "" Then

                    'set all
                    RuntimeChart.Series.Clear()
                    RuntimeChart.SeriesDataMember = ""
                    'default is a side by side bar chart so split reports are
                    'displayed as split bar charts and not stacked
                    RuntimeChart.SeriesTemplate.View = New SideBySideBarSeriesView
                    RuntimeChart.Legend.Visible = True
                    RuntimeChart.Legend.Font = New Font("Arial", 7, FontStyle.Regular)
                    'if the template item label is visible, misformatted 
                    'charts occur when the data is changed.  We want this OFF
                    RuntimeChart.SeriesTemplate.Label.Visible = False
                    ' Unlike the other draw methods, the data source is bound before the explicit
                    ' series are added. The template view stays side-by-side bars.
                    RuntimeChart.DataSource = m_ObjectData

                    'bar chart
                    l_SeriesBar = New DevExpress.XtraCharts.Series(m_YAxis, ViewType.Bar)
                    ' Series are named after their columns, so the legend shows the YAxis and
                    ' YAxisOverlay column names. Both series use XAxis as argument, and GroupBy is
                    ' not used here.
                    strValues1 = {m_YAxis}

                    'bind to the dataset
                    l_SeriesBar.ArgumentDataMember = m_XAxis
                    l_SeriesBar.ValueDataMembers.AddRange(strValues1)
                    l_SeriesBar.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
                    l_SeriesBar.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
                    l_SeriesBar.PointOptions.PointView = DevExpress.XtraCharts.PointView.Values
                    l_SeriesBar.Label.Visible = False
                    l_SeriesBar.Label.Border.Visible = False
                    l_SeriesBar.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default

                    'apply to template
                    RuntimeChart.SeriesTemplate.ArgumentDataMember = m_XAxis
                    RuntimeChart.SeriesTemplate.ValueDataMembers.AddRange(strValues1)
                    RuntimeChart.SeriesTemplate.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
                    RuntimeChart.SeriesTemplate.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
                    RuntimeChart.SeriesTemplate.PointOptions.PointView = DevExpress.XtraCharts.PointView.Values
                    RuntimeChart.SeriesTemplate.Label.Visible = False
                    RuntimeChart.SeriesTemplate.Label.Border.Visible = False
                    RuntimeChart.SeriesTemplate.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default

                    RuntimeChart.Series.Add(l_SeriesBar)

                    'line chart
                    l_SeriesLine = New DevExpress.XtraCharts.Series(m_YAxisOverlay, ViewType.Line)
                    ' The cast relies on ViewType.Line creating a LineSeriesView. Markers are
                    ' hidden so only the line shows.
                    DirectCast(l_SeriesLine.View, LineSeriesView).LineMarkerOptions.Visible = False
                    strValues2 = {m_YAxisOverlay}

                    'bind to the dataset
                    l_SeriesLine.ArgumentDataMember = m_XAxis
                    l_SeriesLine.ValueDataMembers.AddRange(strValues2)
                    l_SeriesLine.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
                    l_SeriesLine.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
                    l_SeriesLine.PointOptions.PointView = DevExpress.XtraCharts.PointView.Values
                    l_SeriesLine.Label.Visible = False
                    l_SeriesLine.Label.Border.Visible = False
                    l_SeriesLine.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default

                    RuntimeChart.Series.Add(l_SeriesLine)

                    ' Staggered axis labels, as in the grouped bar or line branch.
                    If Not RuntimeChart.Diagram Is Nothing Then
                        If TypeOf RuntimeChart.Diagram Is XYDiagram Then
                            If Not DirectCast(RuntimeChart.Diagram, XYDiagram).AxisX Is Nothing Then
                                DirectCast(RuntimeChart.Diagram, XYDiagram).AxisX.Label.Staggered = True
                            End If
                        End If
                    End If

                End If

            End If

            Exit Sub

        Catch ex

            If ex IsNot Nothing AndAlso ex.Message IsNot Nothing Then
                ShowErrorPanel(ex.Message)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Verify the existence of the selected fields in the dataset.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function VerifyFields() As Boolean
        ' Each of the four fields counts as good when it is empty or found as a column name, and
        ' rendering goes ahead only when all four are good. Example: XAxis "Region" found, YAxis
        ' "Sales" missing, YAxisOverlay empty and GroupBy "Year" missing give lFields = 2, and the
        ' panel lists "Sales,Year".
        Dim strError As String = ""
        Dim column As Data.DataColumn = Nothing
        'number of fields we can use
        Dim lFields As Integer = 0
        'for any found not present
        Dim strNotPresent As String = ""
        '
        Dim found As Boolean
        'the carriage return
        Dim strCR As String = vbCrLf
        'return value
        Dim blnReturn As Boolean = True
        'current error message
        strError = ""

        Try
            'no data loaded, nothing to look for
            If m_ObjectData Is Nothing Then Return blnReturn

            'these are the x, y, groupby fields
            'Make sure that we have everything we need and that the
            'elements appear in the dataset
            If m_XAxis Is Nothing Then m_XAxis = ""
            If m_XAxis.Trim <> "" Then

                'this element 
                found = False
                'look for this element in the dataset
                For Each column In m_ObjectData.Columns
                    If Not column Is Nothing AndAlso _
                        column.ColumnName = m_XAxis Then
                        found = True
                        Exit For
                    End If
                Next

                'found?
                If found Then
                    lFields += 1
                Else
                    'add to the not found list
                    strNotPresent &= m_XAxis & ","
                End If
            Else
                'xaxis not set, nothing to check
                lFields += 1
            End If

            If m_YAxis Is Nothing Then m_YAxis = ""
            If m_YAxis.Trim <> "" Then

                'this element 
                found = False
                'look for this element in the dataset
                For Each column In m_ObjectData.Columns
                    If Not column Is Nothing AndAlso _
                        column.ColumnName = m_YAxis Then
                        found = True
                        Exit For
                    End If
                Next

                'found?
                If found Then
                    lFields += 1
                Else
                    'add to the not found list
                    strNotPresent &= m_YAxis & ","
                End If
            Else
                'yaxis not set, nothing to check
                lFields += 1
            End If


            If m_YAxisOverlay Is Nothing Then m_YAxisOverlay = ""
            If m_YAxisOverlay.Trim <> "" Then

                'this element 
                found = False
                'look for this element in the dataset
                For Each column In m_ObjectData.Columns
                    If Not column Is Nothing AndAlso _
                        column.ColumnName = m_YAxisOverlay Then
                        found = True
                        Exit For
                    End If
                Next

                'found?
                If found Then
                    lFields += 1
                Else
                    'add to the not found list
                    strNotPresent &= m_YAxisOverlay & ","
                End If
            Else
                'yaxisoverlay is not needed
                lFields += 1
            End If


            If m_GroupBy Is Nothing Then m_GroupBy = ""
            If m_GroupBy.Trim <> "" Then

                'this element 
                found = False
                'look for this element in the dataset
                For Each column In m_ObjectData.Columns
                    If Not column Is Nothing AndAlso _
                        column.ColumnName = m_GroupBy Then
                        found = True
                        Exit For
                    End If
                Next

                'found?
                If found Then
                    lFields += 1
                Else
                    'add to the not found list
                    strNotPresent &= m_GroupBy & ","
                End If
            Else
                'groupby is not needed
                lFields += 1
            End If

            'fix for end comma
            If strNotPresent Is Nothing Then strNotPresent = ""
            ' Drops the final comma, so "Sales,Year," becomes "Sales,Year". The Length test keeps
            ' an empty list from being indexed at -1.
            If strNotPresent.Length > 0 AndAlso _
                CStr(strNotPresent(strNotPresent.Length - 1)) = "," Then
                strNotPresent = strNotPresent.Substring(0, strNotPresent.Length - 1)
            End If

            'need to have 4 fields good to go.
            If lFields = 4 Then
                'ok indeed
                blnReturn = True
            Else
                blnReturn = False
                strError = ""
                strError &= "Data elements not found:" & strCR
                strError &= strNotPresent & strCR & strCR
                strError &= "Unable to render the object"
                ' The error goes to the panel, not a message box, and the caller then skips
                ' RedrawChart.
                ShowErrorPanel(strError)
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Verify Fields")
        End Try

        Return blnReturn
    End Function

    ''' <summary>
    ''' Configure the drop down list button in the top of the control.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnConfigDropDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigDropDown.Click
        ' The wizard starts from the current field, query id and default value. The drop-down
        ' settings change only when it reports Status and its component holds at least one row.
        Dim frm As New PerformanceBookQuadrantWizard(PerformanceBookQuadrantWizard.WizardTypes.DropDown, m_WebServiceURL, m_AppSeparator, m_WebServerBase)
        Dim item As consumerscolumn
        Dim qtd As QuadrantTitleDefaults
        Dim strLabel As String = ""
        Dim drX As System.Data.DataRow = Nothing
        Dim blnFound As Boolean = False

        'load the data we need to configure 
        Call frm.LoadFrom(m_DropDownListFieldName, m_DropDownListQueryId, m_DropDownListDefaultValue)

        frm.CurrentUserId = m_CurUserId
        frm.DesignerUserId = m_CurUserId
        frm.ShowDialog()

        'determine if the user updated the filter and didn't cancel
        If frm.Status Then
            'clear chartfilter list
            ChartFilterList.Properties.Items.Clear()

            'check...
            If Not frm.QuadrantComponent.ObjectData Is Nothing Then
                If frm.QuadrantComponent.ObjectData.Rows.Count > 0 Then
                    '
                    m_DropDownListFieldName = frm.DropDownListFieldName
                    m_DropDownListDataURL = frm.URLDataPath
                    m_DropDownListQueryId = frm.QueryId
                    m_DropDownListDefaultValue = frm.DropDownListDefaultValue
                    '
                    'set for title objects ONLY!
                    m_Quadrant.title.url = m_WebProviderBase & m_DropDownListDataURL
                    m_Quadrant.title.list = m_DropDownListFieldName
                    ' LoadAsync turns title.QueryId into the drop-down data paths, so the
                    ' drop-down data is read from the server on the next load. The list below is
                    ' filled from the wizard's rows right away.
                    m_Quadrant.title.QueryId = CStr(m_DropDownListQueryId)
                    '
                    'check for existence of this field in the object defaults collection
                    'for the title.
                    '
                    If Not m_Quadrant.title.defaultsCollection Is Nothing Then
                        If m_Quadrant.title.defaultsCollection.Count > 0 Then

                            ' One defaults entry per field name: an existing entry gets the new
                            ' default value, otherwise a new entry is added below.
                            For Each qtd In m_Quadrant.title.defaultsCollection
                                'if there is an entry, set it
                                'this text will be used for future defaults
                                If qtd.field = m_DropDownListFieldName Then
                                    'found!
                                    blnFound = True
                                    qtd.value = m_DropDownListDefaultValue
                                    Exit For
                                End If
                            Next

                        End If
                    End If
                    'if not found, add to the collection!!
                    If blnFound = False Then
                        If m_Quadrant.title.defaultsCollection Is Nothing Then
                            m_Quadrant.title.defaultsCollection = New QuadrantTitleDefaultsCollection
                        End If
                        qtd = New QuadrantTitleDefaults
                        qtd.field = m_DropDownListFieldName
                        qtd.value = m_DropDownListDefaultValue
                        m_Quadrant.title.defaultsCollection.Add(qtd)
                    End If

                    'this field to the consumers list.  First check for duplicates 
                    blnFound = False
                    item = Nothing
                    ' The same rule applies to consumers. The drop-down field must be a consumer,
                    ' or neither bw_DoWork nor RefreshChartOnFilterEvent filters on it.
                    For Each item In m_Quadrant.chart.events.consumers
                        If item.name = m_DropDownListFieldName Then
                            'already exists
                            blnFound = True
                            'reset default value
                            item.[default] = m_DropDownListDefaultValue
                            Exit For
                        End If
                    Next

                    If blnFound = False Then
                        item = New consumerscolumn
                        'set value
                        item.name = m_DropDownListFieldName
                        item.[default] = m_DropDownListDefaultValue
                        'add to consumers collection
                        m_Quadrant.chart.events.consumers.Add(item)
                    End If

                    'set the object title to show this filtervariable
                    strLabel = m_Quadrant.title.label
                    'check for the "({" of an already set drop down list.
                    If InStr(strLabel, " ({") > 0 Then
                        ' Strip the old suffix before BuildTitle appends the new one, or the title
                        ' would carry two variable suffixes.
                        strLabel = strLabel.Substring(0, InStr(strLabel, " ({") - 1)
                    End If
                    Call BuildTitle(strLabel)

                    'and the dropdown list itself 
                    ChartFilterList.Properties.Items.Clear()
                    ' Only the first column of each row becomes a list item, and DBNull values are
                    ' skipped. The editor is Sorted, so items appear in sorted order rather than
                    ' row order.
                    For Each drX In frm.QuadrantComponent.ObjectData.Rows
                        If Not IsDBNull(drX(0)) Then
                            ChartFilterList.Properties.Items.Add(CStr(drX(0)))
                        End If
                    Next
                    'set the default text
                    Call SetDefaultDropDownListValue()

                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Builds the title for this object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BuildTitle(ByVal QuadrantTitle As String)

        ' BuildTitle appends the active filter variables to a base title. Example: base "Sales",
        ' drop-down field "Region" and page field "Area" listed as a consumer give "Sales
        ' ({Region}, {Area})". With neither set, the title stays "Sales". Anything passed in is
        ' kept as is, so callers must strip an existing suffix first.
        Dim strItem As String = ""
        Dim pe As PBLib.ELDENIA.PerformanceBooks.Reports.consumerscolumn
        Dim blnFound As Boolean

        Try
            If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""
            If m_PageLevelFilterField Is Nothing Then m_PageLevelFilterField = ""

            If Me.m_DropDownListFieldName.Trim <> "" Then
                strItem = "{" & Me.m_DropDownListFieldName & "}"
            End If
            'if the page level filter is not empty and 
            'is set to a consumer then visually display it!
            If m_PageLevelFilterField.Trim <> "" Then
                'search the consumers and test for equivalence.  
                'Add when equivalent.
                blnFound = False
                pe = Nothing
                For Each pe In m_Quadrant.chart.events.consumers
                    If pe.name = m_PageLevelFilterField Then
                        blnFound = True
                        Exit For
                    End If
                Next

                'if found we add to the title.  
                'if the drop down isn't added to the title then take out the comma
                If blnFound Then
                    'need to add a comma
                    If Me.m_DropDownListFieldName.Trim <> "" Then
                        strItem &= ", "
                    End If
                    'add pagelevel to the title
                    strItem &= "{" & Me.m_PageLevelFilterField & "}"
                End If

            End If

            ' The " (" prefix is what the stripping code finds by searching for " ({". Changing
            ' this format means changing every InStr(" ({") call in this class.
            If strItem.Trim <> "" Then
                strItem = " (" & strItem & ")"
            End If

            strItem = QuadrantTitle & strItem
            'write to the quadrant object
            m_Quadrant.title.label = strItem

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Set the dropdown list default value and is called when 
    ''' 1) initialization of the quadrant drops
    ''' 2) the configuration drop happens in design mode
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDefaultDropDownListValue()
        'set the default text
        Dim lRow As Integer = 0
        Dim strLabel As String = ""
        'trap for the default
        If m_DropDownListDefaultValue Is Nothing Then m_DropDownListDefaultValue = ""
        ' A default value that is not in the list leaves the current selection unchanged.
        If m_DropDownListDefaultValue.Trim <> "" Then
            lRow = ChartFilterList.Properties.Items.IndexOf(m_DropDownListDefaultValue)
            '
            If lRow >= 0 Then
                ChartFilterList.SelectedIndex = lRow
            End If
        Else
            'select the first item in the drop down which is the default
            If ChartFilterList.Properties.Items.Count > 0 Then
                ' With no default, the first item is selected. The editor is set to Sorted, so
                ' this is the first item after sorting, not the first row returned.
                ChartFilterList.SelectedIndex = 0
            End If
        End If

        'if we don't have a list of any sort, set the title
        If ChartFilterList.Properties.Items.Count = 0 Then

            ' An empty list gets one item, the base title, so the combo shows the title.
            ' ChartFilterList_CustomDisplayText hides a value equal to the title.
            ' RefreshChartOnFilterEvent ignores it as long as no drop-down field is set.
            strLabel = m_Quadrant.title.label
            If strLabel Is Nothing Then strLabel = ""

            If InStr(strLabel, " ({") > 0 Then
                strLabel = strLabel.Substring(0, InStr(strLabel, " ({") - 1)
            End If
            'set 
            ChartFilterList.Properties.Items.Add(strLabel)
            ' Changing SelectedIndex raises SelectedIndexChanged. During a load m_IsLoading turns
            ' that into a no-op; at any other time the chart is refiltered immediately.
            ChartFilterList.SelectedIndex = 0
        End If


    End Sub

    ''' <summary>
    ''' Load the object using data from the web server.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadAsync()
        'new 
        Dim parse As NorteVo.Parsers.GetBlueSkyHomes
        ' LoadAsync resolves the server paths, then calls bw_DoWork and bw_RunWorkerCompleted
        ' directly with Nothing arguments. The whole load therefore runs on the calling thread and
        ' bw is never started here. ShowLoadingCircle pumps messages first so the spinner appears
        ' before the blocking web calls.
        Dim strReturnXML As String = ""
        Dim ReturnQP As NorteVo.Parsers.GetQueryPath
        Dim strBlueSkyQueryPath As String = ""

        'show the loading circle
        Call ShowLoadingCircle()

        Try
            'loading
            m_IsLoading = True

            'set up the call
            Dim webPerformanceBook As New LanreVex.LanreVexWebServices
            webPerformanceBook.Url = m_WebServiceURL
            webPerformanceBook.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            'issue the call
            strReturnXML = webPerformanceBook.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))
            'parse and transform
            parse = New NorteVo.Parsers.GetBlueSkyHomes(strReturnXML, m_AppSeparator)
            '
            'get the home folders
            m_BlueSkyHome = parse.BlueSkyHome
            m_PerformanceBookHome = parse.PerformanceBookHome
            'check
            If CStr(m_BlueSkyHome.Chars(m_BlueSkyHome.Length - 1)) <> "\" Then
                m_BlueSkyHome &= "\"
            End If
            '
            If CStr(m_PerformanceBookHome.Chars(m_PerformanceBookHome.Length - 1)) <> "\" Then
                m_PerformanceBookHome &= "\"
            End If

            'web title default queryid
            If m_Quadrant.QueryId Is Nothing Then m_Quadrant.QueryId = ""

            'Blank is zero
            If m_Quadrant.QueryId = "0" Then
                ' "0" is treated as no query, so no GetQueryPath call is made. A non-numeric id
                ' throws in CInt and ends the load in the Catch.
                m_Quadrant.QueryId = ""
            End If
            'get the physical path
            If m_Quadrant.QueryId.Trim <> "" Then
                'get the query path of the selected query
                strReturnXML = webPerformanceBook.GetQueryPath(CInt(m_Quadrant.QueryId), _
                                        NorteVo.Globals.GenCert("GetQueryPath"))
                '
                ReturnQP = New NorteVo.Parsers.GetQueryPath(strReturnXML, m_AppSeparator)
                strBlueSkyQueryPath = ReturnQP.QueryPath
            Else
                strBlueSkyQueryPath = ""
            End If


            'object title
            If m_Quadrant.title Is Nothing Then m_Quadrant.title = New quadranttitle

            'title query id 
            If m_Quadrant.title.QueryId Is Nothing Then m_Quadrant.title.QueryId = ""

            'Blank is zero
            If m_Quadrant.title.QueryId = "0" Then
                m_Quadrant.title.QueryId = ""
            End If
            'get the physical path
            If m_Quadrant.title.QueryId.Trim <> "" Then
                'get the query path of the selected query
                strReturnXML = webPerformanceBook.GetQueryPath(CInt(m_Quadrant.title.QueryId), _
                                        NorteVo.Globals.GenCert("GetQueryPath"))
                '
                ReturnQP = New NorteVo.Parsers.GetQueryPath(strReturnXML, m_AppSeparator)
                '
                If Not ReturnQP.QueryPath Is Nothing Then
                    ' Query files map to data files by swapping the home prefix. Example: with
                    ' homes "C:\BS\" and "D:\PB\", "C:\BS\Queries\Sales.xml" becomes
                    ' "D:\PB\DataSets\Sales.xml". String.Replace is case-sensitive, so a path
                    ' whose casing differs from the home string is left unchanged.
                    m_DropDownListDataPhysical = ReturnQP.QueryPath.Replace(m_BlueSkyHome & "Queries\", m_PerformanceBookHome & "DataSets\")
                    ' The schema path is the whole path upper-cased with ".XML" replaced, for
                    ' example "D:\PB\DATASETS\SALES.XSD".
                    m_DropDownListDataXSD = m_DropDownListDataPhysical.ToUpper.Replace(".XML", ".XSD")
                End If
            Else
                m_DropDownListDataPhysical = ""
                m_DropDownListDataXSD = ""
            End If


            'dispose of web service
            If Not webPerformanceBook Is Nothing Then
                ' This client is disposed before bw_DoWork, which opens its own.
                webPerformanceBook.Dispose()
                webPerformanceBook = Nothing
            End If

            'set the data folder path (data replaces queries replacing xml with XSD)
            m_PerformanceBookDataPhysical = strBlueSkyQueryPath.Replace(m_BlueSkyHome & "Queries\", m_PerformanceBookHome & "DataSets\")
            ' With no main query, strBlueSkyQueryPath is empty, both data paths become empty, and
            ' bw_DoWork skips the data call.
            m_PerformanceBookDataXSD = m_PerformanceBookDataPhysical.ToUpper.Replace(".XML", ".XSD")

            'clear the last load log for this load
            LastLoadLog = ""

            'do the work
            Call bw_DoWork(Nothing, Nothing)

            'check the data?
            Call bw_RunWorkerCompleted(Nothing, Nothing)

        Catch ex As Exception
            ' m_IsLoading and the spinner are reset here, because a failure before
            ' bw_RunWorkerCompleted never reaches its Finally.
            m_IsLoading = False
            'hide loading circle
            Call HideLoadingCircle()

            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Load Async")

        End Try

    End Sub

    ''' <summary>
    ''' Load the data
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bw_DoWork(ByVal sender As Object, _
                                    ByVal e As System.ComponentModel.DoWorkEventArgs) _
                                Handles bw.DoWork
        'background worker work function

        Dim strData As String = ""
        ' Order of work: read the data and schema, read the drop-down data, then filter by
        ' profile, drop-down value and page-level value, and finally parse. Each filter works on
        ' the previous one's output, so the result holds only rows that pass all of them.
        Dim strXSD As String = ""
        Dim dt As System.Data.DataSet
        Dim dsResult As System.Data.DataSet
        Dim dsBookProfile As System.Data.DataSet
        Dim blnFound As Boolean
        Dim strDropDownListDataPhysical As String = ""
        Dim strDropDownListDataXSD As String = ""
        'used for the bookfilter non default profile
        Dim strColumnName As String = ""
        Dim strOperator As String = ""
        Dim strValue1 As String = ""
        Dim strValue2 As String = ""

        Dim item As PBLib.ELDENIA.PerformanceBooks.Reports.consumerscolumn
        Dim qdm As Documents.QueryDocumentManager

        'the return value is initially Okay
        If Not e Is Nothing Then
            ' e is Nothing when called from LoadAsync. In that case errors reach only LastLoadLog.
            e.Result = "OK"
        End If

        Try

            'set up the call
            Dim webPerformanceBook As New LanreVex.LanreVexWebServices
            webPerformanceBook.Url = m_WebServiceURL
            webPerformanceBook.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            '
            LastLoadLog &= "Reading Data, CurUserId: " & m_CurUserId.ToString & "  [" & Now.ToLongTimeString & "]" & vbCrLf
            'issue the call
            If m_PerformanceBookDataPhysical <> "" Then
                ' The schema is read as plain text in ISO-8859-1. With an empty data path neither
                ' call is made.
                strData = webPerformanceBook.GetProfiledXMLData(m_PerformanceBookDataPhysical, _
                                                                    m_CurUserId, _
                                                                    NorteVo.Globals.GenCert("GetProfiledXMLData"))
                strXSD = webPerformanceBook.ReadFromTextFile(m_PerformanceBookDataXSD, _
                                                                "ISO-8859-1", _
                                                                NorteVo.Globals.GenCert("ReadFromTextFile"))
            Else
                strData = ""
                strXSD = ""
            End If

            ' Nothing ends the work with m_ObjectData cleared. An empty string does not end it:
            ' work continues and finishes in the "DataXML is empty" branch below, with
            ' m_ObjectData still Nothing.
            If strData Is Nothing Then
                LastLoadLog &= "Data Returned was NULL (Nothing)" & vbCrLf
                m_ObjectData = Nothing
                Exit Sub
            Else
                If strData.Trim = "" Then
                    LastLoadLog &= "Data Returned was Empty (no data returned, empty string)" & vbCrLf
                    m_ObjectData = Nothing
                End If
            End If

            LastLoadLog &= "Data Returned, size: " & strData.Length.ToString & vbCrLf

            'load the dropdown object if configured
            'A dropdown object should be first in order to use its filter value for the subsequent 
            'other objects defined

            'test for existence of the physical paths
            If m_DropDownListDataPhysical Is Nothing Then m_DropDownListDataPhysical = ""
            If m_DropDownListDataPhysical.Trim <> "" Then
                'issue the call
                strDropDownListDataPhysical = webPerformanceBook.GetProfiledXMLData(m_DropDownListDataPhysical, _
                                                                    m_CurUserId, _
                                                                    NorteVo.Globals.GenCert("GetProfiledXMLData"))
                'get the xml data
                strDropDownListDataXSD = webPerformanceBook.ReadFromTextFile(m_DropDownListDataXSD, _
                                                                            "ISO-8859-1", _
                                                                            NorteVo.Globals.GenCert("ReadFromTextFile"))
            End If

            'set params for WorkerCompleted event
            m_OrigObjectDataXML = strData
            ' Saved before any filter is applied, so RefreshChartOnFilterEvent can later refilter
            ' from the full data without another data call.
            m_OrigObjectDataXSD = strXSD

            '
            'set filter on the data (the drop down)
            If strDropDownListDataPhysical Is Nothing Then strDropDownListDataPhysical = ""
            m_DropDownObjectData = Nothing
            If strDropDownListDataPhysical <> "" Then
                'need to parse the entire dataset by FieldName and grab the relevant piece.
                qdm = New Documents.QueryDocumentManager
                dt = qdm.DataSetFromPerformanceBookDataFile(strDropDownListDataPhysical, strDropDownListDataXSD)
                If Not dt Is Nothing Then
                    ' The drop-down dataset is used only if it holds exactly one table. Otherwise
                    ' m_DropDownObjectData stays Nothing and the list is left empty.
                    If dt.Tables IsNot Nothing AndAlso dt.Tables.Count = 1 Then
                        m_DropDownObjectData = dt.Tables(0)
                    End If
                End If
            End If

            'apply the bookfilterprofile before the dropdown filtering occurs
            qdm = New Documents.QueryDocumentManager

            'filter the data source (DSC returns all xml datasets unfiltered)
            If m_CurrentBookFilterProfile > 0 Then
                'get the profile details that are needed for filtering.
                dsBookProfile = webPerformanceBook.GetProfileById(m_CurrentBookFilterProfile, _
                                                                  NorteVo.Globals.GenCert("GetProfileById"))

                If Not dsBookProfile Is Nothing Then
                    ' Only the first row of a table named "PROFILES" is used, and DBNull columns
                    ' stay empty strings. An empty COLUMN_NAME means no profile filter is applied.
                    If dsBookProfile.Tables IsNot Nothing AndAlso dsBookProfile.Tables.Count > 0 AndAlso dsBookProfile.Tables(0).TableName = "PROFILES" Then

                        If dsBookProfile.Tables(0).Rows.Count > 0 Then

                            Dim oRow As DataRow = dsBookProfile.Tables(0).Rows(0)
                            If Not IsDBNull(oRow("COLUMN_NAME")) Then
                                strColumnName = CStr(oRow("COLUMN_NAME"))
                            End If
                            If Not IsDBNull(oRow("OPERATOR")) Then
                                strOperator = CStr(oRow("OPERATOR"))
                            End If
                            If Not IsDBNull(oRow("VALUE1")) Then
                                strValue1 = CStr(oRow("VALUE1"))
                            End If
                            If Not IsDBNull(oRow("VALUE2")) Then
                                strValue2 = CStr(oRow("VALUE2"))
                            End If

                            'now have everything we need...
                            If strColumnName.Trim <> "" Then

                                'clear this data
                                strData = ""
                                ' The filter starts from m_OrigObjectDataXML, which holds the same
                                ' text strData did.
                                LastLoadLog &= "Filtering: " & strColumnName & strOperator & strValue1 & "," & strValue2 & vbCrLf
                                LastLoadLog &= "Pre filter size: " & m_OrigObjectDataXML.Length.ToString & vbCrLf
                                strData = qdm.FilterPerformanceBookXML(m_OrigObjectDataXML, strColumnName, _
                                                                       strOperator, strValue1, strValue2)
                                LastLoadLog &= "Post filter size: " & strData.Length.ToString & vbCrLf

                            End If
                        End If
                    End If
                End If
            End If

            'apply filter 
            If m_DropDownListDefaultValue Is Nothing Then m_DropDownListDefaultValue = ""
            If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""
            ' The load filters by the stored default value, not by the combo selection.
            ' SetDefaultDropDownListValue afterwards selects that same value when it is in the
            ' list. The filter applies only when the drop-down field is a consumer of this object.
            If m_DropDownListDefaultValue.Trim <> "" And m_DropDownListFieldName.Trim <> "" Then

                'first see if the dropdown field is within this object
                blnFound = False
                item = Nothing
                For Each item In m_Quadrant.chart.events.consumers
                    If item.name = m_DropDownListFieldName Then
                        blnFound = True
                        Exit For
                    End If
                Next

                'if found, filter the dataset by the drop down value
                If blnFound Then
                    LastLoadLog &= "Filtering for Drop down: " & m_DropDownListFieldName & "=" & m_DropDownListDefaultValue & vbCrLf
                    LastLoadLog &= "Pre filter size: " & strData.Length.ToString & vbCrLf
                    strData = qdm.FilterPerformanceBookXML(strData, _
                                                           m_DropDownListFieldName, _
                                                           "=", _
                                                           m_DropDownListDefaultValue)
                    LastLoadLog &= "Post filter size: " & strData.Length.ToString & vbCrLf
                End If

            End If

            'apply the page level filter 
            If m_PageLevelFilterValue Is Nothing Then m_PageLevelFilterValue = ""
            If m_PageLevelFilterField Is Nothing Then m_PageLevelFilterField = ""
            ' Page-level filter, subject to the same consumer rule. It is applied to the output of
            ' the drop-down filter.
            If m_PageLevelFilterValue.Trim <> "" And m_PageLevelFilterField.Trim <> "" Then

                'first see if the page level field is within this object
                blnFound = False
                item = Nothing
                For Each item In m_Quadrant.chart.events.consumers
                    If item.name = m_PageLevelFilterField Then
                        blnFound = True
                        Exit For
                    End If
                Next

                'if found, filter the dataset by the page level value
                If blnFound Then
                    'apply filter
                    LastLoadLog &= "Filtering for Page Level Drop down: " & m_PageLevelFilterField & "=" & m_PageLevelFilterValue & vbCrLf
                    LastLoadLog &= "Pre filter size: " & strData.Length.ToString & vbCrLf
                    strData = qdm.FilterPerformanceBookXML(strData, _
                                                           m_PageLevelFilterField, _
                                                           "=", _
                                                           m_PageLevelFilterValue)
                    LastLoadLog &= "Post filter size: " & strData.Length.ToString & vbCrLf
                End If

            End If

            'add the dataset to the recordset 
            'datagrid data has already been filtered by the user drop down list and 
            'just needs to be bound to the dataset
            If strData Is Nothing Then strData = ""
            If strData <> "" Then
                LastLoadLog &= "Loading Dataset" & vbCrLf
                ' Here the call receives XML text, not a path, and only the first table is kept.
                dsResult = qdm.DataSetFromPerformanceBookDataFile(strData, strXSD)
                m_ObjectData = Nothing
                If Not dsResult Is Nothing Then
                    If Not dsResult.Tables Is Nothing Then
                        If dsResult.Tables.Count > 0 Then
                            LastLoadLog &= "Table Count: " & dsResult.Tables.Count.ToString & vbCrLf
                            'get the datatable...
                            m_ObjectData = dsResult.Tables(0)
                            Try
                                'this exception would denote no rows returned from the call
                                'We don't really want to error in this case
                                LastLoadLog &= "Object Loaded, row count: " & m_ObjectData.Rows.Count.ToString & vbCrLf
                                ' On success LastLoadLog starts with a "ROWCOUNT:n" line, such as
                                ' "ROWCOUNT:42", ahead of the step log.
                                LastLoadLog = "ROWCOUNT:" & m_ObjectData.Rows.Count.ToString & vbCrLf & LastLoadLog & vbCrLf
                            Catch ex As Exception
                            End Try
                        End If
                    Else
                        LastLoadLog &= "Dataset Table is Nothing (NULL)" & vbCrLf
                    End If
                Else
                    LastLoadLog &= "Dataset is Nothing (NULL)" & vbCrLf
                End If
            Else
                LastLoadLog &= "DataXML is empty" & vbCrLf
            End If

        Catch ex As Exception
            ' The error is logged and, when e exists, returned as the result. m_ObjectData keeps
            ' whatever value it held before the failure.
            LastLoadLog &= "Error in Quadrant Loading Work  -  " & ex.Message & vbCrLf
            If Not e Is Nothing Then
                e.Result = ex.Message
            End If
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    '''     Run when the load completes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, _
                                    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                    Handles bw.RunWorkerCompleted

        ' With e Nothing, as when LoadAsync calls this directly, message stays "OK" and the
        ' success path runs even if bw_DoWork failed. Such a failure is recorded only in
        ' LastLoadLog.
        Dim drDropDown As System.Data.DataRow = Nothing
        Dim message As String = "OK"

        If Not e Is Nothing Then
            message = CStr(e.Result)
            If message Is Nothing Then message = "OK"
        End If

        'do i look for errors?
        Try
            ' Bind the grid, verify and draw, then refill and reselect the drop-down list.
            ' m_IsLoading is still True while SetDefaultDropDownListValue changes the selection,
            ' so that change does not refilter the data a second time. The flag is cleared only
            ' after the list is settled.
            If message = "OK" Then

                'bind the grid
                Grid.DataSource = m_ObjectData

                'verify the fields 
                If VerifyFields() Then

                    Call RedrawChart()

                End If

                '
                ChartFilterList.Properties.Items.Clear()
                ' Items come only from the first column, with DBNull skipped, as in the wizard
                ' path.
                If Not m_DropDownObjectData Is Nothing Then
                    'load the drop down
                    If m_DropDownObjectData.Rows.Count > 0 Then

                        For Each drDropDown In m_DropDownObjectData.Rows
                            If Not IsDBNull(drDropDown(0)) Then
                                ChartFilterList.Properties.Items.Add(CStr(drDropDown(0)))
                            End If
                        Next

                    End If
                End If
                'set the default text
                Call SetDefaultDropDownListValue()
                '
                m_IsLoading = False
                'redraw
                ChartFilterList.Invalidate()

            Else
                ' e is set on this path, so CStr(e.Result) holds the error text from bw_DoWork.
                m_IsLoading = False

                'Show Error Message
                NorteVo.Globals.bsMessageBox(CStr(e.Result))
            End If
        Catch ex As Exception
            m_IsLoading = False

            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Run Worker Completed")
        Finally

            ' Finally always clears m_IsLoading and hides the spinner, whichever branch ran.
            m_IsLoading = False
            'hide loading circle
            Call HideLoadingCircle()

        End Try

    End Sub

    ''' <summary>
    ''' Display the loading circle.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowLoadingCircle()
        LoadingCircle.Visible = True
        LoadingCircle.Active = True
        ' DoEvents lets the spinner paint before the synchronous web calls block the UI thread. It
        ' also processes any other pending input, so clicks can run their handlers in the middle
        ' of a load.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Hide/de-activate the loading circle
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideLoadingCircle()
        LoadingCircle.Visible = False
        LoadingCircle.Active = False
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Hide the error panel.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.Click

        HideErrorPanel()

    End Sub
    ''' <summary>
    ''' Show error panel with the message.
    ''' </summary>
    ''' <param name="Msg"></param>
    ''' <remarks></remarks>
    Public Sub ShowErrorPanel(ByVal Msg As String)

        ' Centres the panel on the chart width. For example, a 300 pixel chart and the 258 pixel
        ' panel give Left = 150 - 129 = 21. Top 30 keeps the panel below the 25 pixel pnlTop.
        Dim lChartWidth As Integer = 0
        Dim lErrorPanelWidth As Integer = 0

        Try
            lblMessage.Text = Msg

            'position near top center of quad
            lChartWidth = RuntimeChart.Width

            'get width of the panel
            lErrorPanelWidth = pnlError.Width
            'set the error panel to the center of the control
            pnlError.Left = CInt((lChartWidth / 2) - (lErrorPanelWidth / 2))
            pnlError.Top = 30
            pnlError.Visible = True
            ' BringToFront places the panel above the docked chart, grid and text box.
            pnlError.BringToFront()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & Msg & vbCrLf & "Show Error Panel")
        End Try


    End Sub

    ''' <summary>
    ''' Hide the error panel.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub HideErrorPanel()

        ' Called at the start of every RedrawChart, so a shown message clears on each redraw.
        Try
            If Not pnlError Is Nothing Then
                If Not lblMessage Is Nothing Then
                    lblMessage.Text = ""
                End If
                pnlError.Visible = False
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Hide Error Panel")
        End Try

    End Sub

    ''' <summary>
    ''' Refilter the quadrant object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Refilter(ByVal CalledFrom As String)
        Try
            ' Public entry point to refilter from the stored original XML with the current
            ' selection, profile and page-level filter, then repaint the combo text.
            RefreshChartOnFilterEvent("Refilter - " & CalledFrom)
            ChartFilterList.Refresh()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Refilter")
        End Try
    End Sub
    ''' <summary>
    ''' Redraw chart by filtering the data and then bind the filtered xml data to the dataset from xml
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ChartFilterList_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles ChartFilterList.Closed

        ' Closing the popup refilters whether or not the selection changed.
        RefreshChartOnFilterEvent("Chart Filter List Closed")

    End Sub
    ''' <summary>
    ''' Redraw chart by filtering the data and then bind the filtered xml data to the dataset from xml
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ChartFilterList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartFilterList.SelectedIndexChanged

        'only do this when the popup is closed
        If ChartFilterList.IsPopupOpen = False Then
            ' While the popup is open, selection changes are left to the Closed handler, so
            ' browsing the list does not refilter on every item. Changes made with the popup
            ' closed refilter at once.
            RefreshChartOnFilterEvent("Chart Filter List Selected Index Changed")
        End If

    End Sub

    ''' <summary>
    ''' Custom display text if a default field is chosen based on the object title
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ChartFilterList_CustomDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs) Handles ChartFilterList.CustomDisplayText
        ' Builds the combo text as "Title (value, page value)". Example: label "Sales ({Region},
        ' {Area})", selection "East" and page filter "North" on consumer field "Area" give "Sales
        ' (East, North)". Selecting the title placeholder item gives "Sales (North)".
        Dim column As consumerscolumn
        Dim blnFound As Boolean
        'display text
        Dim strDisplay As String = ""
        Dim strTitle As String = ""
        Dim strPageFilter As String = ""


        'default behaviour is to show the current value of the control as text
        e.DisplayText = CStr(e.Value)

        Try
            If m_PageLevelFilterValue Is Nothing Then m_PageLevelFilterValue = ""

            'first, get current title
            If Not Me.m_Quadrant Is Nothing AndAlso Not m_Quadrant.title Is Nothing AndAlso _
                Not m_Quadrant.title.label Is Nothing Then
                strTitle = m_Quadrant.title.label
            End If
            If strTitle.Length > 0 Then
                If InStr(strTitle, " ({") > 0 Then
                    strTitle = strTitle.Substring(0, InStr(strTitle, " ({") - 1)
                End If
            End If


            'add the data value (e.Value is the last item chosen)
            If Not e.Value Is Nothing Then
                strDisplay = CStr(e.Value)
            End If
            If strDisplay Is Nothing Then strDisplay = ""

            'if same as title, make empty
            If strDisplay.ToUpper.Trim = strTitle.ToUpper.Trim Then
                ' A value equal to the base title, ignoring case and surrounding spaces, is the
                ' placeholder added by SetDefaultDropDownListValue, so it is not shown as a value.
                strDisplay = ""
            End If
            strPageFilter = strDisplay
            'display?
            If m_PageLevelFilterValue.Trim <> "" Then
                'if report name is not the filter then add the filter
                If m_PageLevelFilterValue.Trim <> m_CurrentReportName Then
                    'is this value contained in the consumers?
                    blnFound = False
                    ' The page value is left out when it equals the report name, and also when its
                    ' field is not a consumer.
                    column = Nothing
                    For Each column In m_Quadrant.chart.events.consumers
                        If column.name = m_PageLevelFilterField Then
                            blnFound = True
                            Exit For
                        End If
                    Next

                    If blnFound Then
                        If strPageFilter.Trim <> "" Then
                            strPageFilter &= ", "
                        End If
                        strPageFilter &= m_PageLevelFilterValue
                    End If
                End If
            End If

            If strPageFilter.Trim <> "" Then
                strPageFilter = "(" & strPageFilter & ")"
            End If

            If strTitle.Trim <> "" Then
                strPageFilter = strTitle & " " & strPageFilter
            End If

            ' Falls back to the raw value when there is neither title nor filter text.
            If strPageFilter.Trim <> "" Then
                e.DisplayText = strPageFilter
            Else
                'just the filter value
                e.DisplayText = CStr(e.Value)
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Custom Display Text")
        End Try

    End Sub

    ''' <summary>
    ''' Redraw chart by filtering the data and then bind the filtered xml data to the dataset from xml
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshChartOnFilterEvent(ByVal CalledFrom As String)
        ' Rebuilds m_ObjectData from the original XML with the current filters, in the same order
        ' as bw_DoWork: profile, then drop-down, then page level. Unlike the load, the drop-down
        ' value here is the combo's current selection. The profile is fetched from the server on
        ' every call.
        Dim dsResult As System.Data.DataSet
        Dim dsBookProfile As System.Data.DataSet
        Dim strFilteredXML As String = ""
        Dim strFilteredXSD As String = ""
        Dim strBookFilterVariable As String = ""
        Dim blnFound As Boolean
        'used for the bookfilter non default profile
        Dim strColumnName As String = ""
        Dim strOperator As String = ""
        Dim strValue1 As String = ""
        Dim strValue2 As String = ""

        'do nothing while the object is loading
        If m_IsLoading = True Then
            Exit Sub
        End If

        Try

            Application.DoEvents()

            'get the data xml
            strFilteredXML = m_OrigObjectDataXML
            strFilteredXSD = m_OrigObjectDataXSD
            'check for being called for recalc with empty data
            If strFilteredXML Is Nothing Then
                ' Nothing has been loaded yet, so there is nothing to refilter.
                Exit Sub
            End If
            If strFilteredXML.Trim = "" Then
                Exit Sub
            End If

            'first get the bookfiltervariable
            If ChartFilterList.SelectedIndex >= 0 Then
                ' With no selection, no drop-down filter is applied.
                strBookFilterVariable = ChartFilterList.Properties.Items(ChartFilterList.SelectedIndex).ToString()
            End If

            'filter the data source (DSC returns all xml datasets unfiltered)
            Dim qdm As New Documents.QueryDocumentManager

            If m_CurrentBookFilterProfile > 0 Then
                'get the profile details that are needed for filtering.
                Dim webPerformanceBook As New LanreVex.LanreVexWebServices
                webPerformanceBook.Url = m_WebServiceURL
                webPerformanceBook.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
                '
                dsBookProfile = webPerformanceBook.GetProfileById(m_CurrentBookFilterProfile, _
                                                                  NorteVo.Globals.GenCert("GetProfileById"))

                If Not dsBookProfile Is Nothing Then
                    If dsBookProfile.Tables IsNot Nothing AndAlso dsBookProfile.Tables.Count > 0 AndAlso dsBookProfile.Tables(0).TableName = "PROFILES" Then

                        If dsBookProfile.Tables(0).Rows.Count > 0 Then

                            Dim oRow As DataRow = dsBookProfile.Tables(0).Rows(0)
                            If Not IsDBNull(oRow("COLUMN_NAME")) Then
                                strColumnName = CStr(oRow("COLUMN_NAME"))
                            End If
                            If Not IsDBNull(oRow("OPERATOR")) Then
                                strOperator = CStr(oRow("OPERATOR"))
                            End If
                            If Not IsDBNull(oRow("VALUE1")) Then
                                strValue1 = CStr(oRow("VALUE1"))
                            End If
                            If Not IsDBNull(oRow("VALUE2")) Then
                                strValue2 = CStr(oRow("VALUE2"))
                            End If

                            'now have everything we need...
                            If strColumnName.Trim <> "" Then

                                'clear this data
                                strFilteredXML = ""
                                strFilteredXML = qdm.FilterPerformanceBookXML(m_OrigObjectDataXML, strColumnName, _
                                                                              strOperator, strValue1, strValue2)

                            End If
                        End If
                    End If
                End If
            End If

            If strBookFilterVariable Is Nothing Then strBookFilterVariable = ""
            If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""
            If strBookFilterVariable.Trim <> "" And m_DropDownListFieldName.Trim <> "" Then
                'first see if the dropdown field is within this object
                blnFound = False
                Dim column As consumerscolumn = Nothing
                For Each column In m_Quadrant.chart.events.consumers
                    If column.name = m_DropDownListFieldName Then
                        blnFound = True
                        Exit For
                    End If
                Next

                'if found, filter the dataset by the drop down value
                If blnFound Then
                    'filter by the drop down field and the value selected by the user
                    strFilteredXML = qdm.FilterPerformanceBookXML(strFilteredXML, _
                                                                  m_DropDownListFieldName, _
                                                                  "=", _
                                                                  strBookFilterVariable)
                End If
            End If

            'apply filter for the page level filter data
            If m_PageLevelFilterValue Is Nothing Then m_PageLevelFilterValue = ""
            If m_PageLevelFilterField Is Nothing Then m_PageLevelFilterField = ""
            If m_PageLevelFilterValue.Trim <> "" And m_PageLevelFilterField.Trim <> "" Then

                'first see if the page level field is within this object
                blnFound = False
                Dim column As consumerscolumn = Nothing
                For Each column In m_Quadrant.chart.events.consumers
                    If column.name = m_PageLevelFilterField Then
                        blnFound = True
                        Exit For
                    End If
                Next

                'if found, filter the dataset by the page level value
                If blnFound Then
                    'apply filter
                    strFilteredXML = qdm.FilterPerformanceBookXML(strFilteredXML, _
                                                                  m_PageLevelFilterField, _
                                                                  "=", _
                                                                  m_PageLevelFilterValue)
                End If

            End If

            'get the new recordset 
            dsResult = qdm.DataSetFromPerformanceBookDataFile(strFilteredXML, strFilteredXSD)

            'check for a datatable to get
            m_ObjectData = Nothing
            If Not dsResult Is Nothing Then
                ' Here exactly one table is required, while bw_DoWork accepts the first of any
                ' number. When no such table results, m_ObjectData becomes Nothing and the grid is
                ' emptied.
                If dsResult.Tables IsNot Nothing AndAlso dsResult.Tables.Count = 1 Then
                    'get the datatable...
                    m_ObjectData = dsResult.Tables(0)
                End If
            End If

            'bind to the datagrid
            Grid.DataSource = m_ObjectData

            'verify the fields 
            If VerifyFields() Then

                Call RedrawChart()

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Refresh Chart On Filter Event")
        End Try
    End Sub

    Private Sub btnCube_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCube.Click
        '
        ' configure cube web server location address
        '
        Dim cubeForm As CubeURLForm
        '
        'access the quadobject
        If Not Me.m_Quadrant Is Nothing Then
            ' Nothing values show as empty text. The quadrant keeps its values unless the form
            ' reports Status.
            Try
                cubeForm = New CubeURLForm(m_WebServiceURL, m_AppSeparator)
                cubeForm.CurrentUserId = m_CurUserId
                If m_Quadrant.cubeURL Is Nothing Then
                    cubeForm.URL = ""
                Else
                    cubeForm.URL = m_Quadrant.cubeURL
                End If
                If m_Quadrant.cubeTip Is Nothing Then
                    cubeForm.BubbleHelpText = ""
                Else
                    cubeForm.BubbleHelpText = m_Quadrant.cubeTip
                End If
                cubeForm.ShowDialog()
                If cubeForm.Status Then
                    m_Quadrant.cubeURL = cubeForm.URL()
                    m_Quadrant.cubeTip = cubeForm.BubbleHelpText
                End If
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Cube")
            End Try
            cubeForm = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Context menu items reuse the button handlers, so both paths behave the same.
    ''' </summary>
    Private Sub ChartViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartViewToolStripMenuItem.Click
        Call btnChart_Click(sender, e)
    End Sub

    Private Sub DataGridViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridViewToolStripMenuItem.Click
        Call btnDataGrid_Click(sender, e)
    End Sub

    Private Sub LearnMoreViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LearnMoreViewToolStripMenuItem.Click
        Call btnLearnMore_Click(sender, e)
    End Sub

    Private Sub ZoomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomToolStripMenuItem.Click
        Call btnZoom_Click(sender, e)

    End Sub

    Private Sub MoveQuadrantToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveQuadrantToolStripMenuItem.Click
        Call lblDragDrop_Click(sender, e)
    End Sub

    Private Sub ConfigureEventConsumersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigureEventConsumersToolStripMenuItem.Click
        Call btnConfigureEvents_Click(sender, e)
    End Sub

    Private Sub ConfigureURLLinkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigureURLLinkToolStripMenuItem.Click
        Call btnCube_Click(sender, e)
    End Sub

    Private Sub RemoveQuadrantToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveQuadrantToolStripMenuItem.Click
        Call lblDelete_Click(sender, e)
    End Sub

    ''' <summary>
    ''' This function gets properties data for the selected quadrant.The data is loaded 
    ''' into the Quadrant properties form.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        ' Reads the home folders and the query and source paths fresh from the server and shows
        ' them relative to m_BlueSkyHome. The edited title and cube settings are saved only when
        ' the form reports Status.
        Dim m_ScreenshotGenerator As New ScreenshotGenerator
        Dim QuadPropertiesFrm As QuadrantProperties
        Dim QueryPath As NorteVo.Parsers.GetQueryPath
        Dim Sources As NorteVo.Parsers.GetSourceFromQuery
        Dim strResults As String = ""
        Dim MainQuery As String, FilterQuery As String, MainQueryWorld As String, FilterQueryWorld As String

        QuadPropertiesFrm = New QuadrantProperties
        MainQuery = ""
        FilterQuery = ""
        MainQueryWorld = ""
        FilterQueryWorld = ""

        Try
            'close the context menu before launching the properties form
            Me.ContextMenuStrip1.Close()
            ' The menu is closed and messages are pumped so the menu is not captured in the
            ' screenshot below.
            Application.DoEvents()

            Dim BSES As New LanreVex.LanreVexWebServices
            BSES.Url = m_WebServiceURL
            BSES.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            strResults = BSES.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))

            Dim parse As New NorteVo.Parsers.GetBlueSkyHomes(strResults, m_AppSeparator)

            'get the home folders
            m_BlueSkyHome = parse.BlueSkyHome
            m_PerformanceBookHome = parse.PerformanceBookHome

            If CStr(m_BlueSkyHome.Chars(m_BlueSkyHome.Length - 1)) <> "\" Then
                m_BlueSkyHome &= "\"
            End If

            If CStr(m_PerformanceBookHome.Chars(m_PerformanceBookHome.Length - 1)) <> "\" Then
                m_PerformanceBookHome &= "\"
            End If

            'main quadrant query path.

            If m_Quadrant.QueryId Is Nothing Then m_Quadrant.QueryId = ""

            If Not m_Quadrant.QueryId.Trim = "" Then
                'main query path
                strResults = BSES.GetQueryPath(CInt(m_Quadrant.QueryId), _
                                        NorteVo.Globals.GenCert("GetQueryPath"))

                QueryPath = New NorteVo.Parsers.GetQueryPath(strResults, m_AppSeparator)
                MainQuery = QueryPath.QueryPath
                ' Replace with vbTextCompare removes the home prefix ignoring case, unlike the
                ' String.Replace in LoadAsync. For example, "C:\BS\Queries\Sales.xml" with home
                ' "c:\bs\" gives "Queries\Sales.xml".
                MainQuery = Replace(MainQuery, m_BlueSkyHome, "", , , vbTextCompare)

                'main query source path on the world
                strResults = BSES.GetSourceFromQuery(CInt(m_Quadrant.QueryId), _
                                                        NorteVo.Globals.GenCert("GetSourceFromQuery"))

                Sources = New NorteVo.Parsers.GetSourceFromQuery(strResults, m_AppSeparator)

                MainQueryWorld = Sources.SourcePath
                MainQueryWorld = Replace(MainQueryWorld, m_BlueSkyHome, "", , , vbTextCompare)
            Else
                MainQuery = ""
            End If

            'filter quadrant query path.
            'title object could be a child object!
            If m_Quadrant.title Is Nothing Then
                m_Quadrant.title = New quadranttitle
            End If
            If m_Quadrant.title.QueryId Is Nothing Then
                m_Quadrant.title.QueryId = ""
            End If

            If Not m_Quadrant.title.QueryId.Trim = "" Then
                'filter query path
                strResults = BSES.GetQueryPath(CInt(m_Quadrant.title.QueryId), _
                                        NorteVo.Globals.GenCert("GetQueryPath"))
                QueryPath = New NorteVo.Parsers.GetQueryPath(strResults, m_AppSeparator)
                If Not QueryPath.QueryPath Is Nothing Then

                    FilterQuery = Replace(QueryPath.QueryPath, m_BlueSkyHome, "", , , vbTextCompare)

                    'filter query source path on the world
                    strResults = BSES.GetSourceFromQuery(CInt(m_Quadrant.title.QueryId), _
                                                            NorteVo.Globals.GenCert("GetSourceFromQuery"))
                    Sources = Nothing
                    Sources = New NorteVo.Parsers.GetSourceFromQuery(strResults, m_AppSeparator)
                    FilterQueryWorld = Sources.SourcePath
                    FilterQueryWorld = Replace(FilterQueryWorld, m_BlueSkyHome, "", , , vbTextCompare)

                End If
            End If


            If BSES IsNot Nothing Then
                BSES.Dispose()
                BSES = Nothing
            End If

            'evaluate all variables before sending the quadrant properties
            If MainQuery Is Nothing Then
                MainQuery = ""
            End If

            If MainQueryWorld Is Nothing Then
                MainQueryWorld = ""
            End If

            If FilterQuery Is Nothing Then
                FilterQuery = ""
            End If

            If FilterQueryWorld Is Nothing Then
                FilterQueryWorld = ""
            End If

            'Take a screenshot of quadrant
            m_ScreenshotGenerator.Window = Me.Handle
            QuadPropertiesFrm.ScreenShot.BackgroundImage = m_ScreenshotGenerator.ResizeBitmapLargeQuadrant(m_ScreenshotGenerator.Capture())



            'Update some of the properties form textboxes with quadrant data
            QuadPropertiesFrm.txtTitle.Text = StripTitleVariables(m_Quadrant.title.label)
            QuadPropertiesFrm.txtCubeURL.Text = m_Quadrant.cubeURL
            QuadPropertiesFrm.txtCubeHelp.Text = m_Quadrant.cubeTip
            QuadPropertiesFrm.lblMainQueryValue.Text = MainQuery
            QuadPropertiesFrm.lblMainQueryWorldValue.Text = MainQueryWorld
            QuadPropertiesFrm.lblFilterQueryValue.Text = FilterQuery
            QuadPropertiesFrm.lblFilterQueryWorldValue.Text = FilterQueryWorld

            QuadPropertiesFrm.ShowDialog()

            If QuadPropertiesFrm.Status Then
                ' The form edits the stripped title, and BuildTitle adds the variable suffix back
                ' before the label is stored.
                BuildTitle(QuadPropertiesFrm.txtTitle.Text)
                m_Quadrant.cubeURL = QuadPropertiesFrm.txtCubeURL.Text
                m_Quadrant.cubeTip = QuadPropertiesFrm.txtCubeHelp.Text
                ' Repaint so the combo shows the new title.
                ChartFilterList.Refresh()
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Quadrant Properties")
        End Try
    End Sub

    ''' <summary>
    ''' This function parses the title to strip the variables included
    ''' </summary>
    ''' <param name="FullTitle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StripTitleVariables(ByVal FullTitle As String) As String
        ' This cuts at "({" without the leading space, so that space stays. For "Sales
        ' ({Region})", InStr returns 7 and Substring(0, 6) gives "Sales ". Nothing and blank input
        ' are returned unchanged.
        Dim strTitle As String = ""

        If FullTitle Is Nothing Then Return FullTitle

        If FullTitle.Trim = "" Then Return FullTitle

        'set title to full title
        strTitle = FullTitle

        'get smaller value
        If InStr(FullTitle, "({") > 0 Then
            strTitle = FullTitle.Substring(0, InStr(FullTitle, "({") - 1)
        End If

        Return strTitle

    End Function

    ''' <summary>
    ''' raise the DblClick event.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ConfigurationWizardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigurationWizardToolStripMenuItem.Click
        'raise the DblClick event
        RaiseEvent DblClick(m_PageQuadrant)
    End Sub
#End Region


End Class
