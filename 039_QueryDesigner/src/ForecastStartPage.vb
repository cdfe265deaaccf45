' Shows a summary dashboard for one forecast the user has chosen: a grid of consumption by
' customer, a chart of history against forecast for a year, and a pie chart of each dimension
' value's share. After Load, a one-shot timer calls RefreshAll. RefreshAll restores the last
' forecast and filters from ForecastAppConfig, downloads and deserializes the forecast definition
' through the web service, and checks ownership or sharing to build the data-slice WHERE clause.
' It then fills the combo boxes and starts three background workers. Each worker's DoWork queries
' the "<id>_FORECAST" table into its own DataTable field, and its RunWorkerCompleted handler binds
' that table to a control on the UI thread. IsLoading mutes config saves and worker restarts while
' controls are filled by code, and m_IsAllowedToRun decides whether any data is shown.
Imports System.IO
Imports System.ComponentModel
Imports NorteVo.BlueSkyOpenSaveForm
Imports NorteVo.Parsers
Imports NorteVo
Imports BrasaZa
Imports BrasaZa.DatabaseClasses

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Data.OleDb

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.Skins
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraCharts

Public Class ForecastStartPage
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Set in Load from the active skin's ControlDark color and used as the lower color of both
    ''' header gradients.
    ''' </summary>
    Private m_SkinDarkColor As System.Drawing.Color
    ''' <summary>
    ''' Every query builds a new DBInstance from this object, opens it and closes it in its own
    ''' Finally, so no connection is held between calls.
    ''' </summary>
    Private m_ConnObject As DBInstance.DatabaseClasses.ConnectionObject
    Private m_WebServiceURL As String
    Private m_UserId As Integer
    Private m_UserName As String
    Private m_Password As String
    Private m_SystemAppId As String

    ''' <summary>
    ''' Web service proxy created in Load; OpenForecastDefinition and the forecast picker call
    ''' through it to fetch documents and resolve ids.
    ''' </summary>
    Private m_Ws As LanreVex.LanreVexWebServices
    ''' <summary>
    ''' Separator handed to the GetApplicationDoc and GetObjectId parsers and to the data-slice
    ''' helper so they can split web service replies.
    ''' </summary>
    Private m_AppSeparator As String
    ''' <summary>
    ''' Used only by the pie chart's per-dimension forecast query as the LIKE prefix for extra
    ''' forecast DATA_TYPE rows.
    ''' </summary>
    Private m_AdjPrefix As String

    ''' <summary>
    ''' Deserialized forecast definition that supplies the customer, date, group and sales column
    ''' names for every query; it is Nothing until OpenForecastDefinition succeeds.
    ''' </summary>
    Private m_Definition As ForecastDefinition

    ''' <summary>
    ''' Line break appended between SQL fragments; the database treats it as whitespace, so it only
    ''' makes the built statements readable.
    ''' </summary>
    Private nl As String = vbCrLf

    ''' <summary>
    ''' Data-slice helper rebuilt on every forecast open; Cleanup is called before it is replaced
    ''' and again when the form closes.
    ''' </summary>
    Private m_DataSlices As ForecastDataSlicesFunctions
    ''' <summary>
    ''' Extra predicate ANDed into every data query so a non-owner sees only their slice; an empty
    ''' string means no restriction, which is what owners get. Each query turns Nothing into an
    ''' empty string before calling Trim.
    ''' </summary>
    Private m_DataSliceWHERE As String

    ''' <summary>
    ''' True when the definition's owner name matches the current user name; sent to the host on
    ''' every Activated event.
    ''' </summary>
    Private m_IsOwner As Boolean
    ''' <summary>
    ''' Gate for FillLists and RefreshComponents. OpenForecastDefinition resets it to True and then
    ''' clears it on any download, sharing or setup failure.
    ''' </summary>
    Private m_IsAllowedToRun As Boolean

    ''' <summary>
    ''' The four tables below are written by the DoWork handlers on worker threads and read by the
    ''' matching RunWorkerCompleted handlers on the UI thread. Each worker writes only its own field
    ''' or fields.
    ''' </summary>
    Private m_PercentConsumedDataTable As DataTable
    Private m_BottomHistory As DataTable
    Private m_BottomForecast As DataTable
    Private m_PieChartData As DataTable

    Public Event UpdateMainProgress(ByVal msg As String, ByVal perc As Integer)
    Public Event ShareEvent(ByVal ServerPath As String, ByVal Area As BlueSkyOpenSaveForm.ServerAreas)
    Public Event DeleteFileEvent(ByVal sender As Object, ByVal FilePath As String, ByVal ParentPath As String)
    Public Event OpenForecastEvent(ByVal ForecastID As String, ByVal ForecastPath As String)
    Public Event UpdateMainInterface(ByVal sender As Object, ByVal IsOwner As Boolean)

    ''' <summary>
    ''' Starts True so that combo and check box changes raised while the form initializes and
    ''' restores settings neither write the config file nor start workers. RefreshAll clears it in
    ''' its Finally blocks.
    ''' </summary>
    Private IsLoading As Boolean = True

    ''' <summary>
    ''' Only stores the connection and identity values. No web or database work happens until Load
    ''' and the first timer tick.
    ''' </summary>
    Public Sub New(ByVal ConnObject As DBInstance.DatabaseClasses.ConnectionObject, ByVal WebServiceURL As String, ByVal UserId As Integer, _
                   ByVal UserName As String, ByVal Password As String, ByVal SystemAppId As String, _
                   ByVal AppSeparator As String, ByVal AdjustmentPrefix As String)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_IsAllowedToRun = True

        ' Add any initialization after the InitializeComponent() call.
        m_DataSliceWHERE = ""
        m_IsOwner = False

        'Connection pRperties
        m_ConnObject = ConnObject
        m_WebServiceURL = WebServiceURL
        m_UserId = UserId
        m_UserName = UserName
        m_Password = Password

        m_SystemAppId = SystemAppId

        m_AppSeparator = AppSeparator

        m_AdjPrefix = AdjustmentPrefix

        ' The open link stays hidden until LoadFromAppConfig or OpenForecastDefinition finds a
        ' stored forecast path.
        Me.llOpenThisForecast.Visible = False

    End Sub

    ''' <summary>
    ''' Raised on each activation so the host can update its interface for whether the user owns the
    ''' forecast now shown.
    ''' </summary>
    Private Sub ForecastStartPage_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RaiseEvent UpdateMainInterface(Me, m_IsOwner)
    End Sub

    ''' <summary>
    ''' Releases the data-slice helper when the form closes; nulling the field keeps a second close
    ''' from cleaning it up twice.
    ''' </summary>
    Private Sub ForecastStartPage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If m_DataSlices IsNot Nothing Then
            m_DataSlices.Cleanup()
            m_DataSlices = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Any failure here, including an unreachable web service on Ping, is swallowed, and the timer
    ''' is still enabled, so the first refresh is attempted anyway.
    ''' </summary>
    Private Sub ForecastStartPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Translating ControlDark through the skin makes the header gradients follow the
            ' current DevExpress look and feel instead of the Windows system color.
            m_SkinDarkColor = CommonSkins.GetSkin(LookAndFeel).TranslateColor(SystemColors.ControlDark)

            lblDate.Text = Format(Now(), "dddd - MMMM dd, yyyy")
            lblPieChartMessage.Text = ""

            'Create the webservices instance and set it's timeout
            m_Ws = New LanreVex.LanreVexWebServices
            ' The proxy's target comes from the constructor argument, so the same form can point
            ' at different servers.
            m_Ws.Url = m_WebServiceURL
            m_Ws.Timeout = 1800

            'Test the Webservice connection
            m_Ws.Ping(NorteVo.Globals.GenCert("Ping"))

        Catch ex As Exception

        End Try

        ' Deferring RefreshAll to the first timer tick lets the form appear before the slow web
        ' service and database calls begin.
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' The hidden text boxes are the only store of the current forecast path and id; every query
    ''' and event reads them from there.
    ''' </summary>
    Public ReadOnly Property ForecastPath() As String
        Get
            Return Me.txtForecastPathHidden.Text
        End Get
    End Property

    Public ReadOnly Property ForecastId() As String
        Get
            Return Me.txtForecastIdHidden.Text
        End Get
    End Property

    ''' <summary>
    ''' Restores the forecast identity and the auto-refresh flag saved by SaveToAppConfig. Errors
    ''' are swallowed and leave the controls unchanged, and the helper is always cleaned up in
    ''' Finally.
    ''' </summary>
    Private Sub LoadFromAppConfig()

        Dim ac As ForecastAppConfig = Nothing

        Try

            ac = New ForecastAppConfig
            ' ConfigSettings holds stored values only after ReadConfigfile has run, so the read
            ' must come before any field is copied.
            ac.ReadConfigfile()

            Me.txtForecastIdHidden.Text = ac.ConfigSettings.suDefinitionID
            Me.txtForecastName.Text = ac.ConfigSettings.suDefinitionName
            Me.txtForecastPathHidden.Text = ac.ConfigSettings.suDefinitionPath
            ' Setting Checked raises chkAutoRefresh_CheckedChanged, which calls SaveToAppConfig;
            ' that call returns at once because IsLoading is still True during the opening
            ' refresh.
            Me.chkAutoRefresh.Checked = ac.ConfigSettings.suAutoRefresh

            ' The link is shown only when a path was stored, because OpenForecastEvent needs that
            ' path.
            If Me.txtForecastPathHidden.Text <> "" Then
                Me.llOpenThisForecast.Visible = True
            End If

        Catch ex As Exception

        Finally

            If ac IsNot Nothing Then
                ac.Cleanup()
                ac = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Restores year, month and time range after FillLists has rebuilt the lists, so the saved
    ''' choices replace the current-year default FillLists selects. The EditValueChanged saves these
    ''' assignments raise are muted by IsLoading.
    ''' </summary>
    Private Sub LoadListValuesFromAppConfig()

        Dim ac As ForecastAppConfig = Nothing

        Try

            ac = New ForecastAppConfig
            ac.ReadConfigfile()

            cboYear.Text = ac.ConfigSettings.suYear
            cboMonth.Text = ac.ConfigSettings.suMonth
            cboTimeRange.Text = ac.ConfigSettings.suTimeRange

        Catch ex As Exception

        Finally

            If ac IsNot Nothing Then
                ac.Cleanup()
                ac = Nothing
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Copies the page's identity and filter values into the config file. It reads the file first
    ''' so the write starts from the stored settings, not from defaults.
    ''' </summary>
    Private Sub SaveToAppConfig()

        Dim ac As ForecastAppConfig = Nothing

        ' During loading, controls change because code is setting them; saving then would
        ' overwrite the stored choices with half-restored values.
        If IsLoading Then Return

        Try

            ac = New ForecastAppConfig
            ac.ReadConfigfile()

            ac.ConfigSettings.suDefinitionID = Me.txtForecastIdHidden.Text
            ac.ConfigSettings.suDefinitionName = Me.txtForecastName.Text
            ac.ConfigSettings.suDefinitionPath = Me.txtForecastPathHidden.Text
            ac.ConfigSettings.suYear = cboYear.Text
            ac.ConfigSettings.suMonth = cboMonth.Text
            ac.ConfigSettings.suTimeRange = cboTimeRange.Text
            ac.ConfigSettings.suAutoRefresh = chkAutoRefresh.Checked
            ac.WriteConfigFile()

        Catch ex As Exception

        Finally

            If ac IsNot Nothing Then
                ac.Cleanup()
                ac = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The timer is switched off first so the refresh runs only once, and DoEvents lets the form
    ''' finish painting before the blocking work starts.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Timer1.Enabled = False

        Application.DoEvents()

        Try
            RefreshAll(True)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' OnOpen is True only from the startup timer, where settings come from the config file and
    ''' auto-refresh can stop the refresh early. The Refresh button passes False, so it skips the
    ''' config read and always reloads. Exceptions are swallowed, and IsLoading is cleared on every
    ''' exit path so later user edits save normally.
    ''' </summary>
    Private Sub RefreshAll(ByVal OnOpen As Boolean)


        Try

            If OnOpen Then
                LoadFromAppConfig()
                ' With auto-refresh off, startup only restores the forecast name and link. Lists
                ' and charts stay empty until the user clicks Refresh.
                If Me.chkAutoRefresh.Checked = False Then
                    IsLoading = False
                    Return
                End If
            End If


            ' Nothing is opened or queried until a forecast id has been chosen.
            If Me.txtForecastIdHidden.Text.Trim() <> "" Then
                Try
                    ' Opening the definition and filling lists sets many combo values; IsLoading
                    ' keeps those changes from starting workers or saving settings.
                    IsLoading = True
                    OpenForecastDefinition()
                    ' A denied or failed open skips filling the lists, so combos keep whatever
                    ' they held before.
                    If m_IsAllowedToRun = True Then
                        FillLists()
                        LoadListValuesFromAppConfig()
                    End If
                Catch ex As Exception

                Finally
                    ' Cleared before the workers start so that the user's later combo changes can
                    ' trigger reruns.
                    IsLoading = False
                End Try

                ' RefreshComponents returns without starting anything when m_IsAllowedToRun is
                ' False, so a forecast that is not shared shows no new data.
                RefreshComponents()

            End If

        Catch ex As Exception

        Finally

            IsLoading = False

        End Try

    End Sub

    ''' <summary>
    ''' Fills the filter combos from the forecast table and definition. Customer gets "All" plus
    ''' each distinct customer id inside the data slice. Dimension gets the definition's
    ''' GroupFields. Year runs from the earliest data year to the latest plus five, then selects the
    ''' current year. One connection serves both queries and is closed in Finally; errors leave the
    ''' lists partly filled.
    ''' </summary>
    Private Sub FillLists()

        Dim dbi As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim sqlString As String = ""
        Dim errString As String = ""
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim itemString As String = ""
        Dim fs As FileStructure = Nothing
        Dim i As Integer

        ' Fallback range used when the MIN/MAX query returns no row or NULL values. With both
        ' defaults, the year list runs 2000 through 2025.
        Dim startDate As Date = New Date(2000, 1, 1)
        Dim endDate As Date = New Date(2020, 1, 1)

        fs = New FileStructure

        Try

            'populate the customer combo box
            'Clear the items
            cboCustomer.Properties.Items.Clear()
            ' "All" goes in first so that index 0 means no customer filter; bwBottomChart adds a
            ' customer predicate only for other values.
            cboCustomer.Properties.Items.Add("All")

            dbi = New BrasaZa.DatabaseClasses.DBInstance(m_ConnObject.BuildConnectString, m_ConnObject.ConnectionType)
            dbi.Connect()

            'Build Sql
            sqlString = "SELECT " & fs.WrapColumnNameForSQL(Me.m_Definition.CustomerIdField, m_ConnObject.ConnectionType) & " FROM " & txtForecastIdHidden.Text & "_FORECAST "
            If m_DataSliceWHERE Is Nothing Then m_DataSliceWHERE = ""
            ' The slice predicate is added so the customer list offers only customers the user may
            ' see.
            If m_DataSliceWHERE.Trim() <> "" Then
                sqlString &= " WHERE " & m_DataSliceWHERE & " " & nl
            End If

            sqlString &= " GROUP BY " & fs.WrapColumnNameForSQL(Me.m_Definition.CustomerIdField, m_ConnObject.ConnectionType)

            dt = dbi.RunQuery(sqlString, 240, errString)

            If dt IsNot Nothing Then

                For Each dr In dt.Rows

                    ' NULL customer values are skipped, since they cannot be used as a filter
                    ' value.
                    If dr IsNot Nothing AndAlso Not IsDBNull(dr(0)) Then

                            itemString = dr(0).ToString

                            Me.cboCustomer.Properties.Items.Add(itemString)

                    End If

                Next

            End If

            ' The list always has at least the "All" item here, so index 0 selects "All". The
            ' EditValueChanged this raises is muted by IsLoading.
            If cboCustomer.Properties.Items.Count > 0 Then
                cboCustomer.SelectedIndex = 0
            End If

            'Populate Dimension combo
            cboDimension.Properties.Items.Clear()

            If Me.m_Definition IsNot Nothing Then

                ' Group field names are offered as-is because the pie query uses the selected text
                ' directly as a column name.
                For Each itemString In Me.m_Definition.GroupFields
                    Me.cboDimension.Properties.Items.Add(itemString)
                Next

                If cboDimension.Properties.Items.Count > 0 Then
                    cboDimension.SelectedIndex = 0
                End If

            End If


            'Populate the date combos
            sqlString = "SELECT MIN(" & fs.WrapColumnNameForSQL(Me.m_Definition.DateField, m_ConnObject.ConnectionType) & ") As MINDATE, MAX(" & fs.WrapColumnNameForSQL(Me.m_Definition.DateField, m_ConnObject.ConnectionType) & ") As MAXDATE "
            ' The date range is taken over the whole table, without the data-slice predicate, so
            ' the year list covers all stored data.
            sqlString &= "FROM " & m_Definition.Id & "_FORECAST"

            dt = dbi.RunQuery(sqlString, 240, errString)

            If dt IsNot Nothing Then

                For Each dr In dt.Rows
                    If dr IsNot Nothing Then
                        If Not IsDBNull(dr(0)) Then
                            startDate = CDate(dr(0))
                        End If
                        If Not IsDBNull(dr(0)) Then
                            endDate = CDate(dr(1))
                        End If
                    End If
                Next

                'fill the year combo
                Me.cboYear.Properties.Items.Clear()
                ' The extra five years leave room to look at forecast years beyond the last stored
                ' date. For example, data from 2018 to 2022 gives items 2018 through 2027.
                For i = startDate.Year To endDate.Year + 5
                    cboYear.Properties.Items.Add(i.ToString)
                Next

            End If

            ' The current year is selected even if it lies outside the list.
            ' LoadListValuesFromAppConfig may then replace it with the saved year.
            cboYear.EditValue = Now.Year.ToString

        Catch ex As Exception

        Finally

            If dbi IsNot Nothing Then
                dbi.Close()
                dbi = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Hands the current id and path to the host, which handles opening the full forecast.
    ''' </summary>
    Private Sub llOpenThisForecast_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llOpenThisForecast.LinkClicked
        RaiseEvent OpenForecastEvent(Me.txtForecastIdHidden.Text, Me.txtForecastPathHidden.Text)
    End Sub

    ''' <summary>
    ''' Loads the forecast named by txtForecastPathHidden and decides whether it may be shown. It
    ''' downloads the definition document through the web service, stops with a message if the reply
    ''' is not Normal, deserializes it, and copies the connection and user identity onto it. It then
    ''' rebuilds the data-slice helper and works out ownership. For non-owners it checks sharing and
    ''' builds m_DataSliceWHERE; owners get an empty clause. With an empty path nothing changes and
    ''' running stays allowed.
    ''' </summary>
    Private Sub OpenForecastDefinition()

        Dim fdf As ForecastDefinitionFile = Nothing
        Dim definitionText As String = ""

        Dim apDocRes As GetApplicationDoc

        Dim fdeXMl As String = ""

        Dim owner As String = ""

        Try

            ' Reset first so that a forecast denied earlier does not block one opened now; each
            ' failure branch below clears it again.
            m_IsAllowedToRun = True

            If Me.txtForecastPathHidden.Text <> "" Then

                Me.llOpenThisForecast.Visible = True

                ' The path is passed as given. The reply text is parsed by GetApplicationDoc into
                ' a return type plus either the definition XML or an error message.
                fdeXMl = m_Ws.GetApplicationDoc(Me.txtForecastPathHidden.Text, False, NorteVo.Globals.GenCert("GetApplicationDoc"))

                apDocRes = New GetApplicationDoc(fdeXMl, m_AppSeparator)

                If apDocRes.ReturnType = NorteVo.Parsers.ReturnTypes.Normal Then
                    definitionText = apDocRes.ApplicationDocXML
                Else
                    NorteVo.Globals.bsMessageBox(apDocRes.ErrorMessage, bsMsgBox.Buttons.okOnly, bsMsgBox.MsgBoxStyle.OKOnly, "Error")
                    ' Blocking the run here stops RefreshAll from filling lists and starting
                    ' workers for a definition that could not be fetched.
                    m_IsAllowedToRun = False
                    Exit Sub
                End If


                fdf = New ForecastDefinitionFile
                m_Definition = fdf.DeserializeFromText(definitionText)

                If Not m_Definition Is Nothing Then
                    ' The deserialized text does not carry the runtime connection or user
                    ' identity, so these are set on the definition after loading.
                    m_Definition.ForecastConnectionObject = m_ConnObject
                    m_Definition.CurrentFileName = Me.txtForecastPathHidden.Text
                    m_Definition.WebServiceURL = m_WebServiceURL
                    m_Definition.UserName = m_UserName
                    m_Definition.UserId = m_UserId
                    m_Definition.SetEncryptedPassword(m_Password)

                    Try

                        ' Cleanup on the previous helper runs before it is replaced, so reopening
                        ' a forecast does not leave the old one live.
                        If Not m_DataSlices Is Nothing Then
                            m_DataSlices.Cleanup()
                            m_DataSlices = Nothing
                        End If

                        m_DataSlices = New ForecastDataSlicesFunctions(m_Definition.WebServiceURL, _
                                                                       m_AppSeparator, _
                                                                       m_ConnObject, _
                                                                       m_Definition.UserName, _
                                                                       m_Definition.UserId)

                        'determine if current user is forecast creator
                        m_IsOwner = False
                        ' The comparison ignores case and surrounding spaces, so an owner stored
                        ' as " Analyst " matches user name "ANALYST".
                        owner = m_DataSlices.GetForecastOwner(m_Definition.Id)
                        ' A missing owner becomes an empty string, which matches no real user name
                        ' and so marks the user as a non-owner.
                        If owner Is Nothing Then owner = ""
                        If owner.Trim.ToUpper = m_UserName.Trim.ToUpper Then
                            m_IsOwner = True
                        End If

                        If Not m_IsOwner Then

                            'Determine if user has been shared with this forecast before setting it up
                            m_IsAllowedToRun = m_DataSlices.IsForecastSharedWithUserOrRole(m_Definition.Id, m_UserId)

                            ' The message is shown, but the slice data is still loaded below; it
                            ' is RefreshComponents that stops data being displayed once the flag
                            ' is False.
                            If Not m_IsAllowedToRun Then
                                'user is no longer allowed to run this forecast, let them know.
                                NorteVo.Globals.bsMessageBox("The selected forecast is no longer shared with you. Therefore it cannot be displayed at this time", NorteVo.bsMsgBox.Buttons.okOnly, NorteVo.bsMsgBox.MsgBoxStyle.OKOnly, "Validation Error")
                            End If

                            ' Slice rows are loaded before BuildWHEREClause, which turns them into
                            ' the predicate added to every later query.
                            m_DataSlices.LoadData(m_Definition.Id, m_Definition.UserId)
                            m_DataSliceWHERE = m_DataSlices.BuildWHEREClause(m_Definition.Id, m_Definition.UserId, m_Definition.UserName)

                        Else
                            ' Owners see every row, so no slice predicate is applied.
                            m_DataSliceWHERE = ""
                        End If

                    Catch ex As Exception
                        'without ownership and data slice information the forecast is not displayed
                        m_IsOwner = False
                        m_IsAllowedToRun = False
                    End Try

                End If


            End If


        Catch ex As Exception

            ' Any failure outside the inner block, including a web service error, blocks the run
            ' and is shown to the user.
            m_IsAllowedToRun = False
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.okOnly, NorteVo.bsMsgBox.MsgBoxStyle.OKOnly, "Error")

        Finally

            ' The definition file helper is cleaned up whether deserializing succeeded or not.
            If fdf IsNot Nothing Then
                fdf.Cleanup()
                fdf = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a forecast on the server and makes it current. The chosen path is turned
    ''' into an object id; the name is the file name without extension, and the id is "F" plus the
    ''' numeric id. For example, a file "Sales Plan.xml" with ID 42 gives name "Sales Plan" and
    ''' table F42_FORECAST. Lists and charts are not refreshed here; that waits for Refresh or the
    ''' next start.
    ''' </summary>
    Private Sub btnForecastEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForecastEllipse.Click

        Dim id As GetObjectId
        Dim ServerPath As String = ""
        Dim fileXml As String = ""

        If GetServerPathInfo(DialogTypes.OpenDialog, ServerPath) Then

            fileXml = m_Ws.GetApplicationDocIdFromPath(ServerPath, NorteVo.Globals.GenCert("GetApplicationDocIdFromPath"))

            id = New GetObjectId(fileXml, m_AppSeparator)

            ' A non-Normal reply leaves the previous forecast selected and nothing is saved.
            If id.ReturnType = NorteVo.Parsers.ReturnTypes.Normal Then

                txtForecastName.Text = System.IO.Path.GetFileNameWithoutExtension(ServerPath)
                txtForecastIdHidden.Text = "F" & id.ID.ToString
                txtForecastPathHidden.Text = ServerPath

                ' The definition is opened before saving, and the save runs whatever the open
                ' decided, so the choice is remembered for the next start even when it is denied.
                OpenForecastDefinition()

                SaveToAppConfig()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows the server open/save dialog limited to this application's forecast area, user-specific
    ''' and with sharing allowed. The mode is appended to the title. It returns True and sets
    ''' SelectedPath only when the dialog reports success; otherwise the ByRef argument is left
    ''' unchanged.
    ''' </summary>
    Private Function GetServerPathInfo(ByVal DialogType As BlueSkyOpenSaveForm.DialogTypes, ByRef SelectedPath As String) As Boolean

        Dim form As BlueSkyOpenSaveForm
        Dim errString As String = ""
        Dim ret As Boolean = False

        form = New BlueSkyOpenSaveForm(DialogType, m_WebServiceURL)

        form.CurrentUserId = m_UserId
        form.CurrentUserName = m_UserName
        form.SelectedArea = NorteVo.BlueSkyOpenSaveForm.ServerAreas.Application
        form.ApplicationArea = NorteVo.BlueSkyOpenSaveForm.ApplicationAreas.Forecast
        form.ApplicationName = m_SystemAppId
        form.ApplicationIsUserSpecific = True
        form.ApplicationAllowSharing = True

        ' Both the dialog and plain variants of each mode get the same title suffix; modes not
        ' listed keep the dialog's default title.
        Select Case DialogType
            Case DialogTypes.SaveDialog, DialogTypes.Save
                form.Text = form.Text & " - Save"
            Case DialogTypes.SaveAs
                form.Text = form.Text & " - Save As"
            Case DialogTypes.OpenDialog, DialogTypes.Open
                form.Text = form.Text & " - Open"
        End Select

        ' Deletes and shares done inside the dialog are passed on to this form's own events, so
        ' the host can react to them.
        AddHandler form.DeleteApplicationFile, AddressOf DeleteFileEventHandler
        AddHandler form.ShareEvent, AddressOf ShareEventHandler

        form.ShowDialog()

        ' FullPath is read before Dispose, since the dialog's state is not used after it is
        ' disposed.
        If form.Status Then
            ret = True
            SelectedPath = form.FullPath
        End If

        form.Dispose()

        Return ret

    End Function

    ''' <summary>
    ''' Passes a share request from the dialog on to the host unchanged.
    ''' </summary>
    Public Sub ShareEventHandler(ByVal ServerPath As String, ByVal Area As BlueSkyOpenSaveForm.ServerAreas)
        RaiseEvent ShareEvent(ServerPath, Area)
    End Sub

    ''' <summary>
    ''' Passes a delete request from the dialog on to the host, keeping the original sender.
    ''' </summary>
    Public Sub DeleteFileEventHandler(ByVal sender As Object, ByVal FilePath As String, ByVal ParentPath As String)
        RaiseEvent DeleteFileEvent(sender, FilePath, ParentPath)
    End Sub

    ''' <summary>
    ''' Paints the left header as a vertical gradient from white to the skin's dark color inside a
    ''' raised border, with the bold "Summary" caption at offset 5,5. The font, brush and gradient
    ''' are disposed at the end of each paint because Paint runs often.
    ''' </summary>
    Private Sub pnlHeaderLeft_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlHeaderLeft.Paint

        Dim g As Graphics = e.Graphics
        Dim r As Rectangle = New Rectangle(0, 0, pnlHeaderLeft.Width, pnlHeaderLeft.Height)
        Dim hdrFont As Font = New Font(pnlHeaderLeft.Font, FontStyle.Bold)
        Dim hdrBrush As Brush = New SolidBrush(System.Drawing.Color.Black)
        Dim gb As LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(r, Color.White, m_SkinDarkColor, LinearGradientMode.Vertical)

        g.FillRectangle(gb, r)
        ControlPaint.DrawBorder3D(g, r, Border3DStyle.RaisedOuter)
        g.DrawString("Summary", hdrFont, hdrBrush, 5, 5)

        hdrFont.Dispose()
        hdrBrush.Dispose()
        gb.Dispose()

    End Sub

    ''' <summary>
    ''' Same gradient and border as the left header, without a caption.
    ''' </summary>
    Private Sub pnlHeaderRight_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlHeaderRight.Paint

        Dim g As Graphics = e.Graphics
        Dim r As Rectangle = New Rectangle(0, 0, pnlHeaderRight.Width, pnlHeaderRight.Height)
        Dim hdrFont As Font = New Font(pnlHeaderRight.Font, FontStyle.Bold)
        Dim hdrBrush As Brush = New SolidBrush(System.Drawing.Color.Black)
        Dim gb As LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(r, Color.White, m_SkinDarkColor, LinearGradientMode.Vertical)

        g.FillRectangle(gb, r)
        ControlPaint.DrawBorder3D(g, r, Border3DStyle.RaisedOuter)

        hdrFont.Dispose()
        hdrBrush.Dispose()
        gb.Dispose()

    End Sub

    ''' <summary>
    ''' Moving the splitter resizes both header panels, so they are repainted to fit the gradient
    ''' and border to their new bounds.
    ''' </summary>
    Private Sub SplitterControl2_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitterControl2.SplitterMoved
        Me.pnlHeaderLeft.Invalidate()
        Me.pnlHeaderRight.Invalidate()
    End Sub

    Private Sub llHide_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llHide.LinkClicked
        Me.HeaderPanel.Visible = False
    End Sub

    ''' <summary>
    ''' Builds the consumption grid data on a worker thread, reading the combo text directly. The
    ''' period is the selected month for MTD, and January 1 through the end of the selected month
    ''' for YTD. Bounds are formatted with the connection's DefaultDateFormat and compared as quoted
    ''' strings with BSDP_DATE_GROUPING. Errors are swallowed, and the connection is always closed.
    ''' </summary>
    Private Sub bwPercentConsumedGrid_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwPercentConsumedGrid.DoWork

        Dim dbi As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim sqlString As String = ""
        Dim errString As String = ""
        Dim periodStart As String = ""
        Dim periodEnd As String = ""
        Dim tempString As String = ""

        Dim forecastDataType As String = "Forecast"
        Dim historyDataType As String = "History"
        Dim forecastPrefix As String = "   > "
        Dim d As Date


        Dim salesUnitsField As String = ""
        Dim salesDollarsField As String = ""

        Dim quantityField As String = ""


        Dim fs As FileStructure = New FileStructure

        Try

            dbi = New BrasaZa.DatabaseClasses.DBInstance(m_ConnObject.BuildConnectString, m_ConnObject.ConnectionType)
            dbi.Connect()

            salesUnitsField = m_Definition.SalesUnitsField
            salesDollarsField = m_Definition.SalesDollarsField

            'Set the period start/end and report name
            Select Case Me.cboTimeRange.Text.ToUpper()
                Case "MTD"
                    ' The month number and day count come from the month combo. For MTD with
                    ' February in a leap year, the range runs from day 1 to day 29.
                    d = New Date(CType(Me.cboYear.Text, Integer), Me.GetMonthNumber(), 1)
                    periodStart = Format(d, Me.m_ConnObject.DefaultDateFormat)
                    d = New Date(CType(Me.cboYear.Text, Integer), Me.GetMonthNumber(), Me.GetDaysInMonth())
                    periodEnd = Format(d, Me.m_ConnObject.DefaultDateFormat)

                Case "YTD"
                    d = New Date(CType(Me.cboYear.Text, Integer), 1, 1)
                    periodStart = Format(d, Me.m_ConnObject.DefaultDateFormat)
                    ' YTD keeps the same end as MTD and only moves the start back to January 1.
                    ' For example, YTD March covers January 1 through March 31.
                    d = New Date(CType(Me.cboYear.Text, Integer), Me.GetMonthNumber(), Me.GetDaysInMonth())
                    periodEnd = Format(d, Me.m_ConnObject.DefaultDateFormat)

            End Select

            ' The measure combo picks which sales column is summed: units or dollars.
            Select Case Me.cboMeasure.Text.ToUpper
                Case "UNITS"
                    quantityField = salesUnitsField
                Case "DOLLARS"
                    quantityField = salesDollarsField
            End Select

            'Build Sql

            tempString = tempString & "SELECT CUSTOMER, SUM(Forecast) As FORECAST, SUM(History) As HISTORY, " & Me.nl
            If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.mySQL Then
                ' CONSUMED is actuals divided by forecast for each customer, and 0 when the
                ' forecast sum is zero, which avoids dividing by zero. On mySQL the ratio is
                ' rounded to 4 places. For example, forecast 200 and history 50 give 0.25.
                tempString = tempString & "CASE WHEN SUM(Forecast) <> 0 THEN ROUND(SUM(History) / SUM(Forecast),4) ELSE 0 END As CONSUMED " & Me.nl
            Else
                tempString = tempString & "CASE WHEN SUM(Forecast) <> 0 THEN SUM(History) / SUM(Forecast) ELSE 0 END As CONSUMED " & Me.nl
            End If

            tempString = tempString & "FROM " & Me.nl
            tempString = tempString & vbTab & "( " & Me.nl
            tempString = tempString & vbTab & "SELECT " & fs.WrapColumnNameForSQL(Me.m_Definition.CustomerIdField, m_ConnObject.ConnectionType) & " As CUSTOMER,  " & Me.nl
            ' Rows count as forecast when DATA_TYPE is exactly "Forecast" or starts with
            ' forecastPrefix, and as history when it is "History". Other data types add 0 to both
            ' sums.
            tempString = tempString & vbTab & "CASE WHEN DATA_TYPE = '" & forecastDataType & "' OR DATA_TYPE LIKE('" & forecastPrefix & "%') THEN SUM(" & fs.WrapColumnNameForSQL(quantityField, m_ConnObject.ConnectionType) & ") ELSE 0 END As FORECAST, " & Me.nl
            tempString = tempString & vbTab & "CASE WHEN DATA_TYPE = '" & historyDataType & "' THEN SUM(" & fs.WrapColumnNameForSQL(quantityField, m_ConnObject.ConnectionType) & ") ELSE 0 END As HISTORY " & Me.nl
            tempString = tempString & vbTab & "FROM " & Me.txtForecastIdHidden.Text & "_FORECAST " & Me.nl
            ' The bounds are inclusive on both ends.
            tempString = tempString & vbTab & "WHERE (BSDP_DATE_GROUPING >= '" & periodStart & "' and BSDP_DATE_GROUPING <= '" & periodEnd & "') " & Me.nl

            If m_DataSliceWHERE Is Nothing Then m_DataSliceWHERE = ""
            If m_DataSliceWHERE.Trim <> "" Then
                tempString = tempString & " AND " & m_DataSliceWHERE & " " & nl
            End If

            ' The inner query groups by customer and DATA_TYPE because its CASE tests DATA_TYPE
            ' outside an aggregate. Each inner row holds either a forecast or a history sum, and
            ' the outer GROUP BY adds them up per customer.
            tempString = tempString & vbTab & "GROUP BY " & fs.WrapColumnNameForSQL(Me.m_Definition.CustomerIdField, m_ConnObject.ConnectionType) & ", DATA_TYPE " & Me.nl
            tempString = tempString & vbTab & ") a " & Me.nl

            tempString = tempString & "GROUP BY CUSTOMER "


            sqlString &= tempString

            'run query
            m_PercentConsumedDataTable = dbi.RunQuery(sqlString, 240, errString)

        Catch ex As Exception


        Finally
            If dbi IsNot Nothing Then
                dbi.Close()
                dbi = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the query. It sets captions and number formats for the measure,
    ''' sets the report caption for the time range, and binds the queried table to the grid. Columns
    ''' are looked up by name and skipped when absent.
    ''' </summary>
    Private Sub bwPercentConsumedGrid_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPercentConsumedGrid.RunWorkerCompleted

        Dim cap As String = ""

        Select Case Me.cboMeasure.Text.ToUpper()
            Case "UNITS"
                If Me.GridView1.Columns("FORECAST") IsNot Nothing Then
                    Me.GridView1.Columns("FORECAST").Caption = "Forecast"
                    Me.GridView1.Columns("FORECAST").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    ' This mask shows 1234567 as "1,234,567", and the dollar variant below shows
                    ' it as "$1,234,567"; no decimals are shown.
                    Me.GridView1.Columns("FORECAST").DisplayFormat.FormatString = "###,###,###,##0"
                End If

                If Me.GridView1.Columns("HISTORY") IsNot Nothing Then
                    Me.GridView1.Columns("HISTORY").Caption = "Actuals"
                    Me.GridView1.Columns("HISTORY").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    Me.GridView1.Columns("HISTORY").DisplayFormat.FormatString = "###,###,###,##0"
                End If

            Case "DOLLARS"

                If Me.GridView1.Columns("FORECAST") IsNot Nothing Then
                    Me.GridView1.Columns("FORECAST").Caption = "Forecast"
                    Me.GridView1.Columns("FORECAST").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    Me.GridView1.Columns("FORECAST").DisplayFormat.FormatString = "$###,###,###,##0"
                End If

                If Me.GridView1.Columns("HISTORY") IsNot Nothing Then
                    Me.GridView1.Columns("HISTORY").Caption = "Actuals"
                    Me.GridView1.Columns("HISTORY").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    Me.GridView1.Columns("HISTORY").DisplayFormat.FormatString = "$###,###,###,##0"
                End If

        End Select


        ' Time range values other than MTD and YTD leave the caption empty.
        Select Case Me.cboTimeRange.Text.ToUpper()
            Case "MTD"
                cap = ("Consumption Report - MTD: " & cboMonth.Text & ", " & cboYear.Text)
            Case "YTD"
                cap = ("Consumption Report - YTD: " & cboYear.Text & " through " & cboMonth.Text)
        End Select
        Me.GridView1.ViewCaption = cap

        ' Binds whatever DoWork left in the field, so a failed query shows the table from the
        ' previous run, if any.
        Me.grdConsumption.DataSource = Me.m_PercentConsumedDataTable

        Me.grdConsumption.Refresh()

    End Sub

    ''' <summary>
    ''' Builds the data for the year chart for the whole calendar year in cboYear. Two statements
    ''' share one tail and differ only in their CASE, one for history and one for forecast. Each
    ''' returns VALUE per BSDP_DATE_GROUPING as DATECODE, ordered by date, within the data slice
    ''' and, unless "All" is chosen, for the one customer.
    ''' </summary>
    Private Sub bwBottomChart_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwBottomChart.DoWork

        Dim dbi As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim sqlString As String = ""
        Dim errString As String = ""
        Dim periodStart As String = ""
        Dim periodEnd As String = ""
        Dim tempString As String = ""

        Dim forecastDataType As String = "Forecast"
        Dim historyDataType As String = "History"
        Dim forecastPrefix As String = "   > "
        Dim d As Date


        Dim salesUnitsField As String = ""
        Dim salesDollarsField As String = ""

        Dim quantityField As String = ""

        Dim historySql As String = ""
        Dim forecastSql As String = ""


        Dim fs As FileStructure = New FileStructure

        Try

            'Initialize Table variables
            m_BottomForecast = Nothing
            m_BottomHistory = Nothing

            dbi = New BrasaZa.DatabaseClasses.DBInstance(m_ConnObject.BuildConnectString, m_ConnObject.ConnectionType)
            dbi.Connect()

            salesUnitsField = m_Definition.SalesUnitsField
            salesDollarsField = m_Definition.SalesDollarsField

            'Set the period start/end and report name
            d = New Date(CType(cboYear.Text, Integer), 1, 1)
            periodStart = Format(d, Me.m_ConnObject.DefaultDateFormat)

            d = New Date(CType(cboYear.Text, Integer), 12, 31)
            periodEnd = Format(d, Me.m_ConnObject.DefaultDateFormat)

            Select Case Me.cboMeasure.Text.ToUpper()
                Case "UNITS"
                    quantityField = salesUnitsField
                Case "DOLLARS"
                    quantityField = salesDollarsField
            End Select

            'Build Sql

            tempString = tempString & "SELECT DateCode As DATECODE, SUM(Value) As VALUE " & Me.nl
            tempString = tempString & "FROM " & Me.nl
            tempString = tempString & "( " & Me.nl
            tempString = tempString & vbTab & "SELECT BSDP_DATE_GROUPING As DateCode,  " & Me.nl

            ' The shared SELECT prefix is copied into both statements, and tempString is then
            ' reused to build the common FROM/WHERE/GROUP BY tail.
            historySql = tempString
            forecastSql = tempString
            tempString = ""

            forecastSql &= vbTab & "CASE WHEN DATA_TYPE = '" & forecastDataType & "' OR DATA_TYPE LIKE('" & forecastPrefix & "%') THEN SUM(" & fs.WrapColumnNameForSQL(quantityField, m_ConnObject.ConnectionType) & ") ELSE 0 END As Value " & Me.nl

            historySql &= vbTab & "  CASE WHEN DATA_TYPE = '" & historyDataType & "' THEN SUM(" & fs.WrapColumnNameForSQL(quantityField, m_ConnObject.ConnectionType) & ") ELSE 0 END As Value " & Me.nl

            tempString = tempString & vbTab & "FROM " & Me.txtForecastIdHidden.Text & "_FORECAST " & Me.nl
            tempString = tempString & vbTab & "WHERE (BSDP_DATE_GROUPING >= '" & periodStart & "' and BSDP_DATE_GROUPING <= '" & periodEnd & "') " & Me.nl

            If Me.m_DataSliceWHERE Is Nothing Then m_DataSliceWHERE = ""
            If Me.m_DataSliceWHERE.Trim <> "" Then
                tempString = tempString & " AND " & Me.m_DataSliceWHERE & " " & Me.nl
            End If

            'limit the query by a customer
            Dim customerText As String = Me.cboCustomer.Text
            ' A blank customer box is treated the same as "All", so no customer predicate is
            ' added.
            If customerText.Trim = "" Then customerText = "All"

            If customerText.ToUpper <> "ALL" Then

                fs.SimpleColumnName = "Customer"
                fs.Value = customerText
                fs.Datatype = "VARCHAR"
                ' The customer value is passed through PrepForSQL for the connection type, and the
                ' column name is wrapped, before both are added to the predicate.
                tempString = tempString & vbTab & "  AND (" & fs.WrapColumnNameForSQL(m_Definition.CustomerIdField, Me.m_ConnObject.ConnectionType) & " = " & fs.PrepForSQL(customerText, Me.m_ConnObject.ConnectionType) & ") " & Me.nl

            End If

            ' Grouping by date and DATA_TYPE gives one sum per data type per date; the outer GROUP
            ' BY DateCode then adds up the CASE values per date.
            tempString = tempString & vbTab & "GROUP BY BSDP_DATE_GROUPING, DATA_TYPE " & Me.nl

            tempString = tempString & ") a " & Me.nl

            'group by 'bucket' - unitOfMeasure
            tempString = tempString & "GROUP BY DateCode " & Me.nl

            tempString = tempString & "ORDER BY DateCode "


            ' Each statement is its own prefix plus the shared tail; the history one ends up in
            ' sqlString and the forecast one in forecastSql.
            sqlString = forecastSql & tempString
            forecastSql = sqlString
            sqlString = historySql & tempString

            ' Both statements run on the same open connection, history first.
            m_BottomHistory = dbi.RunQuery(sqlString, 240, errString)
            m_BottomForecast = dbi.RunQuery(forecastSql, 240, errString)

        Catch ex As Exception

        Finally
            If dbi IsNot Nothing Then
                dbi.Close()
                dbi = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so the chart can be rebuilt from the tables DoWork filled.
    ''' </summary>
    Private Sub bwBottomChart_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwBottomChart.RunWorkerCompleted
        BuildMixedSeriesChart()
    End Sub

    ''' <summary>
    ''' Clears the chart and draws history as bars and forecast as a line without markers, both
    ''' bound to DATECODE and VALUE on a DateTime argument scale. A series is added only when its
    ''' table exists. The X axis label format and spacing follow the definition's bucket type, and
    ''' the Y format follows the measure. Errors are shown in a message box.
    ''' </summary>
    Private Sub BuildMixedSeriesChart()

        Dim captionString As String = ""
        Dim seriesForecast As Series = Nothing
        Dim seriesActual As Series = Nothing
        Dim currSeries As Series = Nothing
        Dim seriesTotal As Series = Nothing

        Dim valueMembers As String() = {"VALUE"}
        Dim argField As String = ""
        Dim valueField As String = ""

        Try

            argField = "DATECODE"
            valueField = "VALUE"

            Chart.Legend.Visible = True
            Chart.Legend.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)

            'Clear the items
            Chart.Series.Clear()
            ' The chart's own binding and template are cleared because each series below carries
            ' its own DataSource.
            Chart.DataSource = Nothing
            Chart.SeriesTemplate.ArgumentDataMember = ""
            Chart.SeriesTemplate.ValueDataMembers.Clear()
            Chart.SeriesDataMember = ""
            Chart.SeriesTemplate.ArgumentDataMember = ""

            'Add the history series
            If m_BottomHistory IsNot Nothing Then

                seriesActual = New Series("History", DevExpress.XtraCharts.ViewType.Bar)
                seriesActual.ArgumentDataMember = argField
                seriesActual.ValueDataMembers.AddRange(valueMembers)
                seriesActual.ArgumentScaleType = ScaleType.DateTime
                seriesActual.ValueScaleType = ScaleType.Numerical
                seriesActual.PointOptions.PointView = PointView.Values
                seriesActual.Label.Visible = False
                seriesActual.Label.Border.Visible = False
                seriesActual.Label.ResolveOverlappingMode = ResolveOverlappingMode.Default

                seriesActual.DataSource = Me.m_BottomHistory

                Me.Chart.Series.Add(seriesActual)

            End If

            If m_BottomForecast IsNot Nothing Then

                seriesForecast = New Series("Forecast", DevExpress.XtraCharts.ViewType.Line)
                seriesForecast.ArgumentDataMember = argField
                seriesForecast.ValueDataMembers.AddRange(valueMembers)
                seriesForecast.ArgumentScaleType = ScaleType.DateTime
                seriesForecast.ValueScaleType = ScaleType.Numerical
                seriesForecast.PointOptions.PointView = PointView.Values
                seriesForecast.Label.Visible = False
                seriesForecast.Label.Border.Visible = False
                seriesForecast.Label.ResolveOverlappingMode = ResolveOverlappingMode.Default

                ' The cast is valid because this series was created with ViewType.Line.
                CType(seriesForecast.View, LineSeriesView).LineMarkerOptions.Visible = False

                seriesForecast.DataSource = Me.m_BottomForecast
                Me.Chart.Series.Add(seriesForecast)

            End If

            Chart.Legend.Visible = True
            Chart.Legend.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)

            ' The caption always starts with the literal "Customer: ", so it is never empty and
            ' the branch that shows the axis title is the one taken.
            captionString = "Customer: " & Me.cboCustomer.Text & "   Year: " & Me.cboYear.Text

            If Me.Chart.Diagram IsNot Nothing Then
                ' Axis settings are applied only when the diagram is an XYDiagram, which exists
                ' once bar or line series have been added.
                If TypeOf Me.Chart.Diagram Is XYDiagram Then
                    If CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX IsNot Nothing Then
                        CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Staggered = False
                        CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Angle = -30
                        If captionString IsNot Nothing Then
                            If Not captionString.Trim = "" Then
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Text = captionString
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Visible = True
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Antialiasing = True
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Font = New System.Drawing.Font(CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Font.FontFamily, 10, System.Drawing.FontStyle.Regular)
                            Else
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Text = ""
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Visible = False
                            End If
                        Else
                            CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Text = ""
                            CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Visible = False
                        End If
                        Select Case m_Definition.GroupedIntoType

                            ' Daily and weekly buckets are labelled by full date with a grid step
                            ' of 7 units. Monthly, quarterly and yearly buckets use "MMM,yyyy"
                            ' with a step of 1.
                            Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Day

                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 7

                            Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Week

                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 7

                            Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Month

                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 1

                            Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Quarter

                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 1

                            Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Year

                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 1

                        End Select

                        CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Antialiasing = True
                        ' Turning off automatic spacing makes the axis use the GridSpacing set for
                        ' the bucket type above.
                        CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacingAuto = False


                    End If

                    If CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY IsNot Nothing Then
                        ' Units use a plain number format and dollars a currency format, both with
                        ' no decimals; any other measure text uses the general format.
                        Select Case Me.cboMeasure.Text.ToUpper
                            Case "UNITS"
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case "DOLLARS"
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case Else
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
                                CType(Me.Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Precision = 0
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.okOnly, NorteVo.bsMsgBox.MsgBoxStyle.OKOnly, "Error")

        End Try

    End Sub

    ''' <summary>
    ''' Computes each dimension value's share of a total for the pie chart. Per-dimension sums for
    ''' the chosen pie measure ("Forecast" or "Actuals") are divided by a total over the same period
    ''' and slice and rounded to 2 places. For example, 250 of 1000 gives 0.25, shown as 25.0%. When
    ''' the total is not positive, a single placeholder row is stored so the chart still draws.
    ''' Errors are swallowed.
    ''' </summary>
    Private Sub bwPieChart_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwPieChart.DoWork

        Dim dbi As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim errString As String = ""
        Dim periodStart As String = ""
        Dim periodEnd As String = ""
        Dim tempString As String = ""

        Dim forecastDataType As String = "Forecast"
        Dim historyDataType As String = "History"
        Dim forecastPrefix As String = "   > "
        Dim d As Date

        Dim salesUnitsField As String = ""
        Dim salesDollarsField As String = ""

        Dim quantityField As String = ""

        Dim fs As FileStructure = New FileStructure

        Dim dt As DataTable = Nothing
        Dim row As DataRow = Nothing
        Dim newRow As DataRow = Nothing
        Dim newColumn As DataColumn = Nothing

        Dim totalValue As Decimal = 0
        Dim fldValue As Decimal = 0
        Dim chartValue As Decimal = 0
        Dim dimensionValue As String = ""

        Try

            dbi = New BrasaZa.DatabaseClasses.DBInstance(m_ConnObject.BuildConnectString, m_ConnObject.ConnectionType)
            dbi.Connect()

            salesUnitsField = m_Definition.SalesUnitsField
            salesDollarsField = m_Definition.SalesDollarsField

            'Set the period start/end and report name
            Select Case Me.cboTimeRange.Text.ToUpper()
                Case "MTD"
                    d = New Date(CType(Me.cboYear.Text, Integer), Me.GetMonthNumber(), 1)
                    periodStart = Format(d, Me.m_ConnObject.DefaultDateFormat)
                    d = New Date(CType(Me.cboYear.Text, Integer), Me.GetMonthNumber(), Me.GetDaysInMonth())
                    periodEnd = Format(d, Me.m_ConnObject.DefaultDateFormat)
                Case "YTD"
                    d = New Date(CType(Me.cboYear.Text, Integer), 1, 1)
                    periodStart = Format(d, Me.m_ConnObject.DefaultDateFormat)
                    d = New Date(CType(Me.cboYear.Text, Integer), Me.GetMonthNumber(), Me.GetDaysInMonth())
                    periodEnd = Format(d, Me.m_ConnObject.DefaultDateFormat)

            End Select

            Select Case Me.cboMeasure.Text.ToUpper
                Case "UNITS"
                    quantityField = salesUnitsField
                Case "DOLLARS"
                    quantityField = salesDollarsField
            End Select

            'Retrieve values on each dimension
            If Me.cboPieMeasure.Text = "Forecast" Then

                'BUILD Sql
                tempString = tempString & "SELECT Dimension As DIMENSION, SUM(Value) As VALUE " & Me.nl
                tempString = tempString & "FROM " & Me.nl
                tempString = tempString & "(" & vbTab & " " & Me.nl
                ' The dimension combo text is wrapped and used as the grouping column; it comes
                ' from the definition's GroupFields, filled in FillLists.
                tempString = tempString & vbTab & "SELECT " & fs.WrapColumnNameForSQL(Me.cboDimension.Text, m_ConnObject.ConnectionType) & " As Dimension,  " & Me.nl
                tempString = tempString & vbTab & "CASE WHEN DATA_TYPE = '" & forecastDataType & "' OR DATA_TYPE LIKE('" & m_AdjPrefix & "%') THEN SUM(" & fs.WrapColumnNameForSQL(quantityField, m_ConnObject.ConnectionType) & ") ELSE 0 END As Value " & Me.nl
                tempString = tempString & vbTab & "FROM " & Me.txtForecastIdHidden.Text & "_FORECAST " & Me.nl
                tempString = tempString & vbTab & "WHERE (BSDP_DATE_GROUPING >= '" & periodStart & "' and BSDP_DATE_GROUPING <= '" & periodEnd & "') " & Me.nl
                If m_DataSliceWHERE Is Nothing Then m_DataSliceWHERE = ""
                If m_DataSliceWHERE.Trim <> "" Then
                    tempString = tempString & " AND " & m_DataSliceWHERE & " " & Me.nl
                End If
                tempString = tempString & vbTab & "GROUP BY " & fs.WrapColumnNameForSQL(Me.cboDimension.Text, m_ConnObject.ConnectionType) & ", DATA_TYPE " & Me.nl
                tempString = tempString & ") a " & Me.nl
                tempString = tempString & "GROUP BY Dimension "

                'run query
                dt = dbi.RunQuery(tempString, 240, errString)

                'build total forecast string
                'BUILD Sql
                tempString = ""
                ' The total sums the same column over the same period and slice, with no grouping,
                ' and returns a single value named XXTOTALVALUE.
                tempString = tempString & "SELECT SUM(CASE WHEN DATA_TYPE = '" & forecastDataType & "' OR DATA_TYPE LIKE('" & forecastPrefix & "%') THEN " & fs.WrapColumnNameForSQL(quantityField, m_ConnObject.ConnectionType) & " ELSE 0 END) As XXTOTALVALUE " & Me.nl
                tempString = tempString & "FROM " & Me.txtForecastIdHidden.Text & "_FORECAST " & Me.nl
                tempString = tempString & "WHERE (BSDP_DATE_GROUPING >= '" & periodStart & "' and BSDP_DATE_GROUPING <= '" & periodEnd & "') "

                If m_DataSliceWHERE Is Nothing Then m_DataSliceWHERE = ""
                If m_DataSliceWHERE.Trim <> "" Then
                    tempString = tempString & " AND " & m_DataSliceWHERE & " " & Me.nl
                End If

            End If

            'Retrieve values on each dimension
            If Me.cboPieMeasure.Text = "Actuals" Then

                'BUILD Sql
                tempString = tempString & "SELECT Dimension As DIMENSION, SUM(Value) As VALUE " & Me.nl
                tempString = tempString & "FROM " & Me.nl
                tempString = tempString & "(" & vbTab & " " & Me.nl
                tempString = tempString & vbTab & "SELECT " & fs.WrapColumnNameForSQL(Me.cboDimension.Text, m_ConnObject.ConnectionType) & " As Dimension,  " & Me.nl
                tempString = tempString & vbTab & "CASE WHEN DATA_TYPE = '" & historyDataType & "' THEN SUM(" & fs.WrapColumnNameForSQL(quantityField, m_ConnObject.ConnectionType) & ") ELSE 0 END As Value " & Me.nl
                tempString = tempString & vbTab & "FROM " & Me.txtForecastIdHidden.Text & "_FORECAST " & Me.nl
                tempString = tempString & vbTab & "WHERE (BSDP_DATE_GROUPING >= '" & periodStart & "' and BSDP_DATE_GROUPING <= '" & periodEnd & "') " & Me.nl
                If m_DataSliceWHERE Is Nothing Then m_DataSliceWHERE = ""
                If m_DataSliceWHERE.Trim <> "" Then
                    tempString = tempString & " AND " & m_DataSliceWHERE & " " & Me.nl
                End If
                tempString = tempString & vbTab & "GROUP BY " & fs.WrapColumnNameForSQL(Me.cboDimension.Text, m_ConnObject.ConnectionType) & ", DATA_TYPE " & Me.nl
                tempString = tempString & ") a " & Me.nl
                tempString = tempString & "GROUP BY Dimension "

                'run query
                dt = dbi.RunQuery(tempString, 240, errString)

                'build total actuals string
                'BUILD Sql
                tempString = ""
                ' The actuals total counts only "History" rows, matching the per-dimension actuals
                ' query above.
                tempString = tempString & "SELECT SUM(CASE WHEN DATA_TYPE = '" & historyDataType & "' THEN " & fs.WrapColumnNameForSQL(quantityField, m_ConnObject.ConnectionType) & " ELSE 0 END) As XXTOTALVALUE " & Me.nl
                tempString = tempString & "FROM " & Me.txtForecastIdHidden.Text & "_FORECAST " & Me.nl
                tempString = tempString & "WHERE (BSDP_DATE_GROUPING >= '" & periodStart & "' and BSDP_DATE_GROUPING <= '" & periodEnd & "') "

                If m_DataSliceWHERE Is Nothing Then m_DataSliceWHERE = ""
                If m_DataSliceWHERE.Trim <> "" Then
                    tempString = tempString & " AND " & m_DataSliceWHERE & " " & Me.nl
                End If

            End If

            'run query to set the grand total
            totalValue = CDec(dbi.RunQueryGetSingleRowValue(tempString, "XXTOTALVALUE", 240, errString))

            'create the data table
            m_PieChartData = Nothing
            ' A new table is built on each run, with string Dimension and decimal Value columns
            ' that RedrawPie binds by these names.
            m_PieChartData = New DataTable

            newColumn = New DataColumn("Dimension", GetType(System.String))
            m_PieChartData.Columns.Add(newColumn)

            newColumn = New DataColumn("Value", GetType(System.Decimal))
            m_PieChartData.Columns.Add(newColumn)

            'build the results
            If totalValue > 0 Then

                If dt IsNot Nothing Then

                    For Each row In dt.Rows

                        'dimension
                        dimensionValue = ""
                        fldValue = 0
                        ' NULL dimensions become an empty label and NULL values become 0, so every
                        ' row produces a slice entry.
                        If Not IsDBNull(row("DIMENSION")) Then
                            dimensionValue = CStr(row("DIMENSION"))
                        End If
                        If Not IsDBNull(row("VALUE")) Then
                            fldValue = CDec(row("VALUE"))
                        End If

                        'calculate chart value
                        chartValue = 0
                        If totalValue > 0 Then
                            chartValue = fldValue / totalValue
                        End If

                        newRow = m_PieChartData.NewRow()

                        newRow.Item("Dimension") = dimensionValue
                        ' Shares are rounded to two places before being stored, so 0.1234 is
                        ' stored as 0.12 and shown as 12.0% by the Percent format in RedrawPie.
                        newRow.Item("Value") = Math.Round(chartValue, 2)

                        m_PieChartData.Rows.Add(newRow)

                    Next

                End If

            Else
                'When there is no total value - null set - then just enter a bogus 'record' to force the pie chart to 'show'
                'otherwise all we would get is a blank/blue piechart
                newRow = m_PieChartData.NewRow()
                newRow.Item("Dimension") = "No Data..."
                ' With one row, its value makes up the whole pie whatever the number is; 100 only
                ' gives the placeholder slice something to draw.
                newRow.Item("Value") = 100 'just enter a 100 to force the displayer to show
                m_PieChartData.Rows.Add(newRow)
            End If


        Catch ex As Exception
            'do nothing

        Finally
            If dbi IsNot Nothing Then
                dbi.Close()
                dbi = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread, where the pie chart controls can be changed.
    ''' </summary>
    Private Sub bwPieChart_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPieChart.RunWorkerCompleted

        RedrawPie()

    End Sub

    ''' <summary>
    ''' Rebuilds the pie chart from m_PieChartData and does nothing while that table is Nothing. It
    ''' sets a caption for the time range, clears the old series, and adds one Pie3D series bound to
    ''' Dimension and Value, with labels showing the argument and a percentage to one decimal. It
    ''' then binds the table and enables mouse rotation, zoom and scrolling on the 3D diagram.
    ''' Errors are swallowed.
    ''' </summary>
    Public Sub RedrawPie()

        Dim measureCaption As String = ""
        Dim valueMembers As String() = {""}
        Dim currSeries As Series = Nothing
        Dim diagram As Diagram3D

        Try

            If m_PieChartData IsNot Nothing Then

                'build caption
                Select Case Me.cboTimeRange.Text.ToUpper()
                    Case "MTD"
                        measureCaption = Me.cboPieMeasure.Text & " " & Me.cboMeasure.Text & "  -  MTD: " & cboMonth.Text & ", " & cboYear.Text
                    Case "YTD"
                        measureCaption = Me.cboPieMeasure.Text & " " & Me.cboMeasure.Text & "  -  YTD: " & cboYear.Text & " through " & cboMonth.Text
                End Select

                'clear the current items
                Me.PieChart.Series.Clear()
                Me.PieChart.DataSource = Nothing
                Me.PieChart.Legend.Visible = False

                currSeries = New Series("PieView", ViewType.Pie3D)

                valueMembers(0) = "Value"
                ' With no SeriesDataMember, the template generates no series from the data, so
                ' only the explicit series added below draws the pie.
                Me.PieChart.SeriesDataMember = Nothing
                Me.PieChart.SeriesTemplate.ArgumentDataMember = "Dimension"
                Me.PieChart.SeriesTemplate.ValueDataMembers.AddRange(valueMembers)
                Me.PieChart.SeriesTemplate.ArgumentScaleType = ScaleType.Qualitative
                Me.PieChart.SeriesTemplate.ValueScaleType = ScaleType.Numerical
                Me.PieChart.SeriesTemplate.PointOptions.PointView = PointView.ArgumentAndValues
                Me.PieChart.SeriesTemplate.PointOptions.ValueNumericOptions.Format = NumericFormat.Percent
                Me.PieChart.SeriesTemplate.PointOptions.ValueNumericOptions.Precision = 1
                Me.PieChart.SeriesTemplate.Label.Visible = True
                Me.PieChart.SeriesTemplate.Label.Border.Visible = False
                Me.PieChart.SeriesTemplate.Label.ResolveOverlappingMode = ResolveOverlappingMode.Default
                Me.PieChart.SeriesTemplate.Label.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

                currSeries.ArgumentDataMember = "Dimension"
                currSeries.ValueDataMembers.AddRange(valueMembers)
                currSeries.ArgumentScaleType = ScaleType.Qualitative
                currSeries.ValueScaleType = ScaleType.Numerical
                currSeries.PointOptions.PointView = PointView.ArgumentAndValues
                currSeries.PointOptions.ValueNumericOptions.Format = NumericFormat.Percent
                currSeries.PointOptions.ValueNumericOptions.Precision = 1
                currSeries.Label.Visible = True
                currSeries.Label.Border.Visible = False
                currSeries.Label.ResolveOverlappingMode = ResolveOverlappingMode.Default
                ' A minimum indent of 10 keeps overlapping labels apart when several small slices
                ' sit next to each other.
                currSeries.Label.ResolveOverlappingMinIndent = 10

                Me.lblPieChartMessage.Text = measureCaption

                currSeries.Label.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

                Me.PieChart.Series.Add(currSeries)

                'set the view
                Me.PieChart.SeriesTemplate.View = New Pie3DSeriesView

                'Bind the Data Table to the diagram
                Me.PieChart.DataSource = Me.m_PieChartData

                'Switch the Diagram to a 3D (Runtime) Diagram

                If Me.PieChart.Diagram IsNot Nothing Then
                    ' The runtime rotation, zoom and scroll options exist only on a 3D diagram,
                    ' which the Pie3D series produces.
                    If TypeOf Me.PieChart.Diagram Is Diagram3D Then

                        diagram = CType(Me.PieChart.Diagram, Diagram3D)

                        diagram.RuntimeRotation = True
                        diagram.RuntimeZooming = True
                        diagram.RuntimeScrolling = True

                    End If
                End If

            End If


        Catch ex As Exception
            If ex IsNot Nothing Then
                Dim errString As String = ex.Message
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Maps a full English month name in any letter case to 1 through 12, and returns 0 for any
    ''' other text. A worker that then builds a Date with month 0 throws, and its Try block swallows
    ''' the error.
    ''' </summary>
    Private Function GetMonthNumber() As Integer

        Dim ret As Integer = 0

        Select Case cboMonth.Text.ToUpper
            Case "JANUARY"
                ret = 1
            Case "FEBRUARY"
                ret = 2
            Case "MARCH"
                ret = 3
            Case "APRIL"
                ret = 4
            Case "MAY"
                ret = 5
            Case "JUNE"
                ret = 6
            Case "JULY"
                ret = 7
            Case "AUGUST"
                ret = 8
            Case "SEPTEMBER"
                ret = 9
            Case "OCTOBER"
                ret = 10
            Case "NOVEMBER"
                ret = 11
            Case "DECEMBER"
                ret = 12
        End Select

        Return ret

    End Function

    ''' <summary>
    ''' Returns the length of the month in cboMonth, and 0 for an unknown name. February follows the
    ''' leap-year rule for cboYear, so 2024 gives 29 and 2023 gives 28; a year that is not a number
    ''' makes the CType throw.
    ''' </summary>
    Private Function GetDaysInMonth() As Integer

        Dim ret As Integer = 0

        Select Case cboMonth.Text.ToUpper
            Case "JANUARY"
                ret = 31
            Case "FEBRUARY"
                If DateTime.IsLeapYear(CType(cboYear.Text, Integer)) Then
                    ret = 29
                Else
                    ret = 28
                End If
            Case "MARCH"
                ret = 31
            Case "APRIL"
                ret = 30
            Case "MAY"
                ret = 31
            Case "JUNE"
                ret = 30
            Case "JULY"
                ret = 31
            Case "AUGUST"
                ret = 31
            Case "SEPTEMBER"
                ret = 30
            Case "OCTOBER"
                ret = 31
            Case "NOVEMBER"
                ret = 30
            Case "DECEMBER"
                ret = 31
        End Select

        Return ret

    End Function

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        ' Saving first means the LoadListValuesFromAppConfig call inside RefreshAll restores the
        ' values the user just picked, not older ones, after FillLists resets the year.
        SaveToAppConfig()
        ' False skips the config read and the auto-refresh check, so the definition is reopened,
        ' the lists refilled and all workers restarted.
        RefreshAll(False)

    End Sub

    Private Sub RefreshComponents()

        ' A forecast that is denied or failed to open leaves every chart and the grid as they
        ' were.
        If Me.m_IsAllowedToRun = False Then Return


        'Only start a background worker when it is not already busy, so that a worker
        'still completing work on a previously selected filter is not started twice.
        If Me.bwBottomChart.IsBusy = False Then Me.bwBottomChart.RunWorkerAsync()
        If Me.bwPercentConsumedGrid.IsBusy = False Then Me.bwPercentConsumedGrid.RunWorkerAsync()
        If Me.bwPieChart.IsBusy = False Then Me.bwPieChart.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' A new customer reruns only the year chart. A change made while that worker is busy is
    ''' dropped, so the chart can lag the combo until the next change or Refresh.
    ''' </summary>
    Private Sub cboCustomer_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomer.EditValueChanged
        If Me.bwBottomChart.IsBusy Then Return
        If IsLoading Then Return
        Me.bwBottomChart.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' A new dimension reruns only the pie query; changes made while that worker is busy are
    ''' dropped.
    ''' </summary>
    Private Sub cboDimension_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDimension.EditValueChanged
        If Me.bwPieChart.IsBusy Then Return
        If IsLoading Then Return
        Me.bwPieChart.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' A switch between Forecast and Actuals reruns only the pie query, under the same busy and
    ''' loading checks.
    ''' </summary>
    Private Sub cboPieMeasure_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPieMeasure.EditValueChanged
        If Me.bwPieChart.IsBusy Then Return
        If IsLoading Then Return
        Me.bwPieChart.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Only saves settings. The measure itself is not among the stored fields, and the charts and
    ''' grid pick up the new measure on the next Refresh.
    ''' </summary>
    Private Sub cboMeasure_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMeasure.EditValueChanged
        SaveToAppConfig()
    End Sub

    ''' <summary>
    ''' Saves the new year. The displays do not requery until Refresh is clicked.
    ''' </summary>
    Private Sub cboYear_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboYear.EditValueChanged
        SaveToAppConfig()
    End Sub

    ''' <summary>
    ''' Saves the new month. Requerying waits for the next Refresh, as with the year.
    ''' </summary>
    Private Sub cboMonth_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMonth.EditValueChanged
        SaveToAppConfig()
    End Sub

    ''' <summary>
    ''' Saves the new time range. The grid and pie keep the old range until the next Refresh.
    ''' </summary>
    Private Sub cboTimeRange_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTimeRange.EditValueChanged
        SaveToAppConfig()
    End Sub

    ''' <summary>
    ''' Saves the flag, which decides on the next start whether RefreshAll loads data automatically.
    ''' </summary>
    Private Sub chkAutoRefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoRefresh.CheckedChanged
        SaveToAppConfig()
    End Sub

End Class
