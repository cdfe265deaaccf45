' Wraps a report document object in a pivot grid window, tracks its loading and closing state, and
' asks whether to save when it closes. The three constructors differ in where the report comes
' from and which user it is stamped with. Each then wires event handlers and resets the toolbar,
' header labels and run-mode combo. Load runs after construction and clears m_IsLoading, which
' Activated checks before it reports the background run state. FormClosing uses
' m_AlreadyAskedToSaveFlag so that a close after a Yes or No answer raises no second prompt.
Imports System.Data.OleDb
Imports BrasaZa.DBSchemaClass
Imports BrasaZa.DatabaseClasses
Imports QueryDesigner.Globals
Imports System.Runtime.InteropServices
Imports CyroVia.ClassExtensions
Imports RSIUIControls.UserControls

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Contructors and Fields"
    ''' <summary>
    ''' Builds a brand-new report from the given service URL, user id, connectivity, init mode and
    ''' report type, with Enterprise scope.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal CurrentUserId As Integer, ByVal ConnectType As Documents.BlueSkyOlapReport.ConnectivityTypes, ByVal InitAs As Documents.BlueSkyOlapReport.InitModes, ByVal ReportType As Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes)
        MyBase.New()
        InitializeComponent()
        ' A comma-separated list of the three run modes. The combo default set at the end of each
        ' constructor is its last entry.
        RunModeOptions = "Run Direct,Run via Web Service,Run & Save Cube"
        m_SettingFilters = False
        ' Stays True until PivotReportForm_Load finishes, so Activated does not query the report's
        ' dataset manager before the form has loaded.
        m_IsLoading = True
        m_InLoadingWorkbook = False
        m_AlreadyAskedToSaveFlag = False
        LOAD_KEY = ""
        m_ErroredFunctions = New Collections.Hashtable
        m_Report = New Documents.BlueSkyOlapReport(WebServiceURL, CurrentUserId, CurrentUserName, ConnectType, InitAs, ReportType)
        ' In every constructor this runs only after m_Report has been assigned.
        SetupEventHandlers()

        m_IsToolbarVisible = True
        bar1.Visible = m_IsToolbarVisible
        CurrentWorkbookPath = ""
        m_Scope = Scopes.Enterprise
        m_OverrideLocalConnection = Nothing
        NorteVo.Globals.ValidateMyDocumentsPath("ValtaTecAnalytics")
        lblHeader1.Text = ""
        lblHeader2.Text = ""
        cboRunModes.EditValue = "Run & Save Cube"
        cboRunModes.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
    End Sub

    ''' <summary>
    ''' Wraps an existing report and stamps it with the logged-in user, so the OwnerId check in
    ''' FormClosing compares against that user.
    ''' </summary>
    Public Sub New(ByVal ReportObject As Documents.BlueSkyOlapReport, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String, ByVal WebServiceURL As String)
        MyBase.New()
        InitializeComponent()
        RunModeOptions = "Run Direct,Run via Web Service,Run & Save Cube"
        m_SettingFilters = False
        m_IsLoading = True
        m_InLoadingWorkbook = False
        LOAD_KEY = ""
        m_ErroredFunctions = New Collections.Hashtable
        m_Report = ReportObject

        'Must overwrite the current owner with the currently logged in user, so when a workbook is saved
        'its always "yours"
        m_Report.CurrentUserId = CurrentUserId
        m_Report.CurrentUserName = CurrentUserName
        m_Report.InitMode = Documents.BlueSkyOlapReport.InitModes.ExistingReport
        m_Report.WebServiceURL = WebServiceURL

        SetupEventHandlers()

        m_IsToolbarVisible = True
        bar1.Visible = m_IsToolbarVisible
        CurrentWorkbookPath = ""
        m_Scope = Scopes.Enterprise
        m_OverrideLocalConnection = Nothing
        NorteVo.Globals.ValidateMyDocumentsPath("ValtaTecAnalytics")
        lblHeader1.Text = ""
        lblHeader2.Text = ""
        cboRunModes.EditValue = "Run & Save Cube"
        cboRunModes.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
    End Sub

    ''' <summary>
    ''' Opens an existing report for local use. Scope is always set to Local here, so the report
    ''' goes offline with user id -1 and an empty name.
    ''' </summary>
    Public Sub New(ByVal ReportObject As Documents.BlueSkyOlapReport, ByVal Scope As Globals.Scopes, ByVal OpenType As OpenTypes)
        MyBase.New()
        InitializeComponent()
        RunModeOptions = "Run Direct,Run via Web Service,Run & Save Cube"
        m_SettingFilters = False
        m_IsLoading = True
        m_InLoadingWorkbook = False
        LOAD_KEY = ""
        m_ErroredFunctions = New Collections.Hashtable
        m_Report = ReportObject

        'Must overwrite the current owner with the currently logged in user, so when a workbook is saved
        'its always "yours"
        m_Report.CurrentUserId = -1
        m_Report.CurrentUserName = ""
        m_Report.InitMode = Documents.BlueSkyOlapReport.InitModes.ExistingReport
        m_Report.WebServiceURL = ""
        SetupEventHandlers()
        m_IsToolbarVisible = True
        bar1.Visible = m_IsToolbarVisible
        CurrentWorkbookPath = ""

        m_OverrideLocalConnection = Nothing

        ' Because scope is Local, the check below passes whenever a report is present.
        ' Connectivity then becomes Offline, and FormClosing, which requires Online, never shows
        ' the save prompt for this form.
        m_Scope = Scopes.Local
        If m_Scope = Scopes.Local AndAlso m_Report IsNot Nothing Then
            m_Report.Connectivity = Documents.BlueSkyOlapReport.ConnectivityTypes.Offline
            m_Report.CurrentUserId = -1
            m_Report.CurrentUserName = ""
        End If
        ' Only this constructor stores the open type, so in the other two the field keeps its
        ' default.
        m_OpenType = OpenType
        NorteVo.Globals.ValidateMyDocumentsPath("ValtaTecAnalytics")
        lblHeader1.Text = ""
        lblHeader2.Text = ""
        cboRunModes.EditValue = "Run & Save Cube"
        cboRunModes.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
    End Sub

    ''' <summary>
    ''' Raises UpdateRunningIcons with both flags True while the dataset manager's background worker
    ''' is busy, and both False otherwise. Nothing is raised during loading or when there is no
    ''' report or manager.
    ''' </summary>
    Private Sub PivotReportForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If m_IsLoading = False AndAlso m_Report IsNot Nothing AndAlso m_Report.DatasetManager IsNot Nothing Then
            If m_Report.DatasetManager.BackgroundRunWorker.IsBusy Then
                RaiseEvent UpdateRunningIcons(Me, True, True)
            Else
                RaiseEvent UpdateRunningIcons(Me, False, False)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Finishes setup after construction. Clearing m_IsLoading here enables the Activated handler,
    ''' and the close flags are reset for a fresh session.
    ''' </summary>
    Private Sub PivotReportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bar1.Visible = m_IsToolbarVisible
        InitForm()
        m_CancelledClose = False
        m_CloseMe = False
        m_IsLoading = False
        p = Point.Empty
        ' Takes the grid line colour from the current skin by translating the system ControlDark
        ' colour.
        m_GridLinesColor = DevExpress.Skins.CommonSkins.GetSkin(Me.LookAndFeel).TranslateColor(SystemColors.ControlDark)
        m_UseWhitePrintView = False
        lblSummation.Caption = ""
        LoadRunModeCombo()

        '#2879
        '#2923
        grd.OptionsBehavior.UseAsyncMode = False

    End Sub
    ''' <summary>
    ''' Shows the save prompt only if it has not already been answered, the report is not a DSS
    ''' report file, it is Online, and its owner is the current user. For example, a report owned by
    ''' user 5 but opened by user 7 closes with no prompt and no cleanup.
    ''' </summary>
    Private Sub PivotReportForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim DoCleanup As Boolean = False
        Dim SaveRpt As NorteVo.bsMsgBox.ReturnValues

        If m_AlreadyAskedToSaveFlag = False Then

            ' Brings the form forward and processes pending messages before the message box
            ' appears.
            Me.Activate()
            Application.DoEvents()


            If Not m_Report Is Nothing Then
                If m_Report.InitMode <> Documents.BlueSkyOlapReport.InitModes.DSSReportFile Then
                    If m_Report.Connectivity = Documents.BlueSkyOlapReport.ConnectivityTypes.Online AndAlso m_Report.OwnerId = m_Report.CurrentUserId Then
                        'save before closing
                        SaveRpt = NorteVo.Globals.bsMessageBox("Save Workbook: " & Me.ReportDoc.ReportName & "?", NorteVo.bsMsgBox.Buttons.YesNoCancel, NorteVo.bsMsgBox.MsgBoxStyle.BSIInformation, "Save?")

                        ' Yes path: CleanUp is skipped, so the report data is still in place when
                        ' SaveEvent is raised. The layout type is set to OLAP before the save is
                        ' requested.
                        If SaveRpt = NorteVo.bsMsgBox.ReturnValues.bsYes Then
                            m_AlreadyAskedToSaveFlag = True
                            FireWorkbookInfoEventToClearIt()
                            If Not m_Report Is Nothing Then
                                m_Report.LayoutType = Documents.BlueSkyOlapReport.LayoutTypes.OLAP
                            End If
                            m_CloseMe = True
                            DoCleanup = False

                            RaiseEvent UpdateRunningIcons(Me, False, False)

                            RaiseEvent SaveEvent(Me)

                            Application.DoEvents()
                            e.Cancel = False
                        End If

                        ' Cancel path: the close is cancelled and the asked flag is reset, so the
                        ' next close attempt prompts again. CancelledClose lets callers see that
                        ' the user backed out.
                        If SaveRpt = NorteVo.bsMsgBox.ReturnValues.bsCancel Then
                            DoCleanup = False
                            m_CloseMe = False
                            m_CancelledClose = True
                            m_AlreadyAskedToSaveFlag = False
                            e.Cancel = True
                        End If

                        ' No path: connections are closed and CleanUp runs after this block,
                        ' releasing the grid and the result datasets without saving.
                        If SaveRpt = NorteVo.bsMsgBox.ReturnValues.bsNo Then
                            'this may be too deep, but should clean things up better.
                            DoCleanup = True
                            m_CloseMe = True
                            FireWorkbookInfoEventToClearIt()
                            m_Report.DatasetManager.CloseConnections()
                            m_AlreadyAskedToSaveFlag = True
                            RaiseEvent UpdateRunningIcons(Me, False, False)
                            e.Cancel = False
                        End If
                    End If

                End If
            End If
        Else
            ' The question was already answered, so the icons are just reset and the close goes
            ' ahead without a prompt.
            RaiseEvent UpdateRunningIcons(Me, False, False)
        End If

        If DoCleanup = True Then
            CleanUp()
        End If

    End Sub

    ''' <summary>
    ''' The grid's data source is detached before the result datasets are disposed, so the grid
    ''' holds no reference to disposed data. A full garbage collection and finalizer wait follows,
    ''' and any exception is swallowed.
    ''' </summary>
    Public Sub CleanUp()
        Try
            If Not m_Report Is Nothing Then

                grd.DataSource = Nothing
                If Not m_Report.DatasetResults Is Nothing Then
                    m_Report.DatasetResults.Dispose()
                    m_Report.DatasetResults = Nothing
                End If

                If Not m_Report.DatasetResultsDS Is Nothing Then
                    m_Report.DatasetResultsDS.Dispose()
                    m_Report.DatasetResultsDS = Nothing
                End If

                grd.Dispose()
                grd = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Closes the grid's field customization window whenever the form loses focus; any error is
    ''' ignored.
    ''' </summary>
    Private Sub PivotReportForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Try
            If Not grd.CustomizationForm Is Nothing Then
                grd.CustomizationForm.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Switches the bar manager between the alternate image collection and the default one, so
    ''' toolbar icons change as soon as the property is set.
    ''' </summary>
    Public Property UseAlternateImages() As Boolean
        Get
            Return m_UseAlternateImages
        End Get
        Set(ByVal value As Boolean)
            m_UseAlternateImages = value
            If Me.m_UseAlternateImages Then
                Me.BarManager1.Images = Me.AlternateImages
            Else
                Me.BarManager1.Images = Me.ImageCollection1
            End If


        End Set
    End Property

    ''' <summary>
    ''' After toggling the toolbar, pending messages are processed so the change shows at once.
    ''' </summary>
    Public Property IsToolbarVisible() As Boolean
        Get
            Return m_IsToolbarVisible
        End Get
        Set(ByVal value As Boolean)
            m_IsToolbarVisible = value
            bar1.Visible = m_IsToolbarVisible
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

#Region "Tool Events"
    Public Property ReportDoc() As Documents.BlueSkyOlapReport
        Get
            Return m_Report
        End Get
        Set(ByVal value As Documents.BlueSkyOlapReport)
            m_Report = value
        End Set
    End Property

    Public Property CurrentUserName() As String
        Get
            Return m_CurUserName
        End Get
        Set(ByVal value As String)
            m_CurUserName = value
        End Set
    End Property

    Public Property OpenType() As OpenTypes
        Get
            Return m_OpenType
        End Get
        Set(ByVal value As OpenTypes)
            m_OpenType = value
        End Set
    End Property

    ''' <summary>
    ''' Starts empty and is only stored and returned here.
    ''' </summary>
    Private m_LastLoadOverview As String = ""
    Public Property LastLoadOverview() As String
        Get
            Return m_LastLoadOverview
        End Get
        Set(ByVal value As String)
            m_LastLoadOverview = value
        End Set
    End Property

    Private m_LastLoadStatusMsg As String = ""

    ''' <summary>
    ''' Setting this True from outside makes FormClosing skip the save prompt and only reset the
    ''' running icons.
    ''' </summary>
    Public Property AlreadyAskedToSaveFlag() As Boolean
        Get
            Return m_AlreadyAskedToSaveFlag
        End Get
        Set(ByVal value As Boolean)
            m_AlreadyAskedToSaveFlag = value
        End Set
    End Property

    ''' <summary>
    ''' Every constructor resets this to Nothing; only callers set it.
    ''' </summary>
    Public Property OverrideLocalConnection() As ConnectionObject
        Get
            Return m_OverrideLocalConnection
        End Get
        Set(ByVal value As ConnectionObject)
            m_OverrideLocalConnection = value
        End Set
    End Property
    ''' <summary>
    ''' Set True only when the user cancels the save prompt, and reset to False on Load.
    ''' </summary>
    Public Property CancelledClose() As Boolean
        Get
            Return m_CancelledClose
        End Get
        Set(ByVal value As Boolean)
            m_CancelledClose = value
        End Set
    End Property
    ''' <summary>
    ''' Set True when the user answers Yes or No at the save prompt, and reset to False on Load.
    ''' </summary>
    Public Property CloseMe() As Boolean
        Get
            Return m_CloseMe
        End Get
        Set(ByVal value As Boolean)
            m_CloseMe = value
        End Set
    End Property
#End Region

End Class
End Namespace
