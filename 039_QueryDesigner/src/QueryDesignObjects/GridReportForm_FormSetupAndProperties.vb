' Sets up the grid report form around one report object, held in m_Report. Each constructor either
' creates a new offline report or adopts one from the caller, then attaches the report's status,
' results and exception events and sets toolbar defaults. Load runs InitForm, which builds view
' tabs for new reports, restores the saved bar layout and hides buttons according to scope.
' m_IsLoading stays True from construction until Load finishes. FormClosing decides from init
' mode, demand-planning flag, connectivity and ownership whether to prompt for a save, and CleanUp
' releases the grid and dataset results. ConfigureUIForDemandPlanning reshapes the toolbar, chart
' and context menu for forecasting.
Imports System.IO
Imports System.Xml.Serialization
Imports BrasaZa.DatabaseClasses
Imports NorteVo.Globals
Imports System.Drawing.Printing
Imports NorteVo
Imports QueryDesigner.Documents
Imports QueryDesigner.ExceptionsObjects
Imports QueryDesigner.ControlObjects
Imports QueryDesigner.QueryDesignObjects
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports CyroVia
Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.Utils
Imports DevExpress.Skins
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraNavBar
Imports DevExpress.LookAndFeel
Imports NorteVo.Wizard.frmReportWizard
Imports VIS
Imports VIS.SkinUtils
Imports System.ComponentModel
Imports System.Collections.Generic
Imports Bars = DevExpress.XtraBars


Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits XtraForm

