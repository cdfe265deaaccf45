' Drives a multi-page wizard that picks or builds a world query, saves it through the web service,
' has the server export its results to a data file, and turns the resulting table into a quadrant
' definition (chart, grid or text) or a drop-down filter. The constructor and InitServices fetch
' the server's separator, compression flag and home paths. When an existing quadrant or drop-down
' is edited, LoadFrom pre-fills the pages. The first page's handler creates the WorldQueryBuilder
' held in qb. The Run button, or the build page for drop-downs, calls SaveQueryAndGenerate, which
' fills QuadrantObject.ObjectData through InitializeData. The finish page then copies the boxes
' and data columns into QuadrantObject.Quadrant, and the owning form reads the public properties
' once Status is true.
Imports PBLib
Imports PBLib.ELDENIA.PerformanceBooks
Imports BeldeTia
Imports CRWizard
Imports System.Windows.Forms.Application
Imports PelreTo
Imports VIS.VISForms
Imports VIS.VISUtils
Imports VIS.VISControls
Imports QueryDesigner.Documents
Imports QueryDesigner.Documents.QueryDocument
Imports QueryDesigner.Documents.QueryDocumentManager
Imports QueryDesigner.Documents.QueryTable
Imports QueryDesigner.Documents.QueryColumn
''' <summary>
''' Most state lives in private fields shared between the page handlers. qb, m_CurrentWorld and the
''' m_PerformanceBookData paths are filled in stages, so public members that read them only give
''' meaningful values after the matching stage has run.
''' </summary>
Public Class PerformanceBookQuadrantWizard
    Inherits DevExpress.XtraEditors.XtraForm
    '####################################################################################################################################
    'The PerformanceBookQuadrantWizard is used in 3 different areas:  
    '   1.  To add a quadrant to a screen
    '   2.  To edit a quadrant in a screen
    '   3.  To add a filter Dropped to a screen
    '####################################################################################################################################
    Public Enum WizardTypes As Integer
        ''' <summary>
        ''' Values 0 to 3 line up with lstChartTypes indexes 0 to 3, both in FormatChartPage and in
        ''' lstChartTypes_SelectedIndexChanged. Text and Grid use list indexes 4 and 5. DropDown has
        ''' no list entry and skips the chart configuration page.
        ''' </summary>
        Pie = 0
        Line = 1
        Bar = 2
        LineBar = 3
        [Grid] = 4
        Text = 5
        DropDown = 6
    End Enum

#Region "Globals"
    ''' <summary>
    ''' The constructor sets this, but lstChartTypes_SelectedIndexChanged rewrites it whenever a
    ''' chart index is picked. After the chart page it therefore reflects the list selection, and
    ''' wpFinish_CloseFromNext writes that type into the quadrant.
    ''' </summary>
    Dim m_WizardType As WizardTypes 'Pie or Bar.. or other chart type

    '=====================================================================================
    'Web Server related properties
    '=====================================================================================
    Dim m_WebServiceURL As String   'Points to the asmx file
    Dim m_WebServerBase As String   'Webserver root path
    Dim m_WebProviderBase As String 'This is used in setting the path to bluesky data 
    ''' <summary>
    ''' InitServices replaces this with the separator carried by the Ping reply, so the
    ''' constructor's value only matters until then; every parser built afterwards splits with the
    ''' server's value.
    ''' </summary>
    Dim m_AppSeparator As String    'used by the parsers to manage serialized arrays
    ''' <summary>
    ''' Decides both whether SaveQueryAndGenerate compresses the query text it sends and whether
    ''' OpenQueryDocumentFromServer decompresses what it reads. InitCurrentWorld does not use it and
    ''' takes its own flag from a fresh Ping.
    ''' </summary>
    Dim m_UseCompression As Boolean 'This property is set based on the web server config setting "UseCompression"
    '=====================================================================================

    '=====================================================================================
    'Current World information
    '=====================================================================================
    Dim m_CurrentWorldPath As String        'Path to the World
    ''' <summary>
    ''' Stays -1 until InitCurrentWorld has deserialized a world.
    ''' </summary>
    Dim m_CurrentWorldId As Integer         'The world id
    ''' <summary>
    ''' CreateQueryBuilderForNewQuery refuses to continue while this is Nothing.
    ''' </summary>
    Dim m_CurrentWorld As ERDocument        'This is a reference to an ERDocument object
    '=====================================================================================

    '=====================================================================================
    'This section holds the properties that store the physical path to the xml data file.  
    'From this file we can make the URLs needed to grab the data for these functions
    '=====================================================================================
    Dim m_BlueSkyHome As String                 'Used to get the physical file path for saving the file
    ''' <summary>
    ''' Both homes are expected to be non-empty once set, because LoadFrom and
    ''' GetPerformanceBookDataURLPath read their last character to add a trailing backslash.
    ''' </summary>
    Dim m_PerformanceBookHome As String         'Used to get the physical file path for saving the file
    ''' <summary>
    ''' The three data paths are always set together. LoadFrom derives them from the saved query
    ''' path, and SaveQueryAndGenerate derives them from the export reply. The finish page builds
    ''' the quadrant URL from the URL form.
    ''' </summary>
    Dim m_PerformanceBookDataPhysical As String ' Example: "C:\Inetpub\wwwroot\bluesky_es\performancebooks\DataSets\Query 1.xml"
    Dim m_PerformanceBookDataXSD As String      ' Example: "C:\Inetpub\wwwroot\bluesky_es\performancebooks\DataSets\Query 1.xsd"
    Dim m_PerformanceBookDataURL As String      ' Example: "../performancebooks/DataSets/Query 1.xml"

    'Used to verify the chart drop downs are ok
    Dim m_DropDownListFieldName As String
    ''' <summary>
    ''' Follows the combo selection through cboDropDownList_SelectedIndexChanged; a blank or Nothing
    ''' value makes SetDefaultDropDownListValue pick the first item.
    ''' </summary>
    Dim m_DropDownListDefaultValue As String

    ''' <summary>
    ''' Stays False until the finish page completes without an error, so the owner checks Status
    ''' before reading anything else.
    ''' </summary>
    Dim m_Status As Boolean
    ''' <summary>
    ''' True only while the constructor runs, which stops lstChartTypes_SelectedIndexChanged from
    ''' redrawing a chart before setup is done.
    ''' </summary>
    Dim m_IsLoading As Boolean = False
    Dim m_CurUserId As Integer
    ''' <summary>
    ''' Handed to every server open/save dialog, whereas m_CurUserId is forwarded to QuadrantObject.
    ''' </summary>
    Dim m_DesignerUserId As Integer

    ''' <summary>
    ''' Primary screen size, read once in the constructor.
    ''' </summary>
    Dim XRes As Integer
    Dim YRes As Integer

