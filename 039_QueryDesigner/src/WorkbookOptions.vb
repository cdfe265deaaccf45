Imports System.ComponentModel
Imports QueryDesigner.Documents

''' <summary>
''' The options of a workbook view and its report: general behaviour, chart, axes, titles, KPI
''' thresholds, custom Y axis labels and the data editor that the report opens. The caller fills the
''' properties, shows the dialog and copies them back only when Status is True. Each tab but the last
''' two lists the properties of its category (the tab's text) in a property grid.
''' </summary>
Public Class WorkbookOptions

    Private m_Status As Boolean
    Private m_WebServiceURL As String = ""
    Private m_Timeout As Integer
    Private m_AppSeparator As String = ""
    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String = ""
    Private m_IsOwner As Boolean = True
    Private m_EditorChangedFlag As Boolean
    Private m_CustomYAxisLabels As DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' With the web service and the user, the Editor tab can pick the report's editor from the
    ''' server; only the report's owner may change it.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal TimeoutInSeconds As Integer, ByVal AppSeparator As String, _
                   ByVal CurrentUserId As Integer, ByVal CurrentUserName As String, ByVal IsOwner As Boolean)
        Me.New()
        m_WebServiceURL = WebServiceURL
        m_Timeout = TimeoutInSeconds
        m_AppSeparator = AppSeparator
        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName
        m_IsOwner = IsOwner
    End Sub

    Private Sub WorkbookOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
        For Each Page As TabPage In New TabPage() {tabGeneral, tabChart, tabAxes, tabTitles, tabKPI}
            Dim Grid As New PropertyGrid
            Grid.Dock = DockStyle.Fill
            Grid.ToolbarVisible = False
            Grid.BrowsableAttributes = New AttributeCollection(New CategoryAttribute(Page.Text))
            Grid.SelectedObject = Me
            Page.Controls.Add(Grid)
        Next
        grdYAxisLabels.DataSource = m_CustomYAxisLabels
        ShowEditor()
    End Sub

#Region " Tabs "

    ''' <summary>
    ''' Demand planning workbooks open no data editor, so the Editor tab goes.
    ''' </summary>
    Public Sub ConfigureForDemandPlanning()
        tabsOptions.TabPages.Remove(tabEditor)
    End Sub

    ''' <summary>
    ''' An analytics grid workbook has every tab, the data editor's among them.
    ''' </summary>
    Public Sub ConfigureForAnalyticsGridWorkbook()
        If Not tabsOptions.TabPages.Contains(tabEditor) Then tabsOptions.TabPages.Add(tabEditor)
    End Sub

    Public Property KPITabVisible() As Boolean
        Get
            Return tabsOptions.TabPages.Contains(tabKPI)
        End Get
        Set(ByVal value As Boolean)
            If value And Not tabsOptions.TabPages.Contains(tabKPI) Then
                tabsOptions.TabPages.Insert(tabsOptions.TabPages.IndexOf(tabTitles) + 1, tabKPI)
            ElseIf Not value Then
                tabsOptions.TabPages.Remove(tabKPI)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Index among the tabs that are shown; one out of range leaves the selection.
    ''' </summary>
    Public Sub SetActiveTab(ByVal Index As Integer)
        If Index >= 0 And Index < tabsOptions.TabPages.Count Then tabsOptions.SelectedIndex = Index
    End Sub

#End Region

#Region " General "
    <Category("General")> Public Property AllowCrossGroupVariation As Boolean
    <Category("General")> Public Property UseWhitePrintView As Boolean
    <Category("General")> Public Property HorizontalScrolling As BlueSkyOlapReportView.HorizontalScrollingOptions
    <Category("General")> Public Property HideEmptyRows As Boolean
    <Category("General")> Public Property AllowRowColumnHighlighting As Boolean
    <Category("General")> Public Property UseDblClickToActivateCell As Boolean
    <Category("General")> Public Property PowerPointDragOption As BlueSkyOlapReportView.cPowerPointDragOptions
    <Category("General")> Public Property HideChart As Boolean
    <Category("General")> Public Property LockChart As Boolean
    <Category("General")> Public Property GlobalFiltersEnabled As Boolean
    <Category("General")> Public Property LoggingFlag As Boolean
    <Category("General")> Public Property DownloadZENTAVIOLog As Boolean
#End Region

#Region " Chart "
    <Category("Chart")> Public Property ShowLabels As Boolean
    <Category("Chart")> Public Property ShowLabelBorders As Boolean
    <Category("Chart")> Public Property ShowArgumentWithData As Boolean
    <Category("Chart")> Public Property PercentFormat As String
    <Category("Chart")> Public Property ShowLegend As Boolean
    <Category("Chart")> Public Property LegendAlignmentHorizontal As String
    <Category("Chart")> Public Property LegendAlignmentVertical As String
    <Category("Chart")> Public Property LineMarker As String
    <Category("Chart")> Public Property RotateChart As Boolean
    <Category("Chart")> Public Property BackgroundColor1 As String
    <Category("Chart")> Public Property BackgroundColor2 As String
    <Category("Chart")> Public Property ShowChartTitles As Boolean
    <Category("Chart")> Public Property ChartTitleText1 As String
    <Category("Chart")> Public Property ChartTitleFontSize1 As Integer
    <Category("Chart")> Public Property ChartTitleColor1 As String
    <Category("Chart")> Public Property ChartTitleText2 As String
    <Category("Chart")> Public Property ChartTitleFontSize2 As Integer
    <Category("Chart")> Public Property ChartTitleColor2 As String