#Region "Report & Form Specific Declarations"

    ''' <summary>
    ''' Builds a form for a brand-new report. It creates its own report in NewReport mode with user
    ''' id 0 and offline connectivity, so FormClosing never prompts for it unless those values are
    ''' changed later.
    ''' </summary>
    Public Sub New(ByVal OpenType As OpenTypes)
        InitializeComponent()
        ' Comma-separated list of run modes; the combo below is preset to the last entry.
        RunModeOptions = "Run Direct,Run via Web Service,Run & Save Cube"

        m_ConfigureForDemandPlanning = False
        m_ConfigureForDataSet = False
        m_ChartDateMeasurement = ChartDateMeasurements.Monthly
        lockChanges = False
        m_IsLoading = True
        m_InLoadingWorkbook = False
        m_HideAllChartingFlag = False
        LOAD_KEY = ""
        m_ErroredFunctions = New Hashtable

        ' The report must exist before SetupEventHandlers runs, because AddHandler on a Nothing
        ' m_Report throws a NullReferenceException.
        m_Report = New BlueSkyOlapReport
        m_Report.CurrentUserId = 0
        m_Report.InitMode = BlueSkyOlapReport.InitModes.NewReport
        m_Report.InitAfterOpen("", BlueSkyOlapReport.ConnectivityTypes.Offline, 0, "")

        m_OpenType = OpenType
        m_Report.WebServiceURL = ""

        Call SetupEventHandlers()

        m_IsToolbarVisible = True
        Me.Bar1.Visible = m_IsToolbarVisible

        CurrentWorkbookPath = ""
        m_Scope = ScopeTypes.Enterprise

        m_OverrideLocalConnection = Nothing
        Me.cboRunModes.EditValue = "Run & Save Cube"

        ' Goes through the property setter, which hides the chart-type, palette and transparency
        ' buttons together.
        ShowChartRelatedToolbarItems = False

        ' These two combos stay hidden unless ConfigureUIForDemandPlanning shows them.
        Me.cboPriceLists.Visibility = Bars.BarItemVisibility.Never
        Me.cboShowForecastIn.Visibility = Bars.BarItemVisibility.Never

        NorteVo.Globals.ValidateMyDocumentsPath("BlueSkyAnalytics")
        Me.cboRunModes.EditValue = "Run & Save Cube"
        Me.cboRunModes.Visibility = Bars.BarItemVisibility.Always

        ' Only this constructor applies the read-only, cell-select grid defaults; the
        ' existing-report constructor leaves the designer settings as they are.
        InitDefaultGridOptions()

        Me.lblHeader1.Text = ""
        Me.lblHeader2.Text = ""
    End Sub

    ''' <summary>
    ''' Builds a form around a report supplied by the caller in ExistingReport mode. The
    ''' demand-planning and dataset flags are not reset here, so they keep their Boolean defaults of
    ''' False unless a caller sets them before Load.
    ''' </summary>
    Public Sub New(ByVal ReportObject As BlueSkyOlapReport, _
                   ByVal Scope As ScopeTypes, _
                   ByVal OpenType As OpenTypes)

        InitializeComponent()
        RunModeOptions = "Run Direct,Run via Web Service,Run & Save Cube"

        m_IsLoading = True
        m_InLoadingWorkbook = False
        LOAD_KEY = ""
        m_ErroredFunctions = New Hashtable

        ' Must be assigned before SetupEventHandlers; a Nothing ReportObject makes that call
        ' throw.
        m_Report = ReportObject
        ' With user id -1, FormClosing prompts only when the report's OwnerId is also -1 and it is
        ' Online.
        m_Report.CurrentUserId = -1
        m_Report.InitMode = BlueSkyOlapReport.InitModes.ExistingReport

        m_Report.WebServiceURL = ""

        Call SetupEventHandlers()

        m_IsToolbarVisible = True
        Me.Bar1.Visible = m_IsToolbarVisible
        CurrentWorkbookPath = ""

        m_OverrideLocalConnection = Nothing

        ' The form takes the given scope. When it is LocalOnly, the report is set Offline and the
        ' user is -1. As a result, FormClosing skips the save prompt unless Connectivity is later
        ' set Online, and InitForm hides the LocalOnly buttons.
        m_Scope = Scope
        If m_Scope = ScopeTypes.LocalOnly AndAlso Not m_Report Is Nothing Then
            m_Report.Connectivity = BlueSkyOlapReport.ConnectivityTypes.Offline
            m_Report.CurrentUserId = -1
        End If

        m_OpenType = OpenType

        NorteVo.Globals.ValidateMyDocumentsPath("BlueSkyAnalytics")

        Me.lblHeader1.Text = ""
        Me.lblHeader2.Text = ""
        Me.cboRunModes.EditValue = "Run & Save Cube"
        Me.cboRunModes.Visibility = Bars.BarItemVisibility.Always

        Me.lblHeader1.Text = ""
        Me.lblHeader2.Text = ""

    End Sub

    ''' <summary>
    ''' Once loading has finished, reports through UpdateRunningIcons whether the report's
    ''' background worker is busy: True, True while it runs and False, False otherwise. No event is
    ''' raised while m_IsLoading is still True or when there is no report or dataset manager.
    ''' </summary>
    Private Sub GridReportForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If m_IsLoading = False Then
            If Not m_Report Is Nothing AndAlso Not m_Report.DatasetManager Is Nothing Then
                If m_Report.DatasetManager.BackgroundRunWorker.IsBusy = True Then
                    RaiseEvent UpdateRunningIcons(Me, True, True)
                Else
                    RaiseEvent UpdateRunningIcons(Me, False, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs InitForm first and clears m_IsLoading only afterwards, so Activated raises no icon
    ''' events until initialization is done. It reapplies the toolbar visibility because
    ''' IsToolbarVisible may have been set between construction and load.
    ''' </summary>
    Private Sub PivotReportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Bar1.Visible = m_IsToolbarVisible

        Call InitForm()

        m_CancelledClose = False
        m_CloseMe = False
        m_IsLoading = False
        p = Point.Empty
        ' Grid-line color is the skin's translation of ControlDark, so it follows the active look
        ' and feel.
        m_GridLinesColor = CommonSkins.GetSkin(Me.LookAndFeel).TranslateColor(SystemColors.ControlDark)
        m_UseWhitePrintView = False
        Me.lblSummation.Caption = ""

        Me.LoadRunModeCombo()

    End Sub

    ''' <summary>
    ''' Prompts for a save only when every check below passes: not already asked, a report exists,
    ''' the init mode is not DSSReportFile, the form is not configured for demand planning, the
    ''' report is Online, and OwnerId equals CurrentUserId. If any check fails, the form closes
    ''' without a prompt and without CleanUp. Yes raises SaveEvent and closes, Cancel keeps the form
    ''' open, and No closes connections and runs CleanUp.
    ''' </summary>
    Private Sub PivotReportForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Result As NorteVo.bsMsgBox.ReturnValues
        Dim CleanUpBeforeClose As Boolean

        CleanUpBeforeClose = False

        ' In this scenario, the user clicked the X button on the form.
        ' So we want to ask them if they want to save changes here.
        If Not m_AlreadyAskedToSaveFlag Then
            ' Brings this form forward and processes pending messages before the modal box
            ' appears.
            Me.Activate()
            Application.DoEvents()
            If Not m_Report Is Nothing Then
                If m_Report.InitMode <> BlueSkyOlapReport.InitModes.DSSReportFile Then
                    If m_ConfigureForDemandPlanning = False Then
                        If m_Report.Connectivity = BlueSkyOlapReport.ConnectivityTypes.Online Then
                            If m_Report.OwnerId = m_Report.CurrentUserId Then
                                Result = NorteVo.Globals.bsMessageBox("Save Workbook: " & Me.ReportDoc.ReportName & "?", _
                                                     NorteVo.bsMsgBox.Buttons.Yes_No_Cancel, _
                                                     bsMsgBox.MsgBoxStyle.DefaultButton1, _
                                                     "Save?")

                                If Result = bsMsgBox.ReturnValues.Yes Then
                                    ' Setting the flag first means a second FormClosing pass, for
                                    ' example one started by SaveEvent, skips the prompt. The Yes
                                    ' path does not call CleanUp.
                                    m_AlreadyAskedToSaveFlag = True
                                    FireWorkbookInfoEventToClearIt()
                                    If Not m_Report Is Nothing Then
                                        ' The layout type is forced to GRID before SaveEvent so
                                        ' the save records this form's layout kind.
                                        m_Report.LayoutType = BlueSkyOlapReport.LayoutTypes.GRID
                                    End If
                                    CleanUpBeforeClose = False
                                    m_CloseMe = True
                                    RaiseEvent UpdateRunningIcons(Me, False, False)
                                    RaiseEvent SaveEvent(Me)
                                    Application.DoEvents()
                                    e.Cancel = False
                                End If

                                If Result = bsMsgBox.ReturnValues.CANCEL Then
                                    CleanUpBeforeClose = False
                                    m_CloseMe = False
                                    m_CancelledClose = True
                                    ' The flag is reset on Cancel so the next close attempt asks
                                    ' again; CancelledClose lets the host see that the close was
                                    ' refused.
                                    m_AlreadyAskedToSaveFlag = False
                                    e.Cancel = True
                                End If

                                If Result = bsMsgBox.ReturnValues.No Then
                                    CleanUpBeforeClose = True
                                    m_CloseMe = True
                                    FireWorkbookInfoEventToClearIt()
                                    m_AlreadyAskedToSaveFlag = True
                                    ' On No, the connections are closed here and CleanUp runs at
                                    ' the end of the handler.
                                    m_Report.DatasetManager.CloseConnections()
                                    RaiseEvent UpdateRunningIcons(Me, False, False)
                                    e.Cancel = False
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' When the question was already answered, only the running icons are reset and the
            ' close goes ahead.
            RaiseEvent UpdateRunningIcons(Me, False, False)
        End If

        If CleanUpBeforeClose Then CleanUp()

    End Sub

    ''' <summary>
    ''' Releases the grid and result data. The grid's DataSource is detached first so the grid does
    ''' not bind to tables that are about to be disposed. After this TheGrid is Nothing, so anything
    ''' that touches the grid afterward fails. A second call throws at the grid, and the Catch
    ''' swallows that exception, as it does every other failure here.
    ''' </summary>
    Public Sub CleanUp()
        Try
            If Not m_Report Is Nothing Then

                Me.TheGrid.DataSource = Nothing

                If Not m_Report.DatasetResults Is Nothing Then
                    m_Report.DatasetResults.Dispose()
                    m_Report.DatasetResults = Nothing
                End If

                If Not m_Report.DatasetResultsDS Is Nothing Then
                    m_Report.DatasetResultsDS.Dispose()
                    m_Report.DatasetResultsDS = Nothing
                End If

                Me.TheGrid.Dispose()
                TheGrid = Nothing
                ' A full collection followed by waiting for finalizers makes the memory of the
                ' disposed results reclaimable right away instead of at some later collection.
                GC.Collect()
                GC.WaitForPendingFinalizers()

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The WithEvents backing fields let Handles clauses elsewhere in the partial class bind to
    ''' whatever object is currently assigned; the properties are plain pass-throughs.
    ''' </summary>
    Private WithEvents m_ForecastDefinition As ForecastDefinition
    Public Property ForecastDefinition() As ForecastDefinition
        Get
            Return m_ForecastDefinition
        End Get
        Set(ByVal value As ForecastDefinition)
            m_ForecastDefinition = value
        End Set
    End Property

    Private WithEvents m_ForecastDbConnectionObject As ConnectionObject
    Public Property ForecastDbConnectionObject() As ConnectionObject
        Get
            Return m_ForecastDbConnectionObject
        End Get
        Set(ByVal value As ConnectionObject)
            m_ForecastDbConnectionObject = value
        End Set
    End Property

    ''' <summary>
    ''' Read by InitForm, which switches to a line chart, and by FormClosing, which skips the save
    ''' prompt. It must be set before Load for InitForm to see it.
    ''' </summary>
    Public Property ConfigureForDemandPlanning() As Boolean
        Get
            Return m_ConfigureForDemandPlanning
        End Get
        Set(ByVal value As Boolean)
            m_ConfigureForDemandPlanning = value
        End Set
    End Property

    ''' <summary>
    ''' The new-report constructor defaults this to Monthly.
    ''' </summary>
    Public Property ChartDateMeasurement() As ChartDateMeasurements
        Get
            Return m_ChartDateMeasurement
        End Get
        Set(ByVal value As ChartDateMeasurements)
            m_ChartDateMeasurement = value
        End Set
    End Property

    Public Property ConfigureForDataSet() As Boolean
        Get
            Return m_ConfigureForDataSet
        End Get
        Set(ByVal value As Boolean)
            m_ConfigureForDataSet = value
        End Set
    End Property

    ''' <summary>
    ''' The setter applies the change to Bar1 immediately and pumps messages so the toolbar redraws
    ''' at once.
    ''' </summary>
    Public Property IsToolbarVisible() As Boolean
        Get
            Return m_IsToolbarVisible
        End Get
        Set(ByVal value As Boolean)
            m_IsToolbarVisible = value
            Me.Bar1.Visible = m_IsToolbarVisible
            Application.DoEvents()
        End Set
    End Property

    Public Property IsScheduled() As Boolean
        Get
            Return m_IsScheduled
        End Get
        Set(ByVal value As Boolean)
            m_IsScheduled = value
        End Set
    End Property

    Private WithEvents m_Report As BlueSkyOlapReport
    Public Property ReportDoc() As BlueSkyOlapReport
        Get
            Return m_Report
        End Get
        Set(ByVal Value As BlueSkyOlapReport)
            m_Report = Value
        End Set
    End Property

    Public Property CurrentUserName() As String
        Get
            Return m_CurUserName
        End Get
        Set(ByVal Value As String)
            m_CurUserName = Value
        End Set
    End Property

    Public Property OpenType() As OpenTypes
        Get
            Return m_OpenType
        End Get
        Set(ByVal Value As OpenTypes)
            m_OpenType = Value
        End Set
    End Property

    Public Property LastLoadOverview() As String
        Get
            Return m_LastLoadOverview
        End Get
        Set(ByVal Value As String)
            m_LastLoadOverview = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this True before closing suppresses the save prompt in FormClosing; FormClosing sets
    ''' it True after Yes or No and clears it on Cancel.
    ''' </summary>
    Public Property AlreadyAskedToSaveFlag() As Boolean
        Get
            Return m_AlreadyAskedToSaveFlag
        End Get
        Set(ByVal value As Boolean)
            m_AlreadyAskedToSaveFlag = value
        End Set
    End Property

    Public Property CancelledClose() As Boolean
        Get
            Return m_CancelledClose
        End Get
        Set(ByVal value As Boolean)
            m_CancelledClose = value
        End Set
    End Property

    ''' <summary>
    ''' Set True by FormClosing on Yes or No and False on Cancel, so the host can tell how the close
    ''' ended.
    ''' </summary>
    Public Property CloseMe() As Boolean
        Get
            Return m_CloseMe
        End Get
        Set(ByVal value As Boolean)
            m_CloseMe = value
        End Set
    End Property

    ''' <summary>
    ''' Makes the grid view-only: rows cannot be added, deleted or edited, selection is by cell with
    ''' multi-select, columns keep their own widths, and both scrollbars always show.
    ''' </summary>
    Private Sub InitDefaultGridOptions()
        SetCurrentColors()
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsSelection.UseIndicatorForSelection = False
        Me.GridView1.OptionsSelection.MultiSelectMode = GridMultiSelectMode.CellSelect
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.VertScrollVisibility = Base.ScrollVisibility.Always
        Me.GridView1.HorzScrollVisibility = Base.ScrollVisibility.Always
        Me.GridView1.OptionsCustomization.AllowRowSizing = True
        Me.TheGrid.FocusedView = GridView1
    End Sub

    ''' <summary>
    ''' Sets the hide-all flag, calls HideChart once for the first view only, then marks every view
    ''' HideChart = True. With no views, only the flag changes. Any exception is ignored.
    ''' </summary>
    Public Sub HideAllCharting()
        Dim Vw As BlueSkyOlapReportView
        Dim FirstOne As Boolean = True
        Try
            m_HideAllChartingFlag = True
            If Not m_Report Is Nothing AndAlso Not m_Report.Views Is Nothing Then
                For Each Vw In m_Report.Views
                    If FirstOne Then
                        FirstOne = False
                        HideChart(Vw, False, "HideAllCharting")
                    End If

                    Vw.HideChart = True

                Next
            End If

        Catch ex As Exception
            'Ignore
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every paint so the focused and selected colors follow skin changes without extra
    ''' wiring.
    ''' </summary>
    Private Sub GridReportForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        SetCurrentColors()
    End Sub

    ''' <summary>
    ''' Focused cells are white on black text; focused and selected rows use the skin's translation
    ''' of ControlDark, so they differ from the focused cell.
    ''' </summary>
    Public Sub SetCurrentColors()
        SkinColor = CommonSkins.GetSkin(TheGrid.LookAndFeel).TranslateColor(SystemColors.ControlDark)
        Me.GridView1.Appearance.FocusedCell.BackColor = Color.White
        Me.GridView1.Appearance.FocusedCell.ForeColor = Color.Black
        Me.GridView1.Appearance.FocusedRow.BackColor = SkinColor
        Me.GridView1.Appearance.FocusedRow.ForeColor = Color.Black
        Me.GridView1.Appearance.SelectedRow.BackColor = SkinColor
        Me.GridView1.Appearance.SelectedRow.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Initial form setup, run once from Load. A demand-planning form switches to a line chart.
    ''' Only a NewReport open type resets the totals and data-item buttons and rebuilds the view
    ''' tabs and options. All forms then build the palette menu, restore the bar layout if the file
    ''' exists, and hide buttons by scope and editor setting.
    ''' </summary>
    Private Sub InitForm()

        Me.lblStatus.Caption = ""

        If m_ConfigureForDemandPlanning = True Then
            ChangeChartType(ViewType.Line)
        End If

        If m_OpenType = OpenTypes.NewReport Then

            Me.btnShowTotalsFar.Checked = True
            Me.btnShowTotalsNear.Checked = False
            Me.btnDataItemsInColumnArea.Checked = True
            Me.btnDataItemsInRowArea.Checked = False

            Call InitCreateViewTabs()

            Call SetReportAndChartOptions(False, "InitForm on NewReport")

        End If

        CreatePalettesMenu()

        Try
            Dim path As String = System.AppDomain.CurrentDomain.BaseDirectory
            ' BaseDirectory normally ends with a backslash; the check adds one if missing, so
            ' "X\bin" becomes "X\bin\" before the file name is appended.
            If path(path.Length - 1) <> "\" Then path = path & "\"
            ' Restore the layout from XML.
            If File.Exists(path & "BarLayout.xml") Then
                RestoreBarLayout(path & "BarLayout.xml")
            End If
        Catch ex As Exception
        End Try

        If m_Scope = ScopeTypes.LocalOnly Then
            Me.btnAlert.Visibility = Bars.BarItemVisibility.Never
            Me.btnWorkbookProperties.Visibility = Bars.BarItemVisibility.Never
            Me.btnAddToFavorites.Visibility = Bars.BarItemVisibility.Never
            Me.btnChartTransparency.Visibility = Bars.BarItemVisibility.Never
            Me.btnAddStickyNote.Visibility = Bars.BarItemVisibility.Never
        End If

        ' m_Report is used without a Nothing check here; both constructors assign it, and the
        ' first one always creates one.
        If m_Report.EditorEnabled Then
            Me.btnShowEditor.Visibility = Bars.BarItemVisibility.Always
        Else
            Me.btnShowEditor.Visibility = Bars.BarItemVisibility.Never
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds one tab per report view, ordered by ViewOrdinal, and then loads the first tab's
    ''' layout and highlights into GridView1. For example, views with ordinals 2, 1 and 2 get keys
    ''' 2, 1 and 1001, so the tabs appear as ordinal 1, ordinal 2, then the duplicate.
    ''' </summary>
    Private Sub InitCreateViewTabs()
        Dim CurTab As XtraTabPage = Nothing
        Dim Vw As BlueSkyOlapReportView
        Dim SortedViews As System.Collections.SortedList
        Dim c As Integer

        SortedViews = New SortedList
        c = 1000
        If Not Me.ViewTabs Is Nothing AndAlso Not Me.ViewTabs.TabPages Is Nothing AndAlso Me.ViewTabs.TabPages.Count > 0 Then
            Me.ViewTabs.TabPages.Clear()
        End If

        If Not m_Report Is Nothing AndAlso Not m_Report.Views Is Nothing Then
            'Sort By ordinal in case they were out of order
            'If the order of the tabs in the layout was changed,
            'this fixes that
            For Each Vw In m_Report.Views
                ' SortedList.Item returns Nothing for a missing key, so this tests whether the
                ' ordinal is already taken.
                If SortedViews.Item(Vw.ViewOrdinal) Is Nothing Then
                    SortedViews.Add(Vw.ViewOrdinal, Vw)
                Else
                    'This shouldn't happen, but in case it does, just add something big to the key
                    'so it goes at the very end.
                    c = c + 1
                    SortedViews.Add(c, Vw)
                End If
            Next
            For Each Vw In SortedViews.Values
                CurTab = New XtraTabPage
                ' Tab names are prefixed "tb" while the tab text is the bare view name;
                ' LoadViewLayout and LoadHighlights below are given the text.
                CurTab.Name = "tb" & Vw.ViewName
                CurTab.Text = Vw.ViewName
                Me.ViewTabs.TabPages.Add(CurTab)
            Next
        End If

        ' If there are no views, no layout or highlights are loaded and the grid keeps its
        ' defaults.
        If Me.ViewTabs.TabPages.Count > 0 Then
            CurTab = ViewTabs.TabPages(0)
            LoadViewLayout(CurTab.Text)
            m_Report.ExceptionHighlights.LoadHighlights(GridView1, CurTab.Text)
        End If
    End Sub

    ''' <summary>
    ''' Attaches the report's four events to this form's handlers. AddHandler binds to the object
    ''' currently in m_Report, so the ReportDoc setter, which only swaps the field, leaves these
    ''' handlers on the old report.
    ''' </summary>
    Private Sub SetupEventHandlers()
        AddHandler m_Report.UpdateStatusEvent, AddressOf UpdateStatus
        AddHandler m_Report.UpdateStatusEventWithDoEvents, AddressOf UpdateStatusWithDoEvents
        AddHandler m_Report.DatasetResultsCompletedEvent, AddressOf DataSetResultCompleted
        AddHandler m_Report.DatasetExceptionEvent, AddressOf DataSetExceptionHandler
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' XmlIgnore keeps the live grid and view controls out of XmlSerializer output.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Grid() As DevExpress.XtraGrid.GridControl
        Get
            Return Me.TheGrid
        End Get
        Set(ByVal value As DevExpress.XtraGrid.GridControl)
            TheGrid = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property GridView() As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            Return Me.GridView1
        End Get
        Set(ByVal value As DevExpress.XtraGrid.Views.Grid.GridView)
            GridView1 = value
        End Set
    End Property

    Private WithEvents m_HistoryDetailView As DevExpress.XtraGrid.Views.Grid.GridView
    <XmlIgnore()> _
    Public Property HistoryDetailView() As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            Return m_HistoryDetailView
        End Get
        Set(ByVal value As DevExpress.XtraGrid.Views.Grid.GridView)
            m_HistoryDetailView = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property UpperForecastDetailView() As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            Return m_ufDetailView
        End Get
        Set(ByVal value As DevExpress.XtraGrid.Views.Grid.GridView)
            m_ufDetailView = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property LowerForecastDetailView() As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            Return m_lfDetailView
        End Get
        Set(ByVal value As DevExpress.XtraGrid.Views.Grid.GridView)
            m_lfDetailView = value
        End Set
    End Property

    Private WithEvents m_ModelLogHash As Hashtable
    <XmlIgnore()> _
    Public Property ModelLogHash() As Hashtable
        Get
            Return m_ModelLogHash
        End Get
        Set(ByVal value As Hashtable)
            m_ModelLogHash = value
        End Set
    End Property

    Private WithEvents m_ForecastTreeGroupData As DataTable
    <XmlIgnore()> _
    Public Property ForecastTreeGroupData() As DataTable
        Get
            Return m_ForecastTreeGroupData
        End Get
        Set(ByVal value As DataTable)
            m_ForecastTreeGroupData = value
        End Set
    End Property

    ''' <summary>
    ''' The getter checks only btnChartTypes, while the setter toggles three items. After InitForm
    ''' hides transparency for LocalOnly scope, the getter can still return True.
    ''' </summary>
    Public Property ShowChartRelatedToolbarItems() As Boolean
        Get
            If Me.btnChartTypes.Visibility = Bars.BarItemVisibility.Always Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Me.btnChartTypes.Visibility = Bars.BarItemVisibility.Always
                Me.BarMenuChartPalette.Visibility = Bars.BarItemVisibility.Always
                Me.btnChartTransparency.Visibility = Bars.BarItemVisibility.Always
            Else
                Me.btnChartTypes.Visibility = Bars.BarItemVisibility.Never
                Me.BarMenuChartPalette.Visibility = Bars.BarItemVisibility.Never
                Me.btnChartTransparency.Visibility = Bars.BarItemVisibility.Never
            End If
        End Set
    End Property

    ''' <summary>
    ''' Affects only the columns present in GridView1 now; columns created later keep their own
    ''' settings.
    ''' </summary>
    Public Sub SetAllColumnsReadOnly()
        Dim c As Columns.GridColumn
        For Each c In GridView1.Columns
            c.OptionsColumn.ReadOnly = True
            c.OptionsColumn.AllowEdit = False
        Next
    End Sub

    ''' <summary>
    ''' Reshapes the form for forecasting. It removes the tab context menu, shows the forecast
    ''' wizard, hides formatting and sharing buttons, limits chart types to 2D bar, line, step line,
    ''' spline, area and spline area, and sets the first view's legend and chart height. It also
    ''' adds adjust items to the column menu and fills the forecast-measure combo. Each call adds
    ''' the menu items and combo entries again, so it should run once per form.
    ''' </summary>
    Public Sub ConfigureUIForDemandPlanning()
        Me.ViewTabs.ContextMenuStrip = Nothing

        Me.btnForecastWizard.Visibility = Bars.BarItemVisibility.Always
        Me.btnWorkbookProperties.Visibility = Bars.BarItemVisibility.Never
        Me.btnAlert.Visibility = Bars.BarItemVisibility.Never
        Me.btnFunctions.Visibility = Bars.BarItemVisibility.Never
        Me.btnAddDecimals.Visibility = Bars.BarItemVisibility.Never
        Me.btnSubtractDecimals.Visibility = Bars.BarItemVisibility.Never
        Me.btnDollars.Visibility = Bars.BarItemVisibility.Never
        Me.btnCommas.Visibility = Bars.BarItemVisibility.Never

        Me.btnChartTypes.Visibility = Bars.BarItemVisibility.Always
        Me.BarMenuChartPalette.Visibility = Bars.BarItemVisibility.Always
        Me.btnChartTransparency.Visibility = Bars.BarItemVisibility.Always

        Me.btnAddToFavorites.Visibility = Bars.BarItemVisibility.Never
        Me.btnAddStickyNote.Visibility = Bars.BarItemVisibility.Never

        btnBar.Visibility = Bars.BarItemVisibility.Always
        btnStackedBar.Visibility = Bars.BarItemVisibility.Never
        btnFullStackedBar.Visibility = Bars.BarItemVisibility.Never
        btnPie.Visibility = Bars.BarItemVisibility.Never
        btnDoughnut.Visibility = Bars.BarItemVisibility.Never
        btnPoint.Visibility = Bars.BarItemVisibility.Never
        btnLine.Visibility = Bars.BarItemVisibility.Always
        btnStepLine.Visibility = Bars.BarItemVisibility.Always
        btnSpline.Visibility = Bars.BarItemVisibility.Always
        btnArea.Visibility = Bars.BarItemVisibility.Always
        btnSplineArea.Visibility = Bars.BarItemVisibility.Always

        btnPie3D.Visibility = Bars.BarItemVisibility.Never
        btnDoughnut3D.Visibility = Bars.BarItemVisibility.Never
        btnLine3D.Visibility = Bars.BarItemVisibility.Never
        btnStepLine3D.Visibility = Bars.BarItemVisibility.Never
        btnArea3D.Visibility = Bars.BarItemVisibility.Never
        btnSpline3D.Visibility = Bars.BarItemVisibility.Never

        ' Stores the legend placement and height in the first view as well as on the chart, so
        ' they are kept with the view.
        If Not Me.m_Report Is Nothing AndAlso _
           Not Me.m_Report.Views Is Nothing AndAlso _
           Me.m_Report.Views.Count > 0 AndAlso _
           Not Me.m_Report.Views(0) Is Nothing Then
            Me.m_Report.Views(0).cChartLegendAlignmentHorizontal = "RightOutside"
            Me.m_Report.Views(0).cChartLegendAlignmentVertical = "Top"
            Me.m_Report.Views(0).cChartHeight = 325
        End If

        Chart.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
        Chart.Legend.AlignmentVertical = LegendAlignmentVertical.Top
        Chart.PaletteName = "Solstice"

        ' A palette name the report already holds is kept; only a missing one is replaced with
        ' "Solstice".
        If Not Me.m_Report Is Nothing AndAlso Me.m_Report.LastChartPaletteName Is Nothing Then
            Me.m_Report.LastChartPaletteName = "Solstice"
        End If


        'Add Adjust Items to the grid cell context menu
        Dim ddi As System.Windows.Forms.ToolStripItem
        ' "-" adds a separator ahead of the two adjust commands.
        ddi = ColumnMenu.Items.Add("-")

        ddi = ColumnMenu.Items.Add("Adjust by Percentage")
        AddHandler ddi.Click, AddressOf AdjustByPercentAtRow

        ddi = ColumnMenu.Items.Add("Adjust by Value")
        AddHandler ddi.Click, AddressOf AdjustByValueAtRow

        Me.cboPriceLists.Visibility = Bars.BarItemVisibility.Always
        Me.cboPriceLists.Width = 200
        ' Run modes are hidden in this mode while the price-list combo is shown instead.
        Me.cboRunModes.Visibility = Bars.BarItemVisibility.Never


        Try
            ' The flag is True only while the measure combo is being filled, and Finally clears it
            ' even when an exception stops the fill. If m_ForecastDefinition is Nothing, the
            ' exception is caught after the three items are added and the combo is left without a
            ' value.
            m_IsLoadForecastMeasure = True
            Me.cboShowForecastIn.Visibility = Bars.BarItemVisibility.Always
            Me.cboShowForecastIn.Width = 100

            Me.repShowForecastIn.Items.Add("Units")
            Me.repShowForecastIn.Items.Add("Dollars")
            Me.repShowForecastIn.Items.Add("Margin %")
            If m_ForecastDefinition.LastMeasureSelected Is Nothing Then
                m_ForecastDefinition.LastMeasureSelected = "Units"
            End If
            ' A Nothing or blank value falls back to "Units", and so does whitespace such as "  ",
            ' which trims to "".
            If m_ForecastDefinition.LastMeasureSelected.Trim = "" Then
                m_ForecastDefinition.LastMeasureSelected = "Units"
            End If

            ' At start the previous and last measures are equal, so no measure change is pending.
            m_ForecastDefinition.PreviousMeasureSelected = m_ForecastDefinition.LastMeasureSelected
            Me.cboShowForecastIn.EditValue = m_ForecastDefinition.LastMeasureSelected

        Catch ex As Exception

        Finally
            m_IsLoadForecastMeasure = False
        End Try


    End Sub

#End Region

End Class
End Namespace