#End Region
    ''' <summary>
    ''' The query builder control placed on wpBuildQuery. It is Nothing until one of the
    ''' CreateQueryBuilderFor methods runs. QueryId, SaveQueryAndGenerate, InitializeData and the
    ''' finish page all dereference it, so they depend on the first page having been passed.
    ''' </summary>
    Dim qb As WorldQueryBuilder

    ''' <summary>
    ''' The Try covers all setup, including the server calls in InitServices. An error is shown and
    ''' the form is still created, but m_BlueSkyHome then stays Nothing and the Load handler closes
    ''' the form.
    ''' </summary>
    Public Sub New(ByVal WizardType As WizardTypes, ByVal WebServiceURL As String, ByVal AppSeparator As String, ByVal WebServerBase As String)
        MyBase.New()
        InitializeComponent()
        Try
            ' Raised during setup so chart-type events fired while controls are initialised are
            ' ignored; the Finally lowers it again even after an error.
            m_IsLoading = True
            m_Status = False
            'Note:  If we are editing a quadrant, these values will change as soon as the full screen loads
            m_AppSeparator = AppSeparator
            m_WebServiceURL = WebServiceURL
            m_WebServerBase = WebServerBase
            ' Prefix that wpFinish_CloseFromNext puts in front of non-empty data URLs. For
            ' example, a data URL of ../DataSets/Q.xml is stored as
            ' ../Provider.aspx?url=../DataSets/Q.xml.
            m_WebProviderBase = "../Provider.aspx?url="
            m_WizardType = WizardType

            ' QuadrantObject calls the same service and splits replies with the same separator, so
            ' it receives both values directly.
            Me.QuadrantObject.WebServiceURL = WebServiceURL
            Me.QuadrantObject.AppSeparator = AppSeparator


            XRes = Screen.PrimaryScreen.Bounds.Width
            YRes = Screen.PrimaryScreen.Bounds.Height

            m_CurrentWorldPath = ""
            m_CurrentWorldId = -1
            m_CurrentWorld = Nothing
            m_DropDownListFieldName = ""

            ' Must come after m_WebServiceURL is assigned, since InitServices builds its service
            ' client from that field.
            InitServices()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            m_IsLoading = False
        End Try
    End Sub
    ''' <summary>
    ''' FormatChartPage runs here rather than in the constructor. By now m_IsLoading is False, so
    ''' the chart-type handler that its index change can trigger really applies the type.
    ''' </summary>
    Private Sub PerformanceBookQuadrantWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without the server's homes the wizard cannot work, so it closes unshown.
        If m_BlueSkyHome Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        FormatChartPage()
        ' Hidden while the wizard is open; wpFinish_CloseFromNext shows it again once a quadrant
        ' has been built.
        Me.QuadrantObject.btnConfigureEvents.Visible = False
    End Sub
    ''' <summary>
    ''' Pings the server, and only on success takes the separator and compression flag from the
    ''' reply and asks for the two home paths. On a failed ping it shows a notice and returns early,
    ''' leaving m_BlueSkyHome Nothing, which makes the Load handler close the form.
    ''' </summary>
    Public Sub InitServices()
        'Setup some defaults
        Dim BlueHomes As NorteVo.Parsers.GetBlueSkyHomes
        Dim Response As String = ""
        Dim PingParser As NorteVo.Parsers.Ping
        Dim WebService As NorteVo.LanreVex.LanreVexWebServices
        ' The drop-down value picker stays hidden until btnRunQueryAndGenerate_Click has filled it
        ' for a DropDown wizard.
        lblDropDownList.Visible = False
        cboDropDownList.Visible = False

        'Create the Web Service
        WebService = New NorteVo.LanreVex.LanreVexWebServices
        WebService.Url = m_WebServiceURL
        WebService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
        Response = WebService.Ping(NorteVo.Globals.GenCert("Ping"))

        'Init the Ping parser
        PingParser = New NorteVo.Parsers.Ping(Response)
        If PingParser.ReturnType = NorteVo.Parsers.ReturnTypes.Failure Then
            NorteVo.Globals.bsMessageBox("Server is currently not available", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Ping")
            Exit Sub
        End If

        'Update the app separator 
        m_AppSeparator = PingParser.AppSeparator
        m_UseCompression = PingParser.UseCompression

        'get the blue sky home paths
        Response = WebService.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))
        BlueHomes = New NorteVo.Parsers.GetBlueSkyHomes(Response, m_AppSeparator)
        m_BlueSkyHome = BlueHomes.BlueSkyHome
        m_PerformanceBookHome = BlueHomes.PerformanceBookHome

    End Sub

    'This is used to view the current wizards quadrantobject
    Public Property QuadrantComponent() As QuadrantObject
        Get
            Return Me.QuadrantObject
        End Get
        Set(ByVal value As QuadrantObject)
            Me.QuadrantObject = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the builder's document, so it throws while qb is Nothing. After a new or copied query
    ''' has been saved, it holds the id the server assigned.
    ''' </summary>
    Public ReadOnly Property QueryId() As Integer
        Get
            Return qb.Document.Id
        End Get
    End Property

    Public ReadOnly Property PhysicalDataPath() As String
        Get
            Return m_PerformanceBookDataPhysical
        End Get
    End Property

    Public ReadOnly Property URLDataPath() As String
        Get
            Return m_PerformanceBookDataURL
        End Get
    End Property

    Public ReadOnly Property XSDDataPath() As String
        Get
            Return m_PerformanceBookDataXSD
        End Get
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' For a DropDown wizard this is the name of the first result column, set by the Run button.
    ''' When a quadrant is re-edited, it is the title list field that LoadFrom read.
    ''' </summary>
    Public ReadOnly Property DropDownListFieldName() As String
        Get
            Return m_DropDownListFieldName
        End Get
    End Property
    Public ReadOnly Property DropDownListDefaultValue() As String
        Get
            Return m_DropDownListDefaultValue
        End Get
    End Property

    ''' <summary>
    ''' Keeps QuadrantObject on the same user id, but only when that control exists.
    ''' </summary>
    Public Property CurrentUserId() As Integer
        Get
            Return m_CurUserId
        End Get
        Set(ByVal value As Integer)
            m_CurUserId = value
            If Not Me.QuadrantObject Is Nothing Then
                Me.QuadrantObject.CurrentUserId = value
            End If
        End Set
    End Property
    Public Property DesignerUserId() As Integer
        Get
            Return m_DesignerUserId
        End Get
        Set(ByVal value As Integer)
            m_DesignerUserId = value
        End Set
    End Property

    Public Property WebServerBase() As String
        Get
            Return m_WebServerBase
        End Get
        Set(ByVal value As String)
            m_WebServerBase = value
        End Set
    End Property

    ''' <summary>
    ''' Entry point for re-editing. It selects option 2 (use the existing query), which shows the
    ''' query panel, and copies qo into the wizard's own QuadrantObject before anything else, so the
    ''' filter-list checks below act on the copy. It then asks the server for the saved query's path
    ''' and derives the dataset, schema and URL paths from it. Last, it fills the title, default
    ''' view and axis boxes from qo.Quadrant. InitServices must already have set both home paths.
    ''' </summary>
    Public Sub LoadFrom(ByVal qo As QuadrantObject)
        '=====================================================================================================================
        'This will copy over the properties from the quadrant object passed in.
        'NOTE:  This is used when re-editing an existing quadrant - we use the already existing QuadrantObject on the screen
        '=====================================================================================================================
        Dim DeServiceDescriptor As String = ""
        Dim QueryPath As String = ""
        Dim FILEName As String = ""
        Dim strBlueSkyHome As String = ""
        Dim strPerformanceBookHome As String = ""
        Dim TitleText As String = ""

        '======================================================================================================
        'Use existing query
        '======================================================================================================
        Me.rdoNewOrExistingQuery.SelectedIndex = 2

        '=============================================================================================
        'Copy the quadrant object into the current object
        '=============================================================================================
        qo.CopyInto(Me.QuadrantObject)

        '=============================================================================================
        '1.  Get the Physical Path to the XML file by querying the web server
        '=============================================================================================
        Dim WebService As New NorteVo.LanreVex.LanreVexWebServices
        WebService.Url = m_WebServiceURL
        WebService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
        ' A missing or empty id is written back into qo as "0" before it is sent, so the service
        ' always receives numeric text.
        If qo.Quadrant.QueryId Is Nothing Then qo.Quadrant.QueryId = "0"
        If qo.Quadrant.QueryId = "" Then qo.Quadrant.QueryId = "0"
        DeServiceDescriptor = WebService.GetQueryPath(qo.Quadrant.QueryId, NorteVo.Globals.GenCert("GetQueryPath"))
        Dim DeParser As New NorteVo.Parsers.GetQueryPath(DeServiceDescriptor, m_AppSeparator)
        ' A Nothing path becomes "" below. The label's Tag keeps the full server path, which
        ' CreateQueryBuilderForExistingQuery later opens; the Text shows it with the home prefix
        ' removed.
        QueryPath = DeParser.QueryPath

        If QueryPath Is Nothing Then QueryPath = ""
        lblQuerySelectedFirstPage.Tag = QueryPath
        lblQuerySelectedFirstPage.Text = QueryPath.Replace(m_BlueSkyHome, "")

        'Get the file name\
        If QueryPath <> "" Then
            ' qb is Nothing on a fresh wizard, so this block only renames a builder that already
            ' exists.
            If Not qb Is Nothing Then
                Dim f As New System.IO.FileInfo(QueryPath)
                FILEName = f.Name
                If Not FILEName Is Nothing Then
                    If FILEName.Trim <> "" Then
                        ' Cuts at the first dot. InStr is 1-based, so for Sales.v2.xml it returns
                        ' 6, and Substring(0, 5) gives Sales.
                        If InStr(FILEName, ".") > 0 Then
                            FILEName = FILEName.Substring(0, InStr(FILEName, ".") - 1)
                        End If
                        qb.Name = FILEName
                    End If
                End If
            End If
        End If

        strBlueSkyHome = m_BlueSkyHome
        strPerformanceBookHome = m_PerformanceBookHome
        ' Adds a trailing backslash so the Replace below matches whole folders; for example,
        ' D:\web becomes D:\web\.
        If strBlueSkyHome.Chars(strBlueSkyHome.Length - 1) <> "\" Then strBlueSkyHome &= "\"
        If strPerformanceBookHome.Chars(strPerformanceBookHome.Length - 1) <> "\" Then strPerformanceBookHome &= "\"
        'Set the Queries item in this string to DataSets -- and set the file to .xml
        'All so that we can look at / set the data in the physical .xml table
        m_DropDownListFieldName = qo.Quadrant.title.list
        m_PerformanceBookDataPhysical = QueryPath
        ' Maps a saved query to its exported data file by swapping the Queries folder under the
        ' first home for the DataSets folder under the second. With homes D:\web\ and D:\pb\, the
        ' path D:\web\Queries\Sales.xml becomes D:\pb\DataSets\Sales.xml. Replace is
        ' case-sensitive, so a path that does not match the home exactly is kept unchanged.
        m_PerformanceBookDataPhysical = QueryPath.Replace(strBlueSkyHome & "Queries\", strPerformanceBookHome & "DataSets\")
        ' The whole path is upper-cased before .XML is swapped for .XSD, so the schema path comes
        ' back in capitals, e.g. D:\PB\DATASETS\SALES.XSD.
        m_PerformanceBookDataXSD = m_PerformanceBookDataPhysical.ToUpper.Replace(".XML", ".XSD")
        m_PerformanceBookDataURL = GetPerformanceBookDataURLPath(m_PerformanceBookDataPhysical)
        '=============================================================================================
        '=============================================================================================

        '==========================================================================================================================================
        'Strip the filter field suffix from the title
        '==========================================================================================================================================
        TitleText = qo.Quadrant.title.label
        ' Undoes the suffix that BuildTitle adds. For Revenue ({Region}), InStr finds " ({" at 8,
        ' and Substring(0, 7) leaves Revenue for editing.
        If InStr(TitleText, " ({") > 0 Then
            TitleText = TitleText.Substring(0, InStr(TitleText, " ({") - 1)
        End If
        txtTitle.Text = TitleText
        ' When the copied filter list holds exactly one item, and that item equals the bare title,
        ' the list is emptied before the default drop-down value is applied again.
        If Me.QuadrantObject.ChartFilterList.Properties.Items.Count = 1 Then
            If Me.QuadrantObject.ChartFilterList.Properties.Items(0).Trim = txtTitle.Text Then
                Me.QuadrantObject.ChartFilterList.Properties.Items.Clear()
            End If
        End If
        Me.QuadrantObject.SetDefaultDropDownListValue()
        '==========================================================================================================================================

        '==========================================================================================================================================
        '04/13/2010; Added default view selection
        '==========================================================================================================================================
        Dim tmpDefaultView As String = qo.Quadrant.[default]
        ' Same text-to-index mapping that wpFinish_CloseFromNext applies in reverse; an unknown
        ' value leaves the current selection unchanged.
        Select Case tmpDefaultView
            Case "chart"
                Me.rdoDefaultViewType.SelectedIndex = 0
            Case "dataGrid"
                Me.rdoDefaultViewType.SelectedIndex = 1
            Case "learnMore"
                Me.rdoDefaultViewType.SelectedIndex = 2
        End Select
        '==========================================================================================================================================

        'Populate the chart info
        txtXAxis.Text = ""
        txtYAxis.Text = ""
        txtYAxisOverlay.Text = ""
        txtGroupBy.Text = ""
        ' The four boxes were blanked just above, so a quadrant without a chart, or a chart
        ' without a series, leaves them empty instead of keeping values from an earlier load.
        If Not qo.Quadrant.chart Is Nothing Then
            If Not qo.Quadrant.chart.series Is Nothing Then
                If qo.Quadrant.chart.series.xAxis Is Nothing Then
                    txtXAxis.Text = ""
                Else
                    txtXAxis.Text = qo.Quadrant.chart.series.xAxis
                End If

                If qo.Quadrant.chart.series.yAxis Is Nothing Then
                    txtYAxis.Text = ""
                Else
                    txtYAxis.Text = qo.Quadrant.chart.series.yAxis
                End If
            End If

            If qo.Quadrant.chart.multiplesBy Is Nothing Then
                txtGroupBy.Text = ""
            Else
                txtGroupBy.Text = qo.Quadrant.chart.multiplesBy
            End If

            ' The overlay is only read when a chart is present, because this check sits inside the
            ' chart block.
            If Not qo.Quadrant.overlay Is Nothing Then
                If Not qo.Quadrant.overlay.series Is Nothing Then
                    If qo.Quadrant.overlay.series.yAxis Is Nothing Then
                        txtYAxisOverlay.Text = ""
                    Else
                        txtYAxisOverlay.Text = qo.Quadrant.overlay.series.yAxis
                    End If
                End If
            End If
        End If
    End Sub

    'Allows us to load the required information about a query already saved on the server
    Public Sub LoadFrom(ByVal DropDownListFieldName As String, ByVal DropDownListQueryId As Integer, ByVal DropDownListDefaultValue As String)
        '=====================================================================================================================
        'This allows us to bind the DropDownList
        '=====================================================================================================================
        Dim DeServiceDescriptor As String = ""
        Dim QueryPath As String = ""
        Dim FILEName As String = ""
        Dim strBlueSkyHome As String = ""
        Dim strPerformanceBookHome As String = ""
        Dim TitleText As String = ""


        '======================================================================================================
        'Use existing query
        '======================================================================================================
        Me.rdoNewOrExistingQuery.SelectedIndex = 2

        '=============================================================================================
        '1.  Get the Physical Path to the XML file by querying the web server
        '=============================================================================================

        Dim WebService As New NorteVo.LanreVex.LanreVexWebServices
        WebService.Url = m_WebServiceURL
        WebService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
        ' Drop-down variant of LoadFrom, which has already switched the first page to option 2. A
        ' positive query id loads that query's saved path into the label and stores the given
        ' field name and default value. Zero or a negative id clears the field, the default and
        ' the label, so CreateQueryBuilderForExistingQuery will ask for a query.
        If DropDownListQueryId > 0 Then
            DeServiceDescriptor = WebService.GetQueryPath(DropDownListQueryId, NorteVo.Globals.GenCert("GetQueryPath"))
            Dim DeParser As New NorteVo.Parsers.GetQueryPath(DeServiceDescriptor, m_AppSeparator)
            QueryPath = DeParser.QueryPath

            If QueryPath Is Nothing Then QueryPath = ""
            lblQuerySelectedFirstPage.Tag = QueryPath
            lblQuerySelectedFirstPage.Text = QueryPath.Replace(m_BlueSkyHome, "")

            'Get the file name\
            If Not qb Is Nothing Then
                Dim f As New System.IO.FileInfo(QueryPath)
                FILEName = f.Name
                If Not FILEName Is Nothing Then
                    If FILEName.Trim <> "" Then
                        If InStr(FILEName, ".") > 0 Then
                            FILEName = FILEName.Substring(0, InStr(FILEName, ".") - 1)
                        End If
                        qb.Name = FILEName
                    End If
                End If
            End If
            m_DropDownListFieldName = DropDownListFieldName
            m_DropDownListDefaultValue = DropDownListDefaultValue
        Else
            m_DropDownListFieldName = ""
            m_DropDownListDefaultValue = ""
            lblQuerySelectedFirstPage.Tag = ""
            lblQuerySelectedFirstPage.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Opens the server's world picker. On OK, the path is stored first and then loaded. A load
    ''' error is shown, and m_CurrentWorld keeps whatever it held before.
    ''' </summary>
    Private Sub btnSelectWorld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectWorld.Click
        Dim fd As NorteVo.BlueSkyOpenSaveForm
        Dim FullPath As String = ""
        fd = New NorteVo.BlueSkyOpenSaveForm(NorteVo.BlueSkyOpenSaveForm.DialogTypes.DOUBLEOPEN, m_WebServiceURL)
        fd.CurrentUserId = m_DesignerUserId
        fd.SelectedArea = NorteVo.BlueSkyOpenSaveForm.ServerAreas.WORLD  'Worlds
        fd.ShowDialog()
        If fd.Status Then
            FullPath = fd.FullPath
            m_CurrentWorldPath = FullPath
            Try
                InitCurrentWorld(FullPath)
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fetches the world text, decompresses it if the ping says so, and deserializes it into
    ''' m_CurrentWorld. Success returns early. A parser failure becomes an exception carrying the
    ''' server's message, and every exception reaches the caller, so btnSelectWorld_Click and
    ''' OpenQueryDocumentFromServer choose how to report it.
    ''' </summary>
    Private Sub InitCurrentWorld(ByVal WorldPath As String)
        Dim WorldsParser As NorteVo.Parsers.GetWorld
        Dim Response As String
        Dim WebService As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim StandardMSG As String
        Dim RetXMLData As String
        Dim Compression As NorteVo.SolreVio = Nothing
        Dim UnPackedWorldXML As String
        Dim UseCompression As Boolean
        Dim DocMgr As New ERDocumentManager

        Try
            WebService = New NorteVo.LanreVex.LanreVexWebServices
            WebService.Url = m_WebServiceURL
            WebService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            Response = WebService.Ping(NorteVo.Globals.GenCert("Ping"))

            Dim PingParser As New NorteVo.Parsers.Ping(Response)
            'Set the global compression flag
            UseCompression = PingParser.UseCompression

            ' The compression flag read from this ping is sent with GetWorld and also decides the
            ' decompression below, so the request and the decoding always use the same setting.
            Response = WebService.GetWorld(WorldPath, UseCompression, NorteVo.Globals.GenCert("GetWorld"))
            WorldsParser = New NorteVo.Parsers.GetWorld(Response, m_AppSeparator)
            If WorldsParser.ReturnType = NorteVo.Parsers.ReturnTypes.Success Then
                If UseCompression Then
                    Compression = New NorteVo.SolreVio(NorteVo.SolreVio.CompressionTypes.GZIP)
                    RetXMLData = Compression.DecompressString(WorldsParser.WorldXML)
                    UnPackedWorldXML = RetXMLData
                Else
                    UnPackedWorldXML = WorldsParser.WorldXML
                End If
                'Re-create the world from the World text in xml
                m_CurrentWorld = DocMgr.DeserializeFromText(UnPackedWorldXML)
                ' If deserialization gives Nothing, the method still returns normally without
                ' touching the label. CreateQueryBuilderForNewQuery will then ask the user to
                ' select a world.
                If Not m_CurrentWorld Is Nothing Then
                    m_CurrentWorldId = m_CurrentWorld.Id
                    m_CurrentWorld.InitializeFromOpen(Nothing)

                    '==========================================================================================================
                    'Initialize the Tag to the ID of the world!!!  This allows granulating of fields in the wizard
                    '==========================================================================================================
                    Me.lblWorldInfo.Text = m_CurrentWorld.WorldName
                    ' The Tag carries the world's id next to the displayed name.
                    Me.lblWorldInfo.Tag = m_CurrentWorld.Id
                End If
                Exit Sub 'Successful loading of the world
            End If
            Throw New Exception(WorldsParser.ErrorMessage)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Chooses where a new or copied query is saved. The Tag keeps the full path that
    ''' btnRunQueryAndGenerate_Click passes to SaveQueryAndGenerate, the Text shows the relative
    ''' form, and the builder takes the file name without its extension.
    ''' </summary>
    Private Sub btnSaveQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveQuery.Click
        Dim fd As NorteVo.BlueSkyOpenSaveForm
        Dim FullPath As String = ""
        fd = New NorteVo.BlueSkyOpenSaveForm(NorteVo.BlueSkyOpenSaveForm.DialogTypes.DOUBLESAVE, m_WebServiceURL)
        fd.CurrentUserId = m_DesignerUserId
        fd.SelectedArea = NorteVo.BlueSkyOpenSaveForm.ServerAreas.Queries  'Queries
        fd.ShowDialog()
        If fd.Status Then
            FullPath = fd.FullPath
            lblSaveQueryTo.Tag = FullPath
            FullPath = fd.RelativePathWithFileName
            lblSaveQueryTo.Text = FullPath

            '==========================================================
            'Update the builder name
            qb.Name = fd.FileNameNoExtension
            '==========================================================
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a maximum server time unless the don't-ask marker exists; the default is 120
    ''' seconds, and cancelling that dialog stops before anything is saved. It then saves and
    ''' exports through SaveQueryAndGenerate, using the path that belongs to the chosen option. For
    ''' a DropDown wizard it fills the value picker from the first result column.
    ''' </summary>
    Private Sub btnRunQueryAndGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunQueryAndGenerate.Click
        Dim ObjDataRow As DataRow = Nothing
        Dim mustSave As Boolean = False
        Dim RetCode As Integer
        Dim Timeout As Integer = 120
        Dim DontAskTimeOutFileExists As Boolean

        Try
            DontAskTimeOutFileExists = Globals.DontAskTimeoutFileExists()
            If Not DontAskTimeOutFileExists Then
                Dim TimeoutForm As New NoteAndAskMaxTimeout
                TimeoutForm.Timeout = 120
                TimeoutForm.ShowDialog()
                If Not TimeoutForm.Status Then Exit Sub
                Timeout = TimeoutForm.Timeout
                TimeoutForm = Nothing
            Else    'Set the default
                Timeout = 120
            End If

            ' Options 0 and 1 (new or copied) save to the path chosen through btnSaveQuery_Click;
            ' option 2 saves to the query picked on the first page. Tag is an Object, so .trim is
            ' resolved at run time.
            Select Case rdoNewOrExistingQuery.SelectedIndex
                Case 0, 1
                    If lblSaveQueryTo.Tag Is Nothing Then
                        mustSave = True
                    Else
                        If lblSaveQueryTo.Tag.trim = "" Then mustSave = True
                    End If

                    If mustSave Then
                        NorteVo.Globals.bsMessageBox("Select a path and file name to save the query to...", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
                        Exit Sub
                    Else
                        RetCode = SaveQueryAndGenerate(lblSaveQueryTo.Tag, Timeout)
                    End If
                Case 2  'Access to existing query
                    If lblQuerySelectedFirstPage.Tag Is Nothing Then
                        mustSave = True
                    Else
                        If lblQuerySelectedFirstPage.Tag.trim = "" Then mustSave = True
                    End If

                    If mustSave Then
                        NorteVo.Globals.bsMessageBox("Select a path and file name to save the query to...", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
                        Exit Sub
                    Else
                        RetCode = SaveQueryAndGenerate(lblQuerySelectedFirstPage.Tag, Timeout)
                    End If
            End Select

            ' RetCode is the row count of the export, and it is 0 whenever SaveQueryAndGenerate
            ' failed. A failure therefore shows this notice too, after its own error message.
            If RetCode <= 0 Then
                NorteVo.Globals.bsMessageBox("Please note: The query returned 0 rows.", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
                Exit Sub
            End If

            'If it is a filter drop, than load the field drop down with the new information
            If m_WizardType = WizardTypes.DropDown Then
                If Not Me.QuadrantObject.ObjectData Is Nothing Then
                    If Me.QuadrantObject.ObjectData.Rows.Count > 0 Then
                        'Populate the form from the selected query
                        m_DropDownListFieldName = Me.QuadrantObject.ObjectData.Columns(0).ColumnName
                        ' Item 0 is an empty entry, so the list always offers a blank choice.
                        ' DBNull cells in the first column are skipped, and every other value is
                        ' converted to a string.
                        cboDropDownList.Items.Clear()
                        cboDropDownList.Items.Add("")

                        For Each ObjDataRow In Me.QuadrantObject.ObjectData.Rows
                            If Not IsDBNull(ObjDataRow(0)) Then
                                cboDropDownList.Items.Add(CType(ObjDataRow(0), String))
                            End If
                        Next
                    End If
                End If
                ' Reselects an earlier default if it is still among the new items. Otherwise the
                ' blank first item is selected and stored, so m_DropDownListDefaultValue never
                ' stays Nothing.
                SetDefaultDropDownListValue()
                m_DropDownListDefaultValue = cboDropDownList.Text
                If m_DropDownListDefaultValue Is Nothing Then m_DropDownListDefaultValue = ""
                If m_DropDownListDefaultValue.Trim = "" Then
                    If cboDropDownList.Items.Count > 0 Then
                        cboDropDownList.SelectedIndex = 0
                        m_DropDownListDefaultValue = cboDropDownList.Items(0)
                    End If
                End If
                lblDropDownList.Visible = True
                cboDropDownList.Visible = True
                System.Windows.Forms.Application.DoEvents()
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Returns the number of rows the export wrote, or 0 when any step fails. The order matters. An
    ''' id is obtained first because the path lookup and the save both key on it. The document is
    ''' serialized only after SyncronizeObjects. The data paths are updated from the export reply
    ''' before InitializeData loads that file into QuadrantObject.
    ''' </summary>
    Private Function SaveQueryAndGenerate(ByVal ToServerPath As String, ByVal Timeout As Integer) As Integer
        Dim WebService As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim Msg As String = ""
        Dim CompressData As String = ""
        Dim Compression As NorteVo.SolreVio = Nothing
        Dim RetXMLString As String = ""
        Dim UnPackedString As String
        Dim SuppressServerMessage As Boolean = False
        Dim NEWLINE As String = vbCrLf
        Dim result As Integer = 0
        Dim ds As DataSet = Nothing
        Dim XSDInfo As String = ""
        Dim DataInfo As String = ""
        Dim RetDoc As QueryDocumentManager = Nothing
        Dim RetXMLData As String = ""
        Dim TempServerPath As String = ""

        Try
            ' The DoEvents calls let the status label repaint before the long, blocking service
            ' calls.
            Me.Cursor = Cursors.WaitCursor
            lblQueryBuildStatus.Visible = True
            lblQueryBuildStatus.Text = "Saving Query..."
            Windows.Forms.Application.DoEvents()
            TempServerPath = ToServerPath

            'Create the Web Service
            WebService = New NorteVo.LanreVex.LanreVexWebServices
            WebService.Url = m_WebServiceURL
            WebService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            'If the id = -1, we need to get a unique id for saving this query
            If qb.Document.Id = -1 Then
                ' An id of -1 marks a query the server does not know yet, such as one reset by
                ' CreateQueryBuilderForCopiedQuery. On failure, Return Nothing gives 0 in this
                ' Integer function.
                Dim UIDParser As New NorteVo.Parsers.GetUniqueId(WebService.GetUniqueId(NorteVo.Globals.GenCert("GetUniqueId")), m_AppSeparator)
                If UIDParser.ReturnType = NorteVo.Parsers.ReturnTypes.Success Then
                    qb.Document.Id = UIDParser.UID
                Else
                    Msg = "Unable to obtain a unique id from the server" & NEWLINE
                    Msg = Msg & "Error: " & UIDParser.ErrorMessage & NEWLINE & NEWLINE
                    Msg = Msg & "Query not saved!"
                    NorteVo.Globals.bsMessageBox(Msg, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                    Return Nothing
                End If
            End If

            If TempServerPath Is Nothing Then TempServerPath = ""
            ' With no path chosen, the server's own path for this id is used, so a save can go
            ' ahead without the save dialog.
            If TempServerPath = "" Then 'Get the save path from the server
                RetXMLString = WebService.GetQueryPath(qb.Document.Id, NorteVo.Globals.GenCert("GetQueryPath"))
                Dim PathParser As New NorteVo.Parsers.GetQueryPath(RetXMLString, m_AppSeparator)
                If PathParser.ReturnType = NorteVo.Parsers.ReturnTypes.Success Then
                    TempServerPath = PathParser.QueryPath
                Else
                    NorteVo.Globals.bsMessageBox(PathParser.ErrorMessage, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                    Exit Function
                End If
            End If

            qb.SyncronizeObjects()
            CompressData = qb.Document.SerializeToXMLText

            'Compress the string
            If m_UseCompression Then
                ' The same flag goes to SaveQuery along with the text, so the request and the
                ' payload describe the same encoding.
                Compression = New NorteVo.SolreVio(NorteVo.SolreVio.CompressionTypes.GZIP)
                RetXMLString = Compression.CompressString(CompressData)
                CompressData = RetXMLString
            End If

            Dim StopWatch As New Stopwatch
            StopWatch.Start()
            RetXMLString = WebService.SaveQuery(qb.Document.Id, _
                    qb.Document.SourceId, _
                    qb.Document.SourceType.ToString, _
                    TempServerPath, _
                    CompressData, _
                    m_UseCompression, _
                    qb.Document.QueryName, _
                    qb.Document.Description, _
                    0, _
                    Now.ToShortDateString(), _
                    NorteVo.Globals.GenCert("SaveQuery"))
            StopWatch.Stop()
            Dim Parser As New NorteVo.Parsers.SaveQuery(RetXMLString, m_AppSeparator)
            If Parser.ReturnType = NorteVo.Parsers.ReturnTypes.Failure Then
                NorteVo.Globals.bsMessageBox(Parser.ErrorMessage, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Return 0
            End If

            'Now export the object to a the performance books directory
            lblQueryBuildStatus.Text = "Building Data... please be patient."
            Windows.Forms.Application.DoEvents()

            'Set the timeout and if less than 2 minutes then reset it to 2 min
            If Timeout < 120 Then Timeout = 120

            ' The timeout has just been raised to at least 120 seconds (60 becomes 120, 300 stays
            ' 300) and is sent to the server for the export.
            RetXMLData = WebService.ExportQueryToPerformanceBooksXML(qb.Document.Id, Timeout, NorteVo.Globals.GenCert("ExportQueryToPerformanceBooksXML"))
            Me.Cursor = Cursors.Default
            Dim pr2 As New NorteVo.Parsers.ExportQueryToPerformanceBooksXML(RetXMLData, m_AppSeparator)
            If pr2.ReturnType = NorteVo.Parsers.ReturnTypes.Success Then
                'Create a path 
                m_PerformanceBookDataPhysical = pr2.XMLDataFile
                m_PerformanceBookDataXSD = pr2.XMLDataFile.ToUpper.Replace(".XML", ".XSD")
                m_PerformanceBookDataURL = GetPerformanceBookDataURLPath(m_PerformanceBookDataPhysical)

                result = pr2.RowsAffected
                lblQueryBuildStatus.Text = "Reading Data....  Rows: " & result.ToString
                Application.DoEvents()
                ' Points the quadrant at this query id and starts its asynchronous load of the
                ' freshly exported data.
                InitializeData()
                lblQueryBuildStatus.Text = "Written: " & result.ToString
                lblDataObjectRows.Text = "Current # of rows: " & result.ToString
                System.Windows.Forms.Application.DoEvents()
            Else
                Throw New Exception(pr2.ErrorMessage)
            End If
            ' Role creation comes second; any failure here is ignored, so a successful export
            ' still returns its row count.
            Try
                qb.CreateAdminRoleIfNotExists()
                Windows.Forms.Application.DoEvents()
            Catch ex As Exception
                'Just ignore if something happens
            End Try

            Return result
        Catch ex As Exception
            ' Any failure is shown here. The function then returns result, which is still 0 unless
            ' the export had already succeeded.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Turns a physical file under m_PerformanceBookHome into a relative URL. It replaces that
    ''' home, plus a backslash, with ../ and then turns the remaining backslashes into slashes. With
    ''' home D:\pb, the file D:\pb\DataSets\Q 1.xml becomes ../DataSets/Q 1.xml. A path outside the
    ''' home keeps its drive part, with only the slashes changed.
    ''' </summary>
    Public Function GetPerformanceBookDataURLPath(ByVal PhysicalFilePath As String) As String
        Dim PB As String = ""
        Dim URLPath As String = ""
        PB = m_PerformanceBookHome
        If PB.Chars(PB.Length - 1) <> "\" Then PB &= "\"
        URLPath = PhysicalFilePath.Replace(PB, "../")
        URLPath = URLPath.Replace("\", "/")
        Return URLPath
    End Function

    ''' <summary>
    ''' Downloads a saved query and uses its source id to find and load the world it was built on.
    ''' It then creates a WorldQueryBuilder for that world and loads the same query text into it.
    ''' There is no Catch, so errors reach CreateQueryBuilderForExistingQuery or
    ''' CreateQueryBuilderForCopiedQuery, which show them and keep the wizard on its page.
    ''' </summary>
    Private Sub OpenQueryDocumentFromServer(ByVal ServerPath As String)
        Dim WebService As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim Compression As NorteVo.SolreVio = Nothing
        Dim RetXMLData As String = ""
        Dim RetDocActions As QueryDesigner.Documents.QueryDocumentManager
        Dim UnPackedDocString As String
        Dim Response As String
        Dim StopWatch As Stopwatch
        Dim LoadState As String
        Dim RetString As String
        Try
            Me.Cursor = Cursors.WaitCursor
            WebService = New NorteVo.LanreVex.LanreVexWebServices
            WebService.Url = m_WebServiceURL
            WebService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            StopWatch = New Stopwatch
            StopWatch.Start()
            Response = WebService.GetQuery(ServerPath, m_UseCompression, NorteVo.Globals.GenCert("GetQuery"))
            StopWatch.Stop()
            Dim DOParser As New NorteVo.Parsers.GetQuery(Response, m_AppSeparator)

            If DOParser.ReturnType = NorteVo.Parsers.ReturnTypes.Success Then
                If m_UseCompression Then
                    Compression = New NorteVo.SolreVio(NorteVo.SolreVio.CompressionTypes.GZIP)
                    RetXMLData = Compression.DecompressString(DOParser.QueryXML)
                    UnPackedDocString = RetXMLData
                Else
                    UnPackedDocString = DOParser.QueryXML
                End If

                'Re-create the report from the report text in xml 
                RetDocActions = New QueryDesigner.Documents.QueryDocumentManager
                ' This deserialization only serves to read SourceId; the builder later loads the
                ' original text on its own.
                RetDocActions.DeserializeFromText(UnPackedDocString)

                Response = WebService.GetWorldPath(RetDocActions.Document.SourceId, NorteVo.Globals.GenCert("GetWorldPath"))
                Dim WorldParser As New NorteVo.Parsers.GetWorldPath(Response, m_AppSeparator)
                If WorldParser.ReturnType = NorteVo.Parsers.ReturnTypes.Success Then
                    RetString = WorldParser.WorldPath
                Else
                    Throw New Exception(WorldParser.ErrorMessage)
                End If

                RetDocActions = Nothing
                m_CurrentWorldPath = RetString
                ' The query's world must load first because the builder is created from
                ' m_CurrentWorldPath. InitCurrentWorld throws on failure, which skips creating the
                ' builder and passes the error on to the caller.
                Call InitCurrentWorld(RetString)

                ' Each call adds another builder to wpBuildQuery, and BringToFront places the
                ' newest above any added earlier.
                qb = New WorldQueryBuilder(m_CurrentWorldPath, QueryDocument.SourceLocale.WebService, Nothing)
                qb.HideSortingTab = False
                qb.WorldTreeWidth = CType(Me.Size.Width * 0.45, Integer)
                qb.WebServiceDescriptor = m_WebServiceURL
                qb.AppSeparator = m_AppSeparator
                qb.UseCompression = m_UseCompression
                qb.Dock = DockStyle.Fill
                qb.LoadDocument(UnPackedDocString)
                wpBuildQuery.Controls.Add(qb)
                qb.BringToFront()

                Exit Sub
            End If
            'Else
            Throw New Exception(DOParser.ErrorMessage)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies the builder's id into the quadrant and starts QuadrantObject.LoadAsync. Errors raised
    ''' while starting the load are shown here instead of being thrown to the caller.
    ''' </summary>
    Public Sub InitializeData()

        Try
            Me.QuadrantObject.Quadrant.QueryId = qb.Document.Id
            Me.QuadrantObject.LoadAsync()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    Private Sub cboDropDownList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDropDownList.SelectedIndexChanged
        'Handles altering the selected and storing it in the M_DefaultValue variable.
        m_DropDownListDefaultValue = cboDropDownList.Text
    End Sub
    ''' <summary>
    ''' Stores the picked query's full path in the label's Tag, which the CreateQueryBuilderFor
    ''' methods and the Run button read. The builder is renamed only if one already exists.
    ''' </summary>
    Private Sub btnSelectQueryFirstPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectQueryFirstPage.Click
        Dim fd As NorteVo.BlueSkyOpenSaveForm
        Dim FullPath As String = ""
        fd = New NorteVo.BlueSkyOpenSaveForm(NorteVo.BlueSkyOpenSaveForm.DialogTypes.DOUBLEOPEN, m_WebServiceURL)
        fd.CurrentUserId = m_DesignerUserId
        fd.SelectedArea = NorteVo.BlueSkyOpenSaveForm.ServerAreas.Queries
        fd.ShowDialog()
        If fd.Status Then
            FullPath = fd.FullPath
            lblQuerySelectedFirstPage.Tag = FullPath
            FullPath = fd.RelativePathWithFileName
            lblQuerySelectedFirstPage.Text = FullPath

            '==========================================================
            'Update the builder name
            If Not qb Is Nothing Then qb.Name = fd.FileNameNoExtension
            '==========================================================
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Option 0 shows the world panel; options 1 and 2 show the query panel and differ only in the
    ''' prompt text.
    ''' </summary>
    Private Sub rdoNewOrExistingQuery_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNewOrExistingQuery.SelectedIndexChanged
        Select Case rdoNewOrExistingQuery.SelectedIndex
            Case 0  'Build a new query
                pnlSelectWorld.Visible = True
                pnlSelectQuery.Visible = False
                Windows.Forms.Application.DoEvents()

            Case 1  'Copy from an existing query
                pnlSelectWorld.Visible = False
                pnlSelectQuery.Visible = True
                lblSelectQuery.Text = "Select the Query to copy: "
                Windows.Forms.Application.DoEvents()

            Case 2  'Use an existing query
                pnlSelectWorld.Visible = False
                pnlSelectQuery.Visible = True
                lblSelectQuery.Text = "Select the Query: "
                Windows.Forms.Application.DoEvents()

        End Select
    End Sub
    ''' <summary>
    ''' Selects the stored default in cboDropDownList when it is present. A non-blank default that
    ''' is not in the list leaves the selection unchanged, and a blank default picks item 0 if the
    ''' list has any items. For example, items "", East and West with default West select index 2.
    ''' </summary>
    Public Sub SetDefaultDropDownListValue()
        Dim index As Integer
        index = 0
        If m_DropDownListDefaultValue Is Nothing Then m_DropDownListDefaultValue = ""
        If m_DropDownListDefaultValue.Trim <> "" Then
            index = cboDropDownList.Items.IndexOf(m_DropDownListDefaultValue)
            If index >= 0 Then
                cboDropDownList.SelectedIndex = index
            End If
        Else
            If cboDropDownList.Items.Count > 0 Then
                cboDropDownList.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each option builds qb in its own way, and a failure returns False.
    ''' </summary>
    Private Sub wpSelectWorldorQuery_CloseFromNext(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles wpSelectWorldorQuery.CloseFromNext
        'Depending on the radio button selected, we will call a different method which will create the QueryBuilder and assign to qb
        Dim Status As Boolean = False
        Select Case rdoNewOrExistingQuery.SelectedIndex
            Case 0  'Build a new query
                Status = CreateQueryBuilderForNewQuery()
            Case 1  'Copy from an existing query
                Status = CreateQueryBuilderForCopiedQuery()
            Case 2  'Use an existing query
                Status = CreateQueryBuilderForExistingQuery()
        End Select

        'If anything fails, do not move to the next page
        If Not Status Then
            ' Pointing e.Page back at this page keeps the wizard here, so later pages never run
            ' without a builder.
            e.Page = wpSelectWorldorQuery
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The save panel only appears for new or copied queries, because option 2 saves to the query
    ''' already picked.
    ''' </summary>
    Private Sub wpBuildQuery_CloseFromNext(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles wpBuildQuery.CloseFromNext
        'This will create the drop down list in a 2 step process
        'First, click the button to export
        'Second, click next to choose a field and value for the drop down
        Select Case rdoNewOrExistingQuery.SelectedIndex
            Case 0, 1
                pnlSaveQuery.Visible = True
            Case 2
                pnlSaveQuery.Visible = False
        End Select

        ' Non-drop-down wizards only refresh the row-count label here; the data is produced by the
        ' Run button.
        If m_WizardType <> WizardTypes.DropDown Then
            If Not Me.QuadrantObject.ObjectData Is Nothing Then
                lblDataObjectRows.Text = "Current # of rows: " & Me.QuadrantObject.ObjectData.Rows.Count.ToString
            End If
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                ' For a DropDown wizard using option 1 or 2, the query runs here automatically.
                ' Option 0 relies on the user pressing the Run button.
                If rdoNewOrExistingQuery.SelectedIndex > 0 Then
                    btnRunQueryAndGenerate_Click(sender, Nothing)
                    SetDefaultDropDownListValue()
                End If
                Exit Sub    'Do not need to build the quadrant object!
            Catch ex As Exception
                Me.Cursor = Cursors.Default
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Keeps the wizard on the save page until QuadrantObject.ObjectData holds at least one row, so
    ''' later pages can rely on the data being present.
    ''' </summary>
    Private Sub wpSaveQuery_CloseFromNext(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles wpSaveQuery.CloseFromNext
        'If chart or bar, we let the data grid load that data and build the chart and Select the (check boxes) 
        If Me.QuadrantObject.ObjectData Is Nothing Then
            Dim str As String = "No data.  Please make sure your query is correct, and click the Run the query and Generate the output file button"
            NorteVo.Globals.bsMessageBox(str, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
            e.Page = wpSaveQuery
            Exit Sub
        End If
        If Me.QuadrantObject.ObjectData.Rows.Count = 0 Then
            Dim str As String = "No data.  Please make sure your query is correct, and click the Run the query and Generate the output file button"
            NorteVo.Globals.bsMessageBox(str, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
            e.Page = wpSaveQuery
            Exit Sub
        End If

        ' Chart types go to the chart page with the field list filled, and DropDown jumps straight
        ' to the finish page. Text and Grid leave e.Page alone, so the wizard follows its default
        ' next page.
        Select Case m_WizardType
            Case WizardTypes.Pie, WizardTypes.Line, WizardTypes.Bar, WizardTypes.LineBar
                FillFieldsList()
                e.Page = wpChartConfig

            Case WizardTypes.Text

            Case WizardTypes.Grid

            Case WizardTypes.DropDown
                e.Page = wpFinish

        End Select
        ' Applies the current chart-type selection to QuadrantObject again so the next page
        ' matches it; the handler ignores both arguments.
        lstChartTypes_SelectedIndexChanged(Nothing, Nothing)
    End Sub
    Private Sub wpShowDropDown_CloseFromBack(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs)
        e.Page = wpSaveQuery
    End Sub
    ''' <summary>
    ''' Mirrors the forward routing: a DropDown wizard skipped the chart page, so Back returns to
    ''' the save page.
    ''' </summary>
    Private Sub wpFinish_CloseFromBack(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles wpFinish.CloseFromBack
        If m_WizardType = WizardTypes.DropDown Then
            e.Page = wpSaveQuery
        Else
            e.Page = wpChartConfig
        End If
    End Sub
    ''' <summary>
    ''' For every type except DropDown, writes the wizard's choices into QuadrantObject.Quadrant:
    ''' the query id, data URL, default view, a freshly built title, chart settings for the wizard
    ''' type, one grid column per data column and the learn-more text. For DropDown nothing is built
    ''' and only m_Status is set.
    ''' </summary>
    Private Sub wpFinish_CloseFromNext(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles wpFinish.CloseFromNext
        'This will set all the member variables which are accessible to the container that called this so that it can build a loadcommand
        Dim DescriptionText As String = ""
        Dim dtc As PBLib.ELDENIA.PerformanceBooks.Reports.dataColumn
        Dim column As DataColumn
        Dim cr As String = Chr(13) & Chr(10)
        Dim lf As String = Chr(10)

        If m_WizardType <> WizardTypes.DropDown Then
            Try
                If Me.QuadrantObject.Quadrant Is Nothing Then
                    Me.QuadrantObject.Quadrant = New PBLib.ELDENIA.PerformanceBooks.Reports.quadrant
                End If
                Me.QuadrantObject.btnConfigureEvents.Visible = True

                '==========================================================================================================================================
                'Since this will never be waiting for data, we can set this to blank
                '==========================================================================================================================================
                If Me.QuadrantObject.Quadrant.cubeURL Is Nothing Then Me.QuadrantObject.Quadrant.cubeURL = ""
                '==========================================================================================================================================

                'The Query Id does not change on edits
                Me.QuadrantObject.Quadrant.QueryId = qb.Document.Id

                'If the world, hence the query, changes with each edit of the quadrant, the URL will also change
                If m_PerformanceBookDataURL Is Nothing Then m_PerformanceBookDataURL = ""
                ' An empty URL is stored as "" without the provider prefix.
                If m_PerformanceBookDataURL.Trim <> "" Then
                    Me.QuadrantObject.Quadrant.url = Me.m_WebProviderBase & m_PerformanceBookDataURL
                Else
                    Me.QuadrantObject.Quadrant.url = m_PerformanceBookDataURL
                End If

                '==========================================================================================================================================
                '04/13/2010; Added default view selection
                '==========================================================================================================================================
                Select Case rdoDefaultViewType.SelectedIndex
                    ' This index-to-text mapping has to stay in step with the reverse mapping in
                    ' LoadFrom.
                    Case 0
                        Me.QuadrantObject.Quadrant.[Default] = "chart"
                        Me.QuadrantObject.View = QuadrantObject.ViewTypes.Chart
                    Case 1
                        Me.QuadrantObject.Quadrant.[Default] = "dataGrid"
                        Me.QuadrantObject.View = QuadrantObject.ViewTypes.DataGrid
                    Case 2
                        Me.QuadrantObject.Quadrant.[Default] = "learnMore"
                        Me.QuadrantObject.View = QuadrantObject.ViewTypes.LearnMore
                End Select
                '==========================================================================================================================================

                'The title will autopopulate 
                Me.QuadrantObject.Quadrant.title = New PBLib.ELDENIA.PerformanceBooks.Reports.quadranttitle

                ' A new title object has just replaced the old one, so every title field is
                ' rebuilt here, and anything not set below is dropped.
                If Me.QuadrantObject.DropDownListDataURL Is Nothing Then Me.QuadrantObject.DropDownListDataURL = ""
                If Me.QuadrantObject.DropDownListDataURL.Trim <> "" Then
                    Me.QuadrantObject.Quadrant.title.url = Me.m_WebProviderBase & Me.QuadrantObject.DropDownListDataURL
                Else
                    Me.QuadrantObject.Quadrant.title.url = Me.QuadrantObject.DropDownListDataURL
                End If

                ' The list field and query id come from QuadrantObject, while BuildTitle builds
                ' the label from the wizard's own m_DropDownListFieldName.
                Me.QuadrantObject.Quadrant.title.list = Me.QuadrantObject.DropDownListFieldName
                Me.QuadrantObject.Quadrant.title.QueryId = Me.QuadrantObject.DropDownListQueryId.ToString
                Me.QuadrantObject.Quadrant.title.defaultsCollection = Nothing
                Me.BuildTitle()

                ' The chart and series are created when missing. Text and Grid wizards match no
                ' case below, so their existing chart settings are kept.
                If Me.QuadrantObject.Quadrant.chart Is Nothing Then Me.QuadrantObject.Quadrant.chart = New PBLib.ELDENIA.PerformanceBooks.Reports.chart
                If Me.QuadrantObject.Quadrant.chart.series Is Nothing Then Me.QuadrantObject.Quadrant.chart.series = New PBLib.ELDENIA.PerformanceBooks.Reports.series
                Select Case m_WizardType
                    Case WizardTypes.Pie
                        Me.QuadrantObject.Quadrant.chart.chartType = "pie"
                        Me.QuadrantObject.Quadrant.chart.multiplesBy = Nothing
                        Me.QuadrantObject.Quadrant.chart.series.xAxis = txtXAxis.Text
                        Me.QuadrantObject.Quadrant.chart.series.yAxis = txtYAxis.Text
                        Me.QuadrantObject.Quadrant.overlay = Nothing

                    Case WizardTypes.Bar
                        Me.QuadrantObject.Quadrant.chart.chartType = "bar"
                        Me.QuadrantObject.Quadrant.chart.series.xAxis = txtXAxis.Text
                        Me.QuadrantObject.Quadrant.chart.series.yAxis = txtYAxis.Text
                        If txtGroupBy.Text.Trim <> "" Then
                            Me.QuadrantObject.Quadrant.chart.multiplesBy = txtGroupBy.Text
                        Else
                            Me.QuadrantObject.Quadrant.chart.multiplesBy = Nothing
                        End If
                        Me.QuadrantObject.Quadrant.overlay = Nothing

                    Case WizardTypes.Line
                        Me.QuadrantObject.Quadrant.chart.chartType = "line"
                        Me.QuadrantObject.Quadrant.chart.series.xAxis = txtXAxis.Text
                        Me.QuadrantObject.Quadrant.chart.series.yAxis = txtYAxis.Text
                        If txtGroupBy.Text.Trim <> "" Then
                            Me.QuadrantObject.Quadrant.chart.multiplesBy = txtGroupBy.Text
                        Else
                            Me.QuadrantObject.Quadrant.chart.multiplesBy = Nothing
                        End If
                        Me.QuadrantObject.Quadrant.overlay = Nothing

                    Case WizardTypes.LineBar
                        ' LineBar is stored as a bar chart. When an overlay field is given, it
                        ' also gets a line overlay that shares the bar's x-axis field; without
                        ' one, the overlay stays Nothing.
                        Me.QuadrantObject.Quadrant.chart.chartType = "bar"
                        Me.QuadrantObject.Quadrant.chart.series.xAxis = txtXAxis.Text
                        Me.QuadrantObject.Quadrant.chart.series.yAxis = txtYAxis.Text
                        Me.QuadrantObject.Quadrant.chart.multiplesBy = Nothing
                        Me.QuadrantObject.Quadrant.overlay = Nothing
                        If txtYAxisOverlay.Text.Trim <> "" Then
                            Me.QuadrantObject.Quadrant.overlay = New PBLib.ELDENIA.PerformanceBooks.Reports.overlay
                            Me.QuadrantObject.Quadrant.overlay.chartType = "line"
                            Me.QuadrantObject.Quadrant.overlay.displayOrder = "front"
                            Me.QuadrantObject.Quadrant.overlay.displayOrder = "4"
                            Me.QuadrantObject.Quadrant.overlay.series = New PBLib.ELDENIA.PerformanceBooks.Reports.overlayseries
                            Me.QuadrantObject.Quadrant.overlay.series.xAxis = txtXAxis.Text
                            Me.QuadrantObject.Quadrant.overlay.series.yAxis = txtYAxisOverlay.Text
                        End If
                End Select

                'If it is a data grid, we just read in the few columns in the data table
                Me.QuadrantObject.Quadrant.dataGrid = New PBLib.ELDENIA.PerformanceBooks.Reports.dataGrid
                ' The grid spec is rebuilt from ObjectData's columns in their order, using
                ' ColumnName as the field and Caption as the title. ObjectData was checked on the
                ' save page before the wizard could reach here.
                For Each column In Me.QuadrantObject.ObjectData.Columns
                    'Add a column to the data grid specs
                    dtc = New PBLib.ELDENIA.PerformanceBooks.Reports.dataColumn
                    dtc.fieldName = column.ColumnName
                    dtc.title = column.Caption
                    Me.QuadrantObject.Quadrant.dataGrid.Add(dtc)
                Next

                'This is the text box on the initial default screens
                'The text box in the design has multiline = true, so CR + LF and LF are
                'replaced with "<br>" in the learnMore section of the quadrant object
                DescriptionText = Me.QuadrantObject.TextBox.Text.Replace(cr, "<br>")
                ' CR+LF is replaced before lone LF, so each line break becomes a single <br> with
                ' no stray CR left over; for example, "a" CR LF "b" gives a<br>b.
                DescriptionText = DescriptionText.Replace(lf, "<br>")
                Me.QuadrantObject.Quadrant.learnMore = DescriptionText


                'Add to data group - used for future metrics 
                Try
                    ' Group registration is best effort: any error is swallowed and does not
                    ' cancel the finish.
                    Dim WS As New NorteVo.LanreVex.LanreVexWebServices
                    WS.Url = m_WebServiceURL
                    WS.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
                    'Add the primary query
                    DescriptionText = ""
                    ' The main query id is only registered when it is non-blank and numeric.
                    DescriptionText = Me.QuadrantObject.Quadrant.QueryId
                    If DescriptionText Is Nothing Then DescriptionText = ""
                    If DescriptionText.Trim <> "" Then
                        If IsNumeric(DescriptionText) Then
                            WS.AddQueryToGroup(CType(DescriptionText, Integer), "DEFAULT", NorteVo.Globals.GenCert("AddQueryToGroup"))
                        End If
                    End If

                    'Add the Dropdown Query
                    DescriptionText = ""
                    DescriptionText = Me.QuadrantObject.Quadrant.title.QueryId
                    If DescriptionText Is Nothing Then DescriptionText = ""
                    ' "0" means no drop-down query is set, so it is skipped like a blank id.
                    If DescriptionText = "0" Then DescriptionText = ""
                    If DescriptionText.Trim <> "" Then
                        If IsNumeric(DescriptionText) Then
                            WS.AddQueryToGroup(CType(DescriptionText, Integer), "DEFAULT", NorteVo.Globals.GenCert("AddQueryToGroup"))
                        End If
                    End If

                Catch ex As Exception
                End Try

            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                ' Cancelling keeps the wizard on the finish page, and the Exit skips m_Status, so
                ' the owner sees Status as False.
                e.Cancel = True
                Exit Sub
            End Try

        End If  'Complete all of the building for the drop down list

        'Very important
        'This will tell the containing container that it may get the information from this wizard
        m_Status = True
    End Sub
    ''' <summary>
    ''' Needs both a loaded world and its path from btnSelectWorld_Click. It creates the builder for
    ''' that world and docks it on wpBuildQuery, with the world tree at 45% of the form width (an
    ''' 800-pixel form gives 360). Returns True only when all of that succeeds.
    ''' </summary>
    Public Function CreateQueryBuilderForNewQuery() As Boolean
        Dim Status As Boolean = False
        Try
            If m_CurrentWorld Is Nothing Then
                NorteVo.Globals.bsMessageBox("Please select a World", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Return False
            End If
            If m_CurrentWorldPath Is Nothing Then m_CurrentWorldPath = ""
            If m_CurrentWorldPath.Trim = "" Then
                NorteVo.Globals.bsMessageBox("Please select a World", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Return False
            End If

            qb = New WorldQueryBuilder(m_CurrentWorldPath, QueryDocument.SourceLocale.WebService, Nothing)

            qb.HideSortingTab = False
            qb.WorldTreeWidth = CType(Me.Size.Width * 0.45, Integer)
            qb.WebServiceDescriptor = m_WebServiceURL
            qb.AppSeparator = m_AppSeparator
            qb.UseCompression = m_UseCompression
            qb.Dock = DockStyle.Fill
            wpBuildQuery.Controls.Add(qb)
            qb.BringToFront()
            Status = True
        Catch ex As Exception
            Status = False
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
        Return Status
    End Function
    ''' <summary>
    ''' Opens the picked query with its id unchanged, so SaveQueryAndGenerate later saves it under
    ''' that same id.
    ''' </summary>
    Public Function CreateQueryBuilderForExistingQuery() As Boolean
        Dim Status As Boolean = False
        Dim ReportFullPath As String
        Try
            'Verify that we have selected a report
            If lblQuerySelectedFirstPage.Tag Is Nothing Then
                NorteVo.Globals.bsMessageBox("Please select a Query", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Return False
            End If
            If lblQuerySelectedFirstPage.Tag.Trim = "" Then
                NorteVo.Globals.bsMessageBox("Please select a Query", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Return False
            End If

            ReportFullPath = lblQuerySelectedFirstPage.Tag
            OpenQueryDocumentFromServer(ReportFullPath)
            Status = True
        Catch ex As Exception
            Status = False
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
        Return Status
    End Function
    ''' <summary>
    ''' Opens the picked query and then resets the id to -1, so SaveQueryAndGenerate requests a new
    ''' unique id for the copy. The name stays Untitled until btnSaveQuery_Click renames it.
    ''' </summary>
    Public Function CreateQueryBuilderForCopiedQuery() As Boolean
        Dim Status As Boolean = False
        Dim ReportFullPath As String
        Try
            'Verify that we have selected a report
            If lblQuerySelectedFirstPage.Tag Is Nothing Then
                NorteVo.Globals.bsMessageBox("Please select a Query to copy", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Return False
            End If
            If lblQuerySelectedFirstPage.Tag.Trim = "" Then
                NorteVo.Globals.bsMessageBox("Please select a Query to copy", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Return False
            End If

            ReportFullPath = lblQuerySelectedFirstPage.Tag
            OpenQueryDocumentFromServer(ReportFullPath)
            'Change the id for this copied report
            qb.Document.Id = -1
            qb.Name = "Untitled"
            Status = True
        Catch ex As Exception
            Status = False
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
        Return Status
    End Function
    ''' <summary>
    ''' Lists the column names of the current result; the user drags them from here onto the axis
    ''' boxes.
    ''' </summary>
    Private Sub FillFieldsList()
        Dim col As System.Data.DataColumn
        If Not Me.QuadrantObject.ObjectData Is Nothing Then
            lstFields.Items.Clear()
            For Each col In Me.QuadrantObject.ObjectData.Columns
                lstFields.Items.Add(col.ColumnName)
            Next
        End If
    End Sub
    ''' <summary>
    ''' All four field boxes follow one pattern: pressing Enter or leaving the box redraws, and a
    ''' drop replaces the text with the dragged column name and redraws.
    ''' </summary>
    Private Sub txtXAxis_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtXAxis.KeyUp
        Select Case e.KeyData
            Case Keys.Enter
                RedrawChart()
        End Select
    End Sub
    Private Sub txtXAxis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtXAxis.LostFocus
        RedrawChart()
    End Sub
    Private Sub txtXAxis_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtXAxis.DragDrop
        Dim dString As String
        dString = e.Data.GetData(GetType(System.String))
        txtXAxis.Text = dString
        RedrawChart()
    End Sub
    ''' <summary>
    ''' Accepts a drag only when its first format is System.String, which is what
    ''' lstFields_MouseDown sends. Otherwise the effect stays None and the drop is refused.
    ''' </summary>
    Private Sub txtXAxis_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtXAxis.DragEnter
        Dim formats() As String
        formats = e.Data.GetFormats(True)
        If formats(0) = "System.String" Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    Private Sub txtYAxis_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtYAxis.KeyUp
        Select Case e.KeyData
            Case Keys.Enter
                RedrawChart()
        End Select
    End Sub
    Private Sub txtYAxis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtYAxis.LostFocus
        RedrawChart()
    End Sub
    Private Sub txtYAxis_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtYAxis.DragDrop
        Dim dString As String
        dString = e.Data.GetData(GetType(System.String))
        txtYAxis.Text = dString
        RedrawChart()
    End Sub
    Private Sub txtYAxis_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtYAxis.DragEnter
        Dim formats() As String
        formats = e.Data.GetFormats(True)
        If formats(0) = "System.String" Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    Private Sub txtGroupBy_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGroupBy.KeyUp
        Select Case e.KeyData
            Case Keys.Enter
                RedrawChart()
        End Select
    End Sub
    Private Sub txtGroupBy_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGroupBy.LostFocus
        RedrawChart()
    End Sub
    Private Sub txtGroupBy_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtGroupBy.DragDrop
        Dim dString As String
        dString = e.Data.GetData(GetType(System.String))
        txtGroupBy.Text = dString
        RedrawChart()
    End Sub
    Private Sub txtGroupBy_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtGroupBy.DragEnter
        Dim formats() As String
        formats = e.Data.GetFormats(True)
        If formats(0) = "System.String" Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    Private Sub txtYAxisOverlay_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtYAxisOverlay.KeyUp
        Select Case e.KeyData
            Case Keys.Enter
                RedrawChart()
        End Select
    End Sub
    Private Sub txtYAxisOverlay_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtYAxisOverlay.LostFocus
        RedrawChart()
    End Sub
    Private Sub txtYAxisOverlay_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtYAxisOverlay.DragDrop
        Dim dString As String
        dString = e.Data.GetData(GetType(System.String))
        txtYAxisOverlay.Text = dString
        RedrawChart()
    End Sub
    Private Sub txtYAxisOverlay_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtYAxisOverlay.DragEnter
        Dim formats() As String
        formats = e.Data.GetFormats(True)
        If formats(0) = "System.String" Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    ''' <summary>
    ''' Starts a drag that carries the selected field name. With nothing selected, SelectedIndex is
    ''' -1, the indexing throws, and the catch ends the handler without a drag.
    ''' </summary>
    Private Sub lstFields_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFields.MouseDown
        Dim copyString As String
        Try
            copyString = CType(sender, ListBox).Items(CType(sender, ListBox).SelectedIndex)
            sender.DoDragDrop(copyString, DragDropEffects.Copy Or DragDropEffects.Move)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shows only the controls each chart type uses: group-by for bar and line, and the overlay box
    ''' and bar/line labels for LineBar. It also selects the matching list index. It runs from the
    ''' Load handler and at the end of lstChartTypes_SelectedIndexChanged, and for the four chart
    ''' types the index set here maps back to the same type, so the two agree.
    ''' </summary>
    Private Sub FormatChartPage()
        Select Case m_WizardType
            Case WizardTypes.Pie
                lstChartTypes.SelectedIndex = 0
                lblGroupBy.Visible = False
                txtGroupBy.Visible = False
                txtYAxisOverlay.Visible = False
                lblBar.Visible = False
                lblLine.Visible = False
            Case WizardTypes.Bar
                lstChartTypes.SelectedIndex = 1
                lblGroupBy.Visible = True
                txtGroupBy.Visible = True
                txtYAxisOverlay.Visible = False
                lblBar.Visible = False
                lblLine.Visible = False
            Case WizardTypes.Line
                lstChartTypes.SelectedIndex = 2
                lblGroupBy.Visible = True
                txtGroupBy.Visible = True
                txtYAxisOverlay.Visible = False
                lblBar.Visible = False
                lblLine.Visible = False
            Case WizardTypes.LineBar
                lstChartTypes.SelectedIndex = 3
                lblGroupBy.Visible = False
                txtGroupBy.Visible = False
                txtYAxisOverlay.Visible = True
                lblBar.Visible = True
                lblLine.Visible = True
            Case WizardTypes.Text
                lstChartTypes.SelectedIndex = 4

            Case WizardTypes.Grid
                lstChartTypes.SelectedIndex = 5
        End Select
    End Sub
    ''' <summary>
    ''' Maps the list index to the quadrant's view. Indexes 0 to 3 also set a chart type, store it
    ''' in m_WizardType and redraw. Indexes 4 and 5 only switch the view to the learn-more text or
    ''' the data grid.
    ''' </summary>
    Private Sub lstChartTypes_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstChartTypes.SelectedIndexChanged

        '======================================================================================
        'Handles changing the selected chart type
        '======================================================================================
        If m_IsLoading Then Exit Sub
        Select Case lstChartTypes.SelectedIndex
            Case 0
                Me.QuadrantObject.View = QuadrantObject.ViewTypes.Chart
                m_WizardType = WizardTypes.Pie
                Me.QuadrantObject.ChartType = QuadrantObject.ChartTypes.Pie
                RedrawChart()
            Case 1
                Me.QuadrantObject.View = QuadrantObject.ViewTypes.Chart
                m_WizardType = WizardTypes.Bar
                Me.QuadrantObject.ChartType = QuadrantObject.ChartTypes.Bar
                RedrawChart()
            Case 2
                Me.QuadrantObject.View = QuadrantObject.ViewTypes.Chart
                m_WizardType = WizardTypes.Line
                Me.QuadrantObject.ChartType = QuadrantObject.ChartTypes.Line
                RedrawChart()
            Case 3
                Me.QuadrantObject.View = QuadrantObject.ViewTypes.Chart
                m_WizardType = WizardTypes.LineBar
                Me.QuadrantObject.ChartType = QuadrantObject.ChartTypes.LineBar
                RedrawChart()
            Case 4
                Me.QuadrantObject.View = QuadrantObject.ViewTypes.LearnMore
            Case 5
                Me.QuadrantObject.View = QuadrantObject.ViewTypes.DataGrid
        End Select
        FormatChartPage()
    End Sub
    ''' <summary>
    ''' Copies the field boxes into QuadrantObject for the current chart type. Fields that type does
    ''' not use are blanked in both the object and the boxes: pie drops group-by and overlay, while
    ''' bar and line drop the overlay. The chart is only redrawn when VerifyFields accepts the
    ''' fields. Text, Grid and DropDown match no case and only turn on the legend.
    ''' </summary>
    Private Sub RedrawChart()
        Me.QuadrantObject.ChartControl.Legend.Visible = True
        Select Case m_WizardType
            Case WizardTypes.Bar
                Me.QuadrantObject.ChartType = QuadrantObject.ChartTypes.Bar
                Me.QuadrantObject.XAxis = txtXAxis.Text
                Me.QuadrantObject.YAxis = txtYAxis.Text
                Me.QuadrantObject.GroupBy = txtGroupBy.Text
                Me.QuadrantObject.YAxisOverlay = ""
                txtYAxisOverlay.Text = ""
                If Me.QuadrantObject.VerifyFields() Then
                    Me.QuadrantObject.RedrawBarOrLine()
                End If
            Case WizardTypes.Line
                Me.QuadrantObject.ChartType = QuadrantObject.ChartTypes.Line
                Me.QuadrantObject.XAxis = txtXAxis.Text
                Me.QuadrantObject.YAxis = txtYAxis.Text
                Me.QuadrantObject.GroupBy = txtGroupBy.Text
                Me.QuadrantObject.YAxisOverlay = ""
                txtYAxisOverlay.Text = ""
                If Me.QuadrantObject.VerifyFields() Then
                    Me.QuadrantObject.RedrawBarOrLine()
                End If
            Case WizardTypes.Pie
                Me.QuadrantObject.ChartType = QuadrantObject.ChartTypes.Pie
                Me.QuadrantObject.XAxis = txtXAxis.Text
                Me.QuadrantObject.YAxis = txtYAxis.Text
                Me.QuadrantObject.GroupBy = ""
                Me.QuadrantObject.YAxisOverlay = ""
                txtGroupBy.Text = ""
                txtYAxisOverlay.Text = ""
                If Me.QuadrantObject.VerifyFields() Then
                    Me.QuadrantObject.RedrawPie()
                End If
            Case WizardTypes.LineBar
                Me.QuadrantObject.ChartType = QuadrantObject.ChartTypes.LineBar
                Me.QuadrantObject.XAxis = txtXAxis.Text
                Me.QuadrantObject.YAxis = txtYAxis.Text
                Me.QuadrantObject.GroupBy = txtGroupBy.Text
                Me.QuadrantObject.YAxisOverlay = txtYAxisOverlay.Text
                If Me.QuadrantObject.VerifyFields() Then
                    Me.QuadrantObject.RedrawLineBar()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Paints the header by hand: a dark-to-light blue vertical gradient over the whole panel, a
    ''' raised border, a white fade over the top half and the caption at 3,2.
    ''' </summary>
    Private Sub pnlDataRowsHeader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlDataRowsHeader.Paint
        '=======================================================================================================================================
        'Not the best way, but it works for this
        '=======================================================================================================================================
        Dim gr As System.Drawing.Graphics
        Dim R2 As Rectangle
        Dim nFont As Font
        Dim Brush2 As Brush
        Dim Brush3 As Brush
        Dim BoldBrush As Brush
        Dim Brush2Start As Double
        Dim text As String

        text = "Data Results"
        Brush2Start = 0
        gr = e.Graphics
        R2 = New System.Drawing.Rectangle(0, 0, pnlDataRowsHeader.Width, pnlDataRowsHeader.Height)
        nFont = New Font(pnlDataRowsHeader.Font, FontStyle.Regular)
        Brush3 = New Drawing2D.LinearGradientBrush(R2, Color.DarkBlue, Color.LightBlue, Drawing2D.LinearGradientMode.Vertical)

        'Darw the background
        gr.FillRectangle(Brush3, R2)
        'Draw the Button border
        ControlPaint.DrawBorder3D(gr, R2, Border3DStyle.RaisedOuter)

        'Draw the white shine
        R2 = New System.Drawing.Rectangle(0, 0, pnlDataRowsHeader.Width - 1, pnlDataRowsHeader.Height / 2)
        Brush2Start = R2.Bottom
        ' Height / 2 is a floating division that is rounded when converted to Integer, so a
        ' 31-pixel panel gives 15.5, which banker's rounding turns into 16.
        Brush2 = New Drawing2D.LinearGradientBrush(R2, Color.FromArgb(255, Color.White), Color.FromArgb(100, Color.White), Drawing2D.LinearGradientMode.Vertical)
        gr.FillRectangle(Brush2, R2)

        'Draw the string
        BoldBrush = New SolidBrush(Color.Black)
        gr.DrawString(text, nFont, BoldBrush, 3, 2)
        ' The font and brushes created here are disposed; e.Graphics belongs to the paint event
        ' and is left alone.
        nFont.Dispose()
        Brush2.Dispose()
        Brush3.Dispose()
        BoldBrush.Dispose()
    End Sub
    ''' <summary>
    ''' Pressing Enter or leaving the box rebuilds the label and refreshes the filter list, so the
    ''' preview shows the new title.
    ''' </summary>
    Private Sub txtTitle_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTitle.KeyUp
        If e.KeyCode = Keys.Enter Then
            BuildTitle()
            Me.QuadrantObject.ChartFilterList.Refresh()
        End If
    End Sub

    Private Sub txtTitle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.LostFocus
        BuildTitle()
        Me.QuadrantObject.ChartFilterList.Refresh()
    End Sub

    ''' <summary>
    ''' For example, title Sales with drop-down field Region and a page filter Year that is one of
    ''' the chart's event consumers gives Sales ({Region}, {Year}). If Year is not a consumer, the
    ''' result is Sales ({Region}). With neither field it is just Sales. LoadFrom cuts this suffix
    ''' off again at " ({".
    ''' </summary>
    Public Sub BuildTitle()
        '=======================================================================================
        'This takes the values entered in the text box and drop downs to compile the 
        'title for the quadrant.  The title is constructed based upon the values in the 
        'drop downs and title box as below:
        '   Title ({DropDownField}, {PageLevelField})
        '=======================================================================================
        Dim v As String = ""
        Dim pcc As PBLib.ELDENIA.PerformanceBooks.Reports.consumerscolumn
        Dim IsValid As Boolean

        Try
            If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""
            If Me.QuadrantObject.PageLevelFilterField Is Nothing Then Me.QuadrantObject.PageLevelFilterField = ""

            'This is the first part between the {}
            If m_DropDownListFieldName.Trim <> "" Then
                v = "{" & m_DropDownListFieldName & "}"
            End If

            If Me.QuadrantObject.PageLevelFilterField.Trim <> "" Then
                'First we need to make sure the field being passed is on the list of consumers for the chart.  
                'If not, do not add it. This would be typical when the page level filter IS the 
                'chart value for this object.
                IsValid = False
                pcc = Nothing
                ' Reading chart.events.consumers requires the chart and its events to exist. If
                ' they don't, the exception is caught below and shown, and the label is not
                ' changed.
                For Each pcc In Me.QuadrantObject.Quadrant.chart.events.consumers
                    If pcc.name = Me.QuadrantObject.PageLevelFilterField Then
                        IsValid = True
                        Exit For
                    End If
                Next

                'If it is in the chart consumers, we need to add it.
                'If not, we should NOT add the column value!
                If IsValid Then

                    If v.Trim <> "" Then
                        v &= ", "
                    End If
                    v &= "{" & Me.QuadrantObject.PageLevelFilterField & "}"
                End If


            End If

            If v.Trim <> "" Then
                v = " (" & v & ")"
            End If
            v = Me.txtTitle.Text & v
            Me.QuadrantObject.Quadrant.title.label = v
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the last load log that QuadrantObject kept, in a ViewText dialog.
    ''' </summary>
    Private Sub llViewLog_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llViewLog.LinkClicked
        Dim f As New ViewText(Me.QuadrantObject.LastLoadLog)
        f.ShowDialog()
    End Sub
End Class
