' Holds one report document: its owner and editor identity, connection settings, chart and grid
' preferences, views and highlight rules, plus the dataset it runs and the manager object that
' executes it. The manager is rebuilt by InitDatasetDocumentManager from the report's URL, user
' and connectivity fields, so those fields must be set before it runs, as both the full
' constructor and InitAfterOpen do. The execute methods build a per-user cache folder, validate
' and initialize the dataset's queries through the manager, then run it, storing results in
' DatasetResults. Manager callbacks come back through private handlers that store results and
' re-raise them as this class's own events. Errors are mostly shown through bsMessageBox rather
' than thrown, except in ExecuteLocalDataSet and SerializeToXMLText.
Imports System.Xml
Imports System.IO

Namespace Documents

''' <summary>
''' The Serializable attribute covers the fields, while the XmlIgnore attributes below keep result
''' tables, the manager and the separator out of XmlSerializer output, so those must be rebuilt
''' after loading.
''' </summary>
<Serializable()> Public Class BlueSkyOlapReport

    ''' <summary>
    ''' Status text for the host; the methods here raise it with an empty message and False to clear
    ''' the status once work ends or fails.
    ''' </summary>
    Public Event UpdateStatusEvent(ByVal msg As String, ByVal ShowProgress As Boolean)
    ''' <summary>
    ''' Relays the manager's UpdateProgress callback unchanged, through UpdateProgressWithDoEvents.
    ''' </summary>
    Public Event UpdateStatusEventWithDoEvents(ByVal msg As String, ByVal ShowProgress As Boolean)
    ''' <summary>
    ''' Carries either a cache database path on success or a message starting with "Error" on
    ''' failure; listeners must tell the two apart by that prefix.
    ''' </summary>
    Public Event DatasetResultsCompletedEvent(ByVal ThePath As String)
    ''' <summary>
    ''' Raised with this report as sender after DatasetException has shown the manager's error.
    ''' </summary>
    Public Event DatasetExceptionEvent(ByVal sender As Object)

    ''' <summary>
    ''' Neither constructor sets the layout, so every new instance starts at OLAP from the field
    ''' initializer.
    ''' </summary>
    Public Enum LayoutTypes
        OLAP = 0
        GRID = 1
    End Enum

    Public Enum PowerPointDragOptions
        AssumeChartOnly = 0
        AssumeGridOnly = 1
        AssumeBoth = 2
        AskMe = 3
    End Enum

    Public Enum InitModes
        ExistingReport = 0
        NewReport = 1
        DSSReportFile = 2
        LocalOnlyReport = 3
    End Enum

    Public Enum ConnectivityTypes
        Online = 0
        Offline = 1
    End Enum

    ''' <summary>
    ''' ExecuteLocalDataSet acts only on the two Local values; ExecuteEnterpriseAsLocalDataSet
    ''' treats EnterpriseLocal specially and sends every other value through the web service path.
    ''' </summary>
    Public Enum QueryExecutionTypes
        EnterpriseWithCache = 0
        EnterpriseLocal = 1
        EnterpriseViaWebService = 2
        LocalWithCache = 3
        LocalNoCache = 4
    End Enum

    Public Enum LastQueryWizardTypes
        Undefined = 0
        Dataset = 1
        QuickQuery = 2
    End Enum

    Public Enum BlueSkyOlapReportTypes
        User = 0
        Group = 1
    End Enum

    Public Enum DataLoadMethods
        Asynchronous = 0
        Synchronous = 1
    End Enum

    Private m_LayoutType As LayoutTypes = LayoutTypes.OLAP
    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    Private m_Connectivity As ConnectivityTypes
    Private m_InitMode As InitModes
    Private m_OwnerId As Integer
    Private m_Owner As String
    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String
    Private m_Type As BlueSkyOlapReportTypes
    Private m_CreatedOn As Date
    Private m_LastExecutedOn As Date
    ''' <summary>
    ''' Kept as text: either CStr(Now()) after a local run or whatever GetCacheDatabaseLastUpdated
    ''' returns after a cached run.
    ''' </summary>
    Private m_LastRefreshedOn As String
    Private m_Dataset As DatasetDocument
    ''' <summary>
    ''' Recreated by every InitDatasetDocumentManager call, and the execute methods recreate it when
    ''' it is Nothing.
    ''' </summary>
    Private m_DatasetMgr As DatasetDocumentManager
    Private m_Views As BlueSkyOlapReportViews
    Private m_ExceptionHighlightObjects As ExceptionHighlightObjects
    Private m_ReportName As String
    Private m_ReportDescription As String
    Private m_ReportId As Integer
    Private m_LoggingFlag As Boolean
    Private m_DownloadZENTAVIOLog As Boolean
    Private m_DataLoadMethod As DataLoadMethods
    ''' <summary>
    ''' Filled by the execute methods or by DatasetResultCompleted; the DataSet field below is only
    ''' ever set through its property.
    ''' </summary>
    Private m_DatasetResults As DataTable
    Private m_DatasetResultsDS As DataSet

    Private m_LastKnownCacheDatabase As String
    ''' <summary>
    ''' Written by BuildCurrentCacheDatabasePath as a side effect; no property exposes it.
    ''' </summary>
    Private m_CurrentCacheDatabasePath As String
    Private m_DSSCacheDatabasePath As String
    Private m_DSSConfig As DSSConfiguration
    Private m_LastChartPaletteName As String
    Private m_PowerPointDragOption As PowerPointDragOptions
    Private m_ChartShowLabels As Boolean
    Private m_ChartShowLabelBorders As Boolean
    Private m_ChartShowArgumentWithData As Boolean
    Private m_ChartPercentFormat As String
    Private m_ChartShowLegend As Boolean
    Private m_ChartLegendAlignmentHorizontal As String
    Private m_ChartLegendAlignmentVertical As String
    Private m_ChartLineMarker As String
    Private m_Functions As PivotGridFunctions
    ''' <summary>
    ''' Advanced on every read of StickyNoteCounter, never reset within this class.
    ''' </summary>
    Private m_StickyNoteCounter As Integer
    Private m_LastQueryWizardType As LastQueryWizardTypes
    Private m_QueryExecutionType As QueryExecutionTypes
    Private m_AllowRowColumnHighlighting As Boolean
    Private m_EditorEnabled As Boolean
    Private m_EditorId As Integer
    Private m_EditorName As String
    Private m_GlobalFiltersEnabled As Boolean

    ''' <summary>
    ''' Appended to the trimmed report name by BuildCacheFilePath and handed out by
    ''' GetCacheFileExtension.
    ''' </summary>
    Private Const m_CacheFileExtension As String = ".rpt"

    ''' <summary>
    ''' Sets the same chart and editor defaults as the full constructor, but creates no dataset, no
    ''' dataset manager and no default view, and makes no server call. Because m_InitMode is set to
    ''' ExistingReport just above the check, the NewReport branch at the end is not taken.
    ''' LastExecutedOn starts at the current time here.
    ''' </summary>
    Public Sub New()
        m_WebServiceURL = ""
        m_InitMode = InitModes.ExistingReport
        m_Connectivity = ConnectivityTypes.Online
        m_CurrentUserId = 0
        m_CurrentUserName = ""
        m_Type = BlueSkyOlapReportTypes.User
        m_LastExecutedOn = Now()
        m_Dataset = Nothing
        m_Views = New BlueSkyOlapReportViews
        m_LastKnownCacheDatabase = ""
        m_DSSCacheDatabasePath = ""
        m_ExceptionHighlightObjects = New ExceptionHighlightObjects
        m_ReportDescription = ""
        m_Owner = ""
        m_Functions = New PivotGridFunctions
        m_LoggingFlag = False
        m_DownloadZENTAVIOLog = False
        m_DataLoadMethod = DataLoadMethods.Synchronous
        m_LastChartPaletteName = "Chameleon"
        m_PowerPointDragOption = PowerPointDragOptions.AskMe
        m_ChartShowLabels = True
        m_ChartShowLabelBorders = True
        m_ChartShowArgumentWithData = True
        m_ChartPercentFormat = "###,##0.00%"
        m_ChartShowLegend = True
        m_ChartLegendAlignmentHorizontal = "Right"
        m_ChartLegendAlignmentVertical = "Top"
        m_ChartLineMarker = "Circle"
        m_QueryExecutionType = QueryExecutionTypes.EnterpriseWithCache
        m_AllowRowColumnHighlighting = False
        m_LastQueryWizardType = LastQueryWizardTypes.Undefined
        m_EditorEnabled = False
        m_EditorId = 0
        m_EditorName = ""
        m_GlobalFiltersEnabled = False
        If m_InitMode = InitModes.NewReport Then
            m_CreatedOn = Now()
            m_OwnerId = m_CurrentUserId
            m_ReportId = -1
        End If
    End Sub

    Public Sub New(ByVal WebServiceURL As String, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String, ByVal ConnectType As ConnectivityTypes, ByVal InitAs As InitModes, ByVal ReportType As BlueSkyOlapReportTypes)

        '==============================================================================================================
        'This constructor should NEVER be used to deserialize a BlueSkyOLAPReport document! Use the deserialization
        'logic instead!!!!!!
        '==============================================================================================================
        'This constructor may be used to initialize an application database report template
        'New report templates may be created by calling this constructor as a NEW report, when no columns, no layout and 
        'no views exist in this object. PREVIOUSLY: This work has been done in the reportmanager class.
        'Objects that exist for a report that has been read from application database (to and from the XML column) are 
        'initialized in the deserialization logic inside the report manager class. The web service URL is not serialized to the 
        'database since it is a session variable that is different for every user, depending on what server alias they choose
        'from the SSO default screen.
        '==============================================================================================================
        Dim pr As NorteVo.Parsers.Ping
        Dim cs As String
        Dim bses As LanreVex.LanreVexWebServices = Nothing

        ' These five fields are assigned before InitDatasetDocumentManager runs further down,
        ' because it passes them straight into the new manager.
        m_WebServiceURL = WebServiceURL
        m_InitMode = InitAs
        m_Connectivity = ConnectType
        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName
        m_Type = ReportType
        'set EXGOV report stuff
        m_LastExecutedOn = New Date
        m_Views = New BlueSkyOlapReportViews
        If m_InitMode = InitModes.NewReport Then
            ' Only a new report gets a starting view; existing and other modes begin with an empty
            ' view collection.
            m_Views.Add(New BlueSkyOlapReportView("Default Report", 0))
        End If

        m_ExceptionHighlightObjects = New ExceptionHighlightObjects

        m_LastKnownCacheDatabase = ""
        m_DSSCacheDatabasePath = ""
        m_ReportDescription = ""
        m_Owner = ""
        m_Functions = New PivotGridFunctions
        m_LoggingFlag = False 'set initial logging flag to FALSE
        m_DownloadZENTAVIOLog = False
        m_DataLoadMethod = DataLoadMethods.Synchronous
        m_LastChartPaletteName = "Chameleon"
        m_PowerPointDragOption = PowerPointDragOptions.AskMe
        m_ChartShowLabels = True
        m_ChartShowLabelBorders = True
        m_ChartShowArgumentWithData = True
        m_ChartPercentFormat = "###,##0.00%"
        m_ChartShowLegend = True
        m_ChartLegendAlignmentHorizontal = "Right"
        m_ChartLegendAlignmentVertical = "Top"
        m_ChartLineMarker = "Circle"
        m_QueryExecutionType = QueryExecutionTypes.EnterpriseWithCache
        m_AllowRowColumnHighlighting = False


        '==================================================================================================================
        'Default values for all new reports to be created goes here
        '==================================================================================================================
        m_Dataset = New DatasetDocument
        ' Must follow the dataset creation above, since the manager is handed m_Dataset as its
        ' Document and would otherwise hold Nothing.
        InitDatasetDocumentManager()

        ' A new report is owned by the creating user, and ReportId -1 then appears in cache folder
        ' names, e.g. "Sales_-1\".
        If m_InitMode = InitModes.NewReport Then
            m_CreatedOn = Now()
            m_OwnerId = CurrentUserId
            m_ReportId = -1
        End If

        m_LastQueryWizardType = LastQueryWizardTypes.Undefined
        m_EditorEnabled = False
        m_EditorId = 0
        m_EditorName = ""
        m_GlobalFiltersEnabled = False

        ' Only online reports ping the server; offline ones leave m_AppSeparator unset.
        If m_Connectivity = ConnectivityTypes.Online Then
            Try
                bses = New LanreVex.LanreVexWebServices
                bses.Url = WebServiceURL
                bses.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
                cs = bses.Ping(NorteVo.Globals.GenCert("Ping"))
                pr = New NorteVo.Parsers.Ping(cs)
                If pr.ReturnType = NorteVo.Parsers.ReturnTypes.OK Then
                    ' The separator from a successful ping is later passed to
                    ' RuntimeInitializeQueries by both enterprise execute methods.
                    m_AppSeparator = pr.AppSeparator
                Else
                    ' A failed ping is reported but not thrown, so the object is still created
                    ' with m_AppSeparator left unset.
                    NorteVo.Globals.bsMessageBox(pr.ErrorMessage, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If
            Catch ex As Exception
                ' Any exception from building the proxy or pinging is shown the same way and does
                ' not stop construction.
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End If

    End Sub

    Public Property LastQueryWizardType() As LastQueryWizardTypes
        Get
            Return m_LastQueryWizardType
        End Get
        Set(ByVal value As LastQueryWizardTypes)
            m_LastQueryWizardType = value
        End Set
    End Property

    Public Property QueryExecutionType() As QueryExecutionTypes
        Get
            Return m_QueryExecutionType
        End Get
        Set(ByVal value As QueryExecutionTypes)
            m_QueryExecutionType = value
        End Set
    End Property

    Public Property LayoutType() As LayoutTypes
        Get
            Return m_LayoutType
        End Get
        Set(ByVal value As LayoutTypes)
            m_LayoutType = value
        End Set
    End Property

    Public Property LoggingFlag() As Boolean
        Get
            Return m_LoggingFlag
        End Get
        Set(ByVal value As Boolean)
            m_LoggingFlag = value
        End Set
    End Property

    Public Property DownloadZENTAVIOLog() As Boolean
        Get
            Return m_DownloadZENTAVIOLog
        End Get
        Set(ByVal value As Boolean)
            m_DownloadZENTAVIOLog = value
        End Set
    End Property

    Public Property DataLoadMethod() As DataLoadMethods
        Get
            Return m_DataLoadMethod
        End Get
        Set(ByVal value As DataLoadMethods)
            m_DataLoadMethod = value
        End Set
    End Property

    Public Property ReportName() As String
        Get
            Return m_ReportName
        End Get
        Set(ByVal value As String)
            m_ReportName = value
        End Set
    End Property

    Public Property ReportDescription() As String
        Get
            Return m_ReportDescription
        End Get
        Set(ByVal value As String)
            m_ReportDescription = value
        End Set
    End Property

    Public Property ReportId() As Integer
        Get
            Return m_ReportId
        End Get
        Set(ByVal value As Integer)
            m_ReportId = value
        End Set
    End Property

    Public Property OwnerId() As Integer
        Get
            Return m_OwnerId
        End Get
        Set(ByVal value As Integer)
            m_OwnerId = value
        End Set
    End Property

    Public Property Owner() As String
        Get
            Return m_Owner
        End Get
        Set(ByVal value As String)
            m_Owner = value
        End Set
    End Property

    Public Property CurrentUserId() As Integer
        Get
            Return m_CurrentUserId
        End Get
        Set(ByVal value As Integer)
            m_CurrentUserId = value
        End Set
    End Property

    Public Property CurrentUserName() As String
        Get
            Return m_CurrentUserName
        End Get
        Set(ByVal value As String)
            m_CurrentUserName = value
        End Set
    End Property

    Public Property ReportType() As BlueSkyOlapReportTypes
        Get
            Return m_Type
        End Get
        Set(ByVal value As BlueSkyOlapReportTypes)
            m_Type = value
        End Set
    End Property

    Public Property InitMode() As InitModes
        Get
            Return m_InitMode
        End Get
        Set(ByVal value As InitModes)
            m_InitMode = value
        End Set
    End Property

    Public Property CreatedOn() As Date
        Get
            Return m_CreatedOn
        End Get
        Set(ByVal value As Date)
            m_CreatedOn = value
        End Set
    End Property

    Public Property LastExecutedOn() As Date
        Get
            Return m_LastExecutedOn
        End Get
        Set(ByVal value As Date)
            m_LastExecutedOn = value
        End Set
    End Property

    Public Property LastRefreshedOn() As String
        Get
            Return m_LastRefreshedOn
        End Get
        Set(ByVal value As String)
            m_LastRefreshedOn = value
        End Set
    End Property

    Public Property DatasetObject() As DatasetDocument
        Get
            Return m_Dataset
        End Get
        Set(ByVal value As DatasetDocument)
            ' Replacing the dataset also replaces the manager, so the manager's Document always
            ' points at the current dataset.
            m_Dataset = value
            ' This builds a manager from whatever URL, user and connectivity values are set at
            ' that moment.
            InitDatasetDocumentManager()
        End Set
    End Property

    Public Property LastKnownCacheDatabase() As String
        Get
            Return m_LastKnownCacheDatabase
        End Get
        Set(ByVal Value As String)
            m_LastKnownCacheDatabase = Value
        End Set
    End Property

    Public Property DSSCacheDatabasePath() As String
        Get
            Return m_DSSCacheDatabasePath
        End Get
        Set(ByVal Value As String)
            m_DSSCacheDatabasePath = Value
        End Set
    End Property

    Public Property DSSConfig() As DSSConfiguration
        Get
            Return m_DSSConfig
        End Get
        Set(ByVal Value As DSSConfiguration)
            m_DSSConfig = Value
        End Set
    End Property

    ''' <summary>
    ''' Query output is not saved with the report; it is refilled by running the dataset or reading
    ''' the cache.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property DatasetResults() As DataTable
        Get
            Return m_DatasetResults
        End Get
        Set(ByVal Value As DataTable)
            m_DatasetResults = Value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> Public Property DatasetResultsDS() As DataSet
        Get
            Return m_DatasetResultsDS
        End Get
        Set(ByVal Value As DataSet)
            m_DatasetResultsDS = Value
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML output; InitAfterOpen or the DatasetObject setter rebuilds it after
    ''' loading.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property DatasetManager() As DatasetDocumentManager
        Get
            Return m_DatasetMgr
        End Get
        Set(ByVal Value As DatasetDocumentManager)
            m_DatasetMgr = Value
        End Set
    End Property

    Public Property Views() As BlueSkyOlapReportViews
        Get
            Return m_Views
        End Get
        Set(ByVal Value As BlueSkyOlapReportViews)
            m_Views = Value
        End Set
    End Property

    Public Property ExceptionHighlights() As ExceptionHighlightObjects
        Get
            Return m_ExceptionHighlightObjects
        End Get
        Set(ByVal Value As ExceptionHighlightObjects)
            m_ExceptionHighlightObjects = Value
        End Set
    End Property

    Public Property WebServiceURL() As String
        Get
            Return m_WebServiceURL
        End Get
        Set(ByVal Value As String)
            m_WebServiceURL = Value
        End Set
    End Property

    Public Property Connectivity() As ConnectivityTypes
        Get
            Return m_Connectivity
        End Get
        Set(ByVal Value As ConnectivityTypes)
            m_Connectivity = Value
        End Set
    End Property

    Public Property LastChartPaletteName() As String
        Get
            Return m_LastChartPaletteName
        End Get
        Set(ByVal Value As String)
            m_LastChartPaletteName = Value
        End Set
    End Property

    Public Property ChartShowLabels() As Boolean
        Get
            Return m_ChartShowLabels
        End Get
        Set(ByVal Value As Boolean)
            m_ChartShowLabels = Value
        End Set
    End Property

    Public Property ChartShowLabelBorders() As Boolean
        Get
            Return m_ChartShowLabelBorders
        End Get
        Set(ByVal Value As Boolean)
            m_ChartShowLabelBorders = Value
        End Set
    End Property

    Public Property ChartShowArgumentWithData() As Boolean
        Get
            Return m_ChartShowArgumentWithData
        End Get
        Set(ByVal Value As Boolean)
            m_ChartShowArgumentWithData = Value
        End Set
    End Property

    Public Property ChartPercentFormat() As String
        Get
            Return m_ChartPercentFormat
        End Get
        Set(ByVal Value As String)
            m_ChartPercentFormat = Value
        End Set
    End Property

    Public Property ChartShowLegend() As Boolean
        Get
            Return m_ChartShowLegend
        End Get
        Set(ByVal Value As Boolean)
            m_ChartShowLegend = Value
        End Set
    End Property

    Public Property ChartLegendAlignmentHorizontal() As String
        Get
            Return m_ChartLegendAlignmentHorizontal
        End Get
        Set(ByVal Value As String)
            m_ChartLegendAlignmentHorizontal = Value
        End Set
    End Property

    Public Property ChartLegendAlignmentVertical() As String
        Get
            Return m_ChartLegendAlignmentVertical
        End Get
        Set(ByVal Value As String)
            m_ChartLegendAlignmentVertical = Value
        End Set
    End Property

    Public Property ChartLineMarker() As String
        Get
            Return m_ChartLineMarker
        End Get
        Set(ByVal Value As String)
            m_ChartLineMarker = Value
        End Set
    End Property

    Public Property Functions() As PivotGridFunctions
        Get
            Return m_Functions
        End Get
        Set(ByVal Value As PivotGridFunctions)
            m_Functions = Value
        End Set
    End Property

    Public Property PowerPointDragOption() As PowerPointDragOptions
        Get
            Return m_PowerPointDragOption
        End Get
        Set(ByVal Value As PowerPointDragOptions)
            m_PowerPointDragOption = Value
        End Set
    End Property

    Public ReadOnly Property StickyNoteCounter() As Integer
        Get
            ' The getter itself increments, so each read hands out the next number: the first read
            ' returns 1, the second 2. Reading it only to inspect the value also uses up a number.
            m_StickyNoteCounter += 1
            Return m_StickyNoteCounter
        End Get
    End Property

    ''' <summary>
    ''' Excluded from XML output; InitAfterOpen fills it again from a successful online ping.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property AppSeparator() As String
        Get
            Return m_AppSeparator
        End Get
        Set(ByVal Value As String)
            m_AppSeparator = Value
        End Set
    End Property

    Public Property AllowRowColumnHighlighting() As Boolean
        Get
            Return m_AllowRowColumnHighlighting
        End Get
        Set(ByVal Value As Boolean)
            m_AllowRowColumnHighlighting = Value
        End Set
    End Property

    Public Property EditorEnabled() As Boolean
        Get
            Return m_EditorEnabled
        End Get
        Set(ByVal Value As Boolean)
            m_EditorEnabled = Value
        End Set
    End Property

    Public Property EditorId() As Integer
        Get
            Return m_EditorId
        End Get
        Set(ByVal Value As Integer)
            m_EditorId = Value
        End Set
    End Property

    Public Property EditorName() As String
        Get
            Return m_EditorName
        End Get
        Set(ByVal Value As String)
            m_EditorName = Value
        End Set
    End Property

    Public Property GlobalFiltersEnabled() As Boolean
        Get
            Return m_GlobalFiltersEnabled
        End Get
        Set(ByVal Value As Boolean)
            m_GlobalFiltersEnabled = Value
        End Set
    End Property

    Public Function BuildCacheDatabasePath(ByVal ReportName As String, ByVal CurrentUserName As String, ByVal ReportId As Integer, ByVal Owner As String) As String
        Dim pth As String = ""
        pth = AppDomain.CurrentDomain.BaseDirectory
        ' Ensures exactly one separator before "Temp", whether or not the base directory already
        ' ends in a backslash.
        If pth.Chars(pth.Length - 1) <> "\" Then pth += "\"
        pth += "Temp\"
        If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        pth += CurrentUserName & "\"
        If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        ' The comparison ignores case, so a user opening their own report gets no extra owner
        ' folder.
        If CurrentUserName.ToUpper <> Owner.ToUpper Then
            pth += Owner & "\"
            If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        End If
        ' Report name and id together keep two reports with the same name in separate folders; the
        ' name is used untrimmed here.
        pth += ReportName & "_" & ReportId.ToString.Trim & "\"
        If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        Return pth
    End Function

    ''' <summary>
    ''' Same layout as BuildCacheDatabasePath, but owner, report name and id come from this report's
    ''' fields, so they must be set before the call. The result is also kept in
    ''' m_CurrentCacheDatabasePath.
    ''' </summary>
    Public Function BuildCurrentCacheDatabasePath(ByVal CurrentUserName As String) As String
        Dim pth As String = ""
        pth = AppDomain.CurrentDomain.BaseDirectory
        If pth.Chars(pth.Length - 1) <> "\" Then pth += "\"
        pth += "Temp\"
        If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        pth += CurrentUserName & "\"
        If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        If CurrentUserName.ToUpper <> m_Owner.ToUpper Then
            pth += m_Owner & "\"
            If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        End If
        pth += m_ReportName & "_" & m_ReportId.ToString.Trim & "\"
        If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        m_CurrentCacheDatabasePath = pth
        Return pth
    End Function

    Public Function BuildCurrentUserCachePath(ByVal CurrentUserName As String) As String
        Dim pth As String = ""
        pth = AppDomain.CurrentDomain.BaseDirectory
        If pth.Chars(pth.Length - 1) <> "\" Then pth += "\"
        pth += "Temp\"
        If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        pth += CurrentUserName & "\"
        If Not Directory.Exists(pth) Then Directory.CreateDirectory(pth)
        Return pth
    End Function

    'used to build path for exgov cache files
    Public Function BuildCacheFilePath(ByVal CurrentUserName As String) As String
        Dim pth As String = ""
        pth = BuildCurrentCacheDatabasePath(CurrentUserName)
        pth += m_ReportName.Trim & m_CacheFileExtension
        Return pth
    End Function

    Public Function GetCacheFileExtension() As String
        Return m_CacheFileExtension
    End Function

    ''' <summary>
    ''' Builds a fresh manager from the current URL, user and connectivity fields and hands it the
    ''' current dataset. Each call makes a new manager and wires its four callbacks to this object's
    ''' private handlers.
    ''' </summary>
    Private Sub InitDatasetDocumentManager()
        Dim online As Boolean
        ' The manager takes a Boolean, so Online maps to True and Offline to False.
        If m_Connectivity = ConnectivityTypes.Online Then online = True Else online = False
        m_DatasetMgr = New DatasetDocumentManager(m_WebServiceURL, m_CurrentUserId, m_CurrentUserName, online)
        m_DatasetMgr.Document = m_Dataset
        ' Compile errors, exceptions, completion and progress from the manager all come back
        ' through these handlers, which turn them into this class's events or messages.
        AddHandler m_DatasetMgr.CompilerErrorEvent, AddressOf CompilerError
        AddHandler m_DatasetMgr.DatasetExceptionEvent, AddressOf DatasetException
        AddHandler m_DatasetMgr.DatasetResultsCompletedEvent, AddressOf DatasetResultCompleted
        AddHandler m_DatasetMgr.UpdateProgress, AddressOf UpdateProgressWithDoEvents
    End Sub

    Private Sub UpdateProgress(ByVal msg As String)
        RaiseEvent UpdateStatusEvent(msg, False)
    End Sub

    ''' <summary>
    ''' Forwards the manager's progress text and flag unchanged as UpdateStatusEventWithDoEvents.
    ''' </summary>
    Private Sub UpdateProgressWithDoEvents(ByVal msg As String, ByVal ShowProgress As Boolean)
        RaiseEvent UpdateStatusEventWithDoEvents(msg, ShowProgress)
    End Sub

    ''' <summary>
    ''' Prepares a loaded report for use: stores the session's URL, connectivity and user, pings
    ''' when online to restore m_AppSeparator, rebuilds the manager and points it at the current
    ''' cache folder. Returns a timing log, one line per phase, for the caller to show or record.
    ''' </summary>
    Public Function InitAfterOpen(ByVal WebServiceURL As String, ByVal ConnectType As ConnectivityTypes, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String) As String
        Dim pr As NorteVo.Parsers.Ping
        Dim cs As String
        Dim sw As New Stopwatch
        Dim bses As LanreVex.LanreVexWebServices = Nothing
        Dim rtnstr As String = ""
        Dim nl As String = vbCrLf

        Try
            m_WebServiceURL = WebServiceURL
            m_Connectivity = ConnectType
            m_CurrentUserId = CurrentUserId
            m_CurrentUserName = CurrentUserName

            ' Offline reports skip the ping, so their log has only the manager line.
            If m_Connectivity = ConnectivityTypes.Online Then
                sw.Start()
                bses = New LanreVex.LanreVexWebServices
                bses.Url = WebServiceURL
                bses.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
                cs = bses.Ping(NorteVo.Globals.GenCert("Ping"))
                pr = New NorteVo.Parsers.Ping(cs)
                sw.Stop()
                ' Timing line example: 250 ms is written as "250ms (0.25 sec)", since "/" on the
                ' millisecond count gives a fractional result.
                rtnstr &= "Pinging Web services (validate connectivity): " & sw.ElapsedMilliseconds.ToString & "ms (" & (sw.ElapsedMilliseconds / 1000).ToString & " sec)" & nl
                ' Resetting lets the next Start time only the manager setup instead of adding to
                ' the ping time.
                sw.Reset()
                If pr.ReturnType = NorteVo.Parsers.ReturnTypes.OK Then
                    m_AppSeparator = pr.AppSeparator
                Else
                    NorteVo.Globals.bsMessageBox(pr.ErrorMessage, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If
            End If

            sw.Start()

            InitDatasetDocumentManager()
            ' BuildCurrentCacheDatabasePath reads m_Owner, m_ReportName and m_ReportId, so those
            ' must already be loaded; it also creates the folders on disk.
            If Not m_DatasetMgr Is Nothing Then m_DatasetMgr.LocalCacheFilePath = BuildCurrentCacheDatabasePath(CurrentUserName)
            sw.Stop()
            rtnstr &= "Initializing Dataset Manager: " & sw.ElapsedMilliseconds.ToString & "ms (" & (sw.ElapsedMilliseconds / 1000).ToString & " sec)" & nl
            sw.Reset()

        Catch ex As Exception
            ' A failure in either phase is shown, and the log returned below holds only the phases
            ' that finished.
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
        ' An empty string means the first phase failed or nothing was timed.
        Return rtnstr
    End Function

    ''' <summary>
    ''' Runs the dataset's local sources without validation. LocalWithCache writes to the given
    ''' cache file and announces that path; LocalNoCache returns a table into DatasetResults. Any
    ''' other execution type does nothing. Unlike the other execute methods, errors reported in msg
    ''' are thrown to the caller.
    ''' </summary>
    Public Sub ExecuteLocalDataSet(ByVal ExecutionType As QueryExecutionTypes, ByVal CacheFilePathFullName As String)
        Dim msg As String = ""

        If m_Dataset Is Nothing Then
            NorteVo.Globals.bsMessageBox("Nothing to execute...", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
            Exit Sub
        End If
        ' A manager is built on demand, for example after the parameterless constructor.
        If m_DatasetMgr Is Nothing Then InitDatasetDocumentManager()
        RaiseEvent UpdateStatusEvent("Executing Query...", True)
        Select Case ExecutionType
            Case QueryExecutionTypes.LocalWithCache
                m_DatasetMgr.ExecuteLocalDataSources(CacheFilePathFullName, msg)
                m_LastRefreshedOn = CStr(Now())
                ' The completion event is raised here before msg is checked, so listeners hear of
                ' completion even when an exception follows.
                RaiseEvent DatasetResultsCompletedEvent(CacheFilePathFullName)
            Case QueryExecutionTypes.LocalNoCache
                Try
                    ' Results stay in memory only; no cache file is involved on this path.
                    m_DatasetResults = m_DatasetMgr.ExecuteLocalDataSources(msg)
                    m_LastRefreshedOn = CStr(Now())
                Catch ex As Exception
                    Throw ex
                Finally
                    ' The status is cleared whether the local run succeeds or throws.
                    RaiseEvent UpdateStatusEvent("", False)
                End Try
        End Select
        If msg Is Nothing Then msg = ""
        ' Text left in msg by the manager becomes an exception; a Nothing or blank msg counts as
        ' success.
        If msg.Trim <> "" Then Throw New Exception(msg)
    End Sub

    ''' <summary>
    ''' Runs the dataset's enterprise sources and keeps the returned table in DatasetResults. The
    ''' steps are validate, initialize queries with the URL, separator and run-as user, then execute
    ''' either directly or through the web service. Errors at each stage are shown to the user
    ''' rather than thrown.
    ''' </summary>
    Public Sub ExecuteEnterpriseAsLocalDataSet(ByVal CurrentUserName As String, ByVal RunAsUserId As Integer, ByVal QueryTimeoutValueSeconds As Integer)
        Dim validationerrors As ArrayList
        Dim errmsg As String
        Dim dt As DataTable
        Dim haserrors As Boolean
        Dim initerrors As ArrayList = Nothing
        Dim msg As String = ""
        haserrors = False
        dt = Nothing
        errmsg = ""
        Dim cachepath As String

        Try
            ' The cache folders are created before the dataset check, so they exist even when
            ' there is nothing to run.
            cachepath = BuildCurrentCacheDatabasePath(CurrentUserName)
            If m_Dataset Is Nothing Then
                NorteVo.Globals.bsMessageBox("Nothing to execute...", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                Exit Sub
            End If
            If m_DatasetMgr Is Nothing Then InitDatasetDocumentManager()
            RaiseEvent UpdateStatusEvent("Validating...", False)
            validationerrors = m_DatasetMgr.ValidateForRuntime()
            If validationerrors Is Nothing Then validationerrors = New ArrayList
            If validationerrors.Count > 0 Then
                errmsg = ""
                ' Non-blank validation messages are joined with line breaks and shown in one box,
                ' after which the run stops.
                For Each msg In validationerrors
                    If msg Is Nothing Then msg = ""
                    If msg.Trim <> "" Then errmsg = errmsg & msg & vbCrLf
                Next
                NorteVo.Globals.bsMessageBox(errmsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Errors")
                RaiseEvent UpdateStatusEvent("", False)
                Exit Sub
            End If

            initerrors = m_DatasetMgr.RuntimeInitializeQueries(m_WebServiceURL, m_AppSeparator, RunAsUserId)
            If Not initerrors Is Nothing AndAlso initerrors.Count > 0 Then
                haserrors = True
                ' Unlike validation errors, each initialization error gets its own message box.
                For Each msg In initerrors
                    NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Next
            End If

            If Not haserrors Then
                RaiseEvent UpdateStatusEvent("Running...", True)
                m_DatasetMgr.LocalCacheFilePath = cachepath
                m_LastKnownCacheDatabase = cachepath
                ' The run uses this report's user identity only when the manager has no user name
                ' yet; a name already on the manager is kept.
                If m_DatasetMgr.CurrentUserName Is Nothing Then m_DatasetMgr.CurrentUserName = ""
                If m_DatasetMgr.CurrentUserName.Trim = "" Then
                    m_DatasetMgr.CurrentUserId = m_CurrentUserId
                    m_DatasetMgr.CurrentUserName = m_CurrentUserName
                End If
                ' Only EnterpriseLocal runs the sources directly; every other execution type goes
                ' through the web service, which first gets the current URL.
                If m_QueryExecutionType = QueryExecutionTypes.EnterpriseLocal Then
                    m_DatasetResults = m_DatasetMgr.ExecuteEnterpriseLocalDataSources(msg, QueryTimeoutValueSeconds)
                Else
                    m_DatasetMgr.WebServiceURL = m_WebServiceURL
                    m_DatasetResults = m_DatasetMgr.ExecuteEnterpriseLocalDataSourcesViaWebService(msg, QueryTimeoutValueSeconds)
                End If
                If msg Is Nothing Then msg = ""
                ' The method name is appended so the message shown by the Catch below tells where
                ' it came from.
                If msg.Trim <> "" Then Throw New Exception(msg & " in [ExecuteEnterpriseAsLocalDataset]")
                ' The refresh time changes only after a run with no error text.
                m_LastRefreshedOn = CStr(Now())
            Else
                RaiseEvent UpdateStatusEvent("", False)
            End If

        Catch ex As Exception
            RaiseEvent UpdateStatusEvent("", False)
            ' Every failure, including the rethrown msg text, ends here as an information box with
            ' the status cleared.
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
        End Try
    End Sub

    ''' <summary>
    ''' Same validate-and-initialize pipeline as ExecuteEnterpriseAsLocalDataSet, but then hands the
    ''' run to the manager's ExecuteDataset with the report name and id. No table is returned here:
    ''' DatasetResults is filled only when the manager raises its completion callback, handled by
    ''' DatasetResultCompleted.
    ''' </summary>
    Public Sub ExecuteDataset(ByVal CurrentUserName As String, ByVal RunAsUserId As Integer)
        Dim validationerrors As ArrayList
        Dim errmsg As String
        Dim haserrors As Boolean
        Dim initerrors As ArrayList = Nothing
        Dim msg As String = ""
        haserrors = False
        errmsg = ""
        Dim cachepath As String

        Try
            cachepath = BuildCurrentCacheDatabasePath(CurrentUserName)
            If m_Dataset Is Nothing Then
                NorteVo.Globals.bsMessageBox("Nothing to execute...", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                Exit Sub
            End If
            If m_DatasetMgr Is Nothing Then InitDatasetDocumentManager()
            RaiseEvent UpdateStatusEvent("Validating...", False)
            validationerrors = m_DatasetMgr.ValidateForRuntime()
            If validationerrors Is Nothing Then validationerrors = New ArrayList
            If validationerrors.Count > 0 Then
                errmsg = ""
                For Each msg In validationerrors
                    If msg Is Nothing Then msg = ""
                    If msg.Trim <> "" Then errmsg = errmsg & msg & vbCrLf
                Next
                NorteVo.Globals.bsMessageBox(errmsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Errors")
                RaiseEvent UpdateStatusEvent("", False)
                Exit Sub
            End If

            initerrors = m_DatasetMgr.RuntimeInitializeQueries(m_WebServiceURL, m_AppSeparator, RunAsUserId)
            If Not initerrors Is Nothing AndAlso initerrors.Count > 0 Then
                haserrors = True
                For Each msg In initerrors
                    NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Next
            End If

            If Not haserrors Then
                RaiseEvent UpdateStatusEvent("Running...", True)
                m_DatasetMgr.LocalCacheFilePath = cachepath
                m_LastKnownCacheDatabase = cachepath
                ' Copied on every run, so the dataset always uses the report's current
                ' DownloadZENTAVIOLog setting.
                m_Dataset.DownloadZENTAVIOLog = m_DownloadZENTAVIOLog
                If m_DatasetMgr.CurrentUserName Is Nothing Then m_DatasetMgr.CurrentUserName = ""
                If m_DatasetMgr.CurrentUserName.Trim = "" Then
                    m_DatasetMgr.CurrentUserId = m_CurrentUserId
                    m_DatasetMgr.CurrentUserName = m_CurrentUserName
                End If
                ' Report name and id are passed along with the run-as user; results and errors
                ' come back later through the handlers wired in InitDatasetDocumentManager.
                m_DatasetMgr.ExecuteDataset(ReportName, ReportId, RunAsUserId)
            Else
                RaiseEvent UpdateStatusEvent("", False)
            End If

        Catch ex As Exception
            RaiseEvent UpdateStatusEvent("", False)
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
        End Try
    End Sub

    Private Function StripSpecialChars(ByVal str As String) As String
        Dim specialchars() As String
        Dim result As String
        Dim i As Integer
        specialchars = New String() {".", ",", "<", ">", ":", "?", """", "/", "{", "[", "}", "]", "`", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", "-", "+", "=", "|", " ", "\", "_"}
        result = str
        For i = 0 To specialchars.Length - 1
            str = Replace(result, specialchars(i), "")
            result = str
        Next
        Return result
    End Function

    ''' <summary>
    ''' Clears the status, then lists the non-warning compile errors under a heading and shows them
    ''' in one box.
    ''' </summary>
    Private Sub CompilerError(ByVal cro As PelreTo.PririRia.CompilationReturnObject)
        Dim errmsg As String
        Dim ce As PelreTo.PririRia.CRCompilerError = Nothing
        errmsg = ""
        Dim nl As String = vbCrLf
        RaiseEvent UpdateStatusEvent("", False)
        For Each ce In cro.CompileErrors
            If Not ce.IsWarning Then
                ' Each error becomes one line, e.g. "Undefined name[Line: 12]".
                errmsg = errmsg & ce.ErrorText & "[Line: " & ce.Line.ToString & "]" & nl
            End If
        Next
        errmsg = "Integration Server Compile Error(s)" & nl & nl & errmsg
        If errmsg.Trim <> "" Then NorteVo.Globals.bsMessageBox(errmsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
    End Sub

    ''' <summary>
    ''' Handles the manager's completion callback. An incoming path that starts with "ERROR" in any
    ''' case is passed on unchanged. Otherwise the cache database is read into DatasetResults and
    ''' the refresh time comes from the manager.
    ''' </summary>
    Private Sub DatasetResultCompleted(ByVal CacheDbPath As String)
        RaiseEvent UpdateStatusEvent("Querying BlueSky Cube...", False)
        ' The upper-case test catches both "Error..." and "ERROR..." prefixes, including the
        ' message this handler itself builds below.
        If CacheDbPath.ToUpper.StartsWith("ERROR") Then
            RaiseEvent UpdateStatusEvent("", False)
            RaiseEvent DatasetResultsCompletedEvent(CacheDbPath)
        Else
            Try
                m_DatasetResults = m_DatasetMgr.ReadCacheDatabase()
                m_LastRefreshedOn = m_DatasetMgr.GetCacheDatabaseLastUpdated()
                ' The event carries the manager's LocalCacheFilePath, not the incoming argument.
                RaiseEvent DatasetResultsCompletedEvent(m_DatasetMgr.LocalCacheFilePath)
            Catch ex As Exception
                ' A read failure becomes an "Error..." message that still holds the incoming path,
                ' so listeners see it through the same prefix test.
                RaiseEvent DatasetResultsCompletedEvent("Error in report object, DatasetResultCompleted: " & vbCrLf & ex.Message & vbCrLf & "[" & CacheDbPath & "]")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears the status and shows the manager's exception: a connection-invalid message is
    ''' replaced by a fixed explanation, and other non-blank messages are shown as they are.
    ''' </summary>
    Private Sub DatasetException(ByVal ex As Exception)
        Dim msg As String = ""
        Try
            RaiseEvent UpdateStatusEvent("", False)
            msg = ex.Message
            If msg.Trim <> "" Then
                ' The match is on the start of the message, so any extra text after this prefix
                ' still gets the fixed explanation.
                If msg.StartsWith("Server Object returned .ConnectionValid = False") Then
                    NorteVo.Globals.bsMessageBox("The BlueSky Integration Studio Server is either not running, or not accessible at this time", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Else
                    NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If
            End If
        Catch exc As Exception
        Finally
            ' In Finally, so listeners get DatasetExceptionEvent even when the message is blank or
            ' showing it throws.
            RaiseEvent DatasetExceptionEvent(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Collects upper-cased LOCATION values for the dataset's queries whose source type is WORLD,
    ''' asking the web service once per such query. Two queries on the same world add the same
    ''' location twice.
    ''' </summary>
    Public Function GetDatasetWorlds() As ArrayList
        Dim worlds As New ArrayList
        Dim ds As DataSet
        Dim dq As QueryDesignObjects.DatasetQuery
        Dim worldid As Integer
        Dim location As String
        Dim bses As LanreVex.LanreVexWebServices = Nothing
        ds = Nothing
        location = ""
        Try
            bses = New LanreVex.LanreVexWebServices
            bses.Url = m_WebServiceURL
            bses.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            If Not m_Dataset Is Nothing Then
                For Each dq In m_Dataset.DatasetArray
                    ' Queries of any other source type are skipped without a server call.
                    If dq.QueryDoc.SourceType = QueryDocument.SourceTypes.WORLD Then
                        worldid = dq.QueryDoc.SourceId
                        ds = bses.GetWorldRecord(worldid, NorteVo.Globals.GenCert("GetWorldRecord"))
                        ' A record counts only if its first table is named "WORLD", has a row, and
                        ' that row's LOCATION is not DBNull.
                        If Not ds Is Nothing AndAlso Not ds.Tables Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).TableName = "WORLD" AndAlso ds.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables(0).Rows(0)("LOCATION")) Then
                            location = CStr(ds.Tables(0).Rows(0)("LOCATION"))
                            If location Is Nothing Then location = ""
                            If location.Trim <> "" Then worlds.Add(location.ToUpper)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ' Empty when there is no dataset or the first call fails; an exception mid-loop returns
        ' the locations gathered up to that point.
        Return worlds
    End Function

    ''' <summary>
    ''' Hands this report to a new BlueSkyOlapReportManager and returns its SerializeToText output,
    ''' so the XmlIgnore markings above decide what is left out.
    ''' </summary>
    Public Function SerializeToXMLText() As String
        Dim rm As BlueSkyOlapReportManager = Nothing
        Dim rtn As String = ""
        Try
            rm = New BlueSkyOlapReportManager
            rm.ReportDocument = Me
            rtn = rm.SerializeToText()
        Catch ex As Exception
            Throw ex
        Finally
            ' Cleanup runs whether serialization succeeded or threw, before the exception reaches
            ' the caller.
            If Not rm Is Nothing Then rm.Cleanup()
            rm = Nothing
        End Try
        Return rtn
    End Function

End Class
End Namespace
