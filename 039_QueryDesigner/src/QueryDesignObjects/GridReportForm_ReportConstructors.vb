' Two constructors prepare the report grid form. Each builds its designer components first, then
' resets the loading, charting and error-tracking state and attaches a report object. One
' constructor creates a new report from connection and mode arguments; the other takes an existing
' report and overwrites its user, URL and init mode. Both leave the form flagged as loading, with
' the price-list and forecast selectors hidden and "Run & Save Cube" as the chosen run mode.
Imports System.Drawing
Imports System.Collections
Imports System.Windows.Forms

Imports PelreTo
Imports BeldeTia
Imports CRWizard.CRWizard
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports BrasaZa

Imports FPLibClassLib
Imports System.Data.SqlClient

Imports QueryDesigner.Classes.Common
Imports CyroVia
Imports NorteVo
Imports DevExpress.Printing

Imports QueryDesigner.QueryDesignObjects
Imports QueryDesigner.QueryDesignObjects.BaseFunctions
Imports Infragistics.Win.UltraWinGrid

Namespace QueryDesignObjects
    Partial Public Class GridReportForm
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' These start as empty strings, so reading them before any load yields "" rather than
        ''' Nothing.
        ''' </summary>
        Private m_LastLoadOverview As String = ""
        Private m_LastLoadStatusMsg As String = ""


#Region " Events "

#End Region

        Public Sub New(ByVal WebServiceURL As String, ByVal CurrentUserId As Integer, ByVal ConnectType As QueryDesigner.Documents.BlueSkyOlapReport.ConnectivityTypes, ByVal InitAs As QueryDesigner.Documents.BlueSkyOlapReport.InitModes, ByVal ReportType As QueryDesigner.Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes)
            InitializeComponent()
            ' The three run modes form one comma-separated string; the text later put in
            ' cboRunModes.EditValue must match one of these entries exactly.
            RunModeOptions = "Run Direct,Run via Web Service,Run & Save Cube"
            m_ConfigureForDemandPlanning = False
            m_ConfigureForDataSet = False
            m_ChartDateMeasurement = ChartDateMeasurements.Monthly
            lockChanges = False
            ' The form starts in the loading state; neither constructor clears it.
            m_IsLoading = True
            m_InLoadingWorkbook = False
            m_HideAllChartingFlag = False
            m_AlreadyAskedToSaveFlag = False
            LOAD_KEY = ""
            ' A fresh table is made on each construction, so errored-function entries are never
            ' shared between form instances.
            m_ErroredFunctions = New Hashtable()
            ' m_CurUserName is read here before either constructor assigns it.
            m_Report = New QueryDesigner.Documents.BlueSkyOlapReport(WebServiceURL, CurrentUserId, m_CurUserName, ConnectType, InitAs, ReportType)
            ' Event handlers are set up only after m_Report is assigned.
            SetupEventHandlers()
            m_IsToolbarVisible = True
            Bar1.Visible = m_IsToolbarVisible
            CurrentWorkbookPath = ""
            m_IsLoadPriceList = False
            m_IsLoadForecastMeasure = False
            m_Scope = ScopeTypes.Enterprise
            m_OverrideLocalConnection = Nothing
            InitDefaultGridOptions()
            ShowChartRelatedToolbarItems = False
            ' The price-list and forecast selectors stay hidden, matching the load flags set to
            ' False above.
            cboPriceLists.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            cboShowForecastIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            NorteVo.Globals.ValidateMyDocumentsPath("BlueSkyAnalytics")
            cboRunModes.EditValue = "Run & Save Cube"
            cboRunModes.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            lblHeader1.Text = ""
            lblHeader2.Text = ""
        End Sub

        Public Sub New(ByVal ReportObject As QueryDesigner.Documents.BlueSkyOlapReport, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String, ByVal WebServiceURL As String)
            InitializeComponent()
            RunModeOptions = "Run Direct,Run via Web Service,Run & Save Cube"
            m_ConfigureForDemandPlanning = False
            m_ConfigureForDataSet = False
            m_ChartDateMeasurement = ChartDateMeasurements.Monthly
            lockChanges = False
            m_IsLoading = True
            m_InLoadingWorkbook = False
            m_HideAllChartingFlag = False
            LOAD_KEY = ""
            m_ErroredFunctions = New Hashtable()
            m_Report = ReportObject
            ' The passed report keeps its content, but its user, URL and init mode are replaced by
            ' the arguments. InitMode is forced to ExistingReport whatever it held before.
            m_Report.CurrentUserId = CurrentUserId
            m_Report.CurrentUserName = CurrentUserName
            m_Report.InitMode = QueryDesigner.Documents.BlueSkyOlapReport.InitModes.ExistingReport
            m_Report.WebServiceURL = WebServiceURL
            SetupEventHandlers()
            m_IsToolbarVisible = True
            Bar1.Visible = m_IsToolbarVisible
            CurrentWorkbookPath = ""
            m_Scope = ScopeTypes.Enterprise
            m_OverrideLocalConnection = Nothing
            cboRunModes.EditValue = "Run & Save Cube"
            ShowChartRelatedToolbarItems = False
            NorteVo.Globals.ValidateMyDocumentsPath("BlueSkyAnalytics")
            cboPriceLists.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            cboShowForecastIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            cboRunModes.EditValue = "Run & Save Cube"
            cboRunModes.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            ' Unlike the first constructor, the grid defaults are applied only after the toolbar
            ' and combo setup.
            InitDefaultGridOptions()
            lblHeader1.Text = ""
            lblHeader2.Text = ""
        End Sub

    End Class
End Namespace