#End Region

#Region " Axes "
    <Category("Axes")> Public Property XAxisLabelVisible As Boolean
    <Category("Axes")> Public Property XAxisReverse As Boolean
    <Category("Axes")> Public Property XAxisStaggered As Boolean
    <Category("Axes")> Public Property XAxisAngle As Integer
    <Category("Axes")> Public Property XAxisNumericFormat As String
    <Category("Axes")> Public Property XAxisNumericPrecision As Integer
    <Category("Axes")> Public Property XAxisDateFormat As String
    <Category("Axes")> Public Property XAxisRangeAuto As Boolean
    <Category("Axes")> Public Property XAxisRangeMinValue As Decimal
    <Category("Axes")> Public Property XAxisRangeMaxValue As Decimal
    <Category("Axes")> Public Property XAxisTitleText As String
    <Category("Axes")> Public Property XAxisTitleSize As Integer
    <Category("Axes")> Public Property XAxisTitleColor As String
    <Category("Axes")> Public Property YAxisLabelVisible As Boolean
    <Category("Axes")> Public Property YAxisReverse As Boolean
    <Category("Axes")> Public Property YAxisStaggered As Boolean
    <Category("Axes")> Public Property YAxisAngle As Integer
    <Category("Axes")> Public Property YAxisNumericFormat As String
    <Category("Axes")> Public Property YAxisNumericPrecision As Integer
    <Category("Axes")> Public Property YAxisDateFormat As String
    <Category("Axes")> Public Property YAxisRangeAuto As Boolean
    <Category("Axes")> Public Property YAxisRangeMinValue As Decimal
    <Category("Axes")> Public Property YAxisRangeMaxValue As Decimal
    <Category("Axes")> Public Property YAxisTitleText As String
    <Category("Axes")> Public Property YAxisTitleSize As Integer
    <Category("Axes")> Public Property YAxisTitleColor As String
#End Region

#Region " Titles "
    <Category("Titles")> Public Property ShowReportTitles As Boolean
    <Category("Titles")> Public Property ReportTitleText1 As String
    <Category("Titles")> Public Property ReportTitleFontSize1 As Integer
    <Category("Titles")> Public Property ReportTitleColor1 As String
    <Category("Titles")> Public Property ReportTitleText2 As String
    <Category("Titles")> Public Property ReportTitleFontSize2 As Integer
    <Category("Titles")> Public Property ReportTitleColor2 As String
#End Region

#Region " KPI "
    <Category("KPI")> Public Property KPIPercLessThan As Integer
    <Category("KPI")> Public Property KPIPercBetweenMin As Integer
    <Category("KPI")> Public Property KPIPercBetweenMax As Integer
    <Category("KPI")> Public Property KPIPercGreaterThan As Integer
#End Region

#Region " Y axis labels and editor "

    ''' <summary>
    ''' The custom Y axis labels as CustomAxisLabels.GetDataTable gives them (Value, DisplayText),
    ''' edited in place on their tab.
    ''' </summary>
    Public Property CustomYAxisLabels() As DataTable
        Get
            Return m_CustomYAxisLabels
        End Get
        Set(ByVal value As DataTable)
            m_CustomYAxisLabels = value
        End Set
    End Property

    Public Property EditorId As Integer
    Public Property EditorName As String = ""
    Public Property EditorEnabled As Boolean

    ''' <summary>
    ''' True once another editor was chosen or the editor was removed, so that the caller drops the
    ''' editor it has open.
    ''' </summary>
    Public ReadOnly Property EditorChangedFlag() As Boolean
        Get
            Return m_EditorChangedFlag
        End Get
    End Property

    Private Sub ShowEditor()
        lblEditorName.Text = IIf(EditorName Is Nothing OrElse EditorName = "", "(none)", EditorName)
        chkEditorEnabled.Checked = EditorEnabled
        btnChooseEditor.Enabled = m_IsOwner
        btnRemoveEditor.Enabled = m_IsOwner And EditorId <> 0
    End Sub

    Private Sub btnChooseEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseEditor.Click
        Dim frm As New SelectEditorList(m_WebServiceURL, m_Timeout, m_AppSeparator, m_CurrentUserId, m_CurrentUserName)
        frm.ShowDialog()
        If frm.Status AndAlso CInt(frm.SelectedEditorId) <> EditorId Then
            EditorId = CInt(frm.SelectedEditorId)
            EditorName = frm.SelectedEditorName
            m_EditorChangedFlag = True
            ShowEditor()
        End If
    End Sub

    Private Sub btnRemoveEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveEditor.Click
        EditorId = 0
        EditorName = ""
        EditorEnabled = False
        m_EditorChangedFlag = True
        ShowEditor()
    End Sub

    Private Sub chkEditorEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEditorEnabled.CheckedChanged
        EditorEnabled = chkEditorEnabled.Checked
    End Sub

#End Region

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        grdYAxisLabels.EndEdit()
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

End Class
